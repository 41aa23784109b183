' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy is not implemented), written from the
' project's calls: the collections of a chart (chart areas, legends, series: by index or by name) and a series' points.
Imports System.Collections.ObjectModel

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    ''' <summary>Elements of a chart, reached by index or by name; names are unique within the collection.</summary>
    Public MustInherit Class ChartNamedElementCollection(Of T As ChartPart)
        Inherits Collection(Of T)
        Private ReadOnly _chart As Chart

        Friend Sub New(ByVal chart As Chart)
            _chart = chart
        End Sub

        Friend MustOverride Function ElementName(ByVal item As T) As String

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("A chart element with the name '" & name & "' could not be found in the " & GetType(T).Name & " collection.")
                Return Items(i)
            End Get
        End Property

        Public Overloads Function IndexOf(ByVal name As String) As Integer
            For i As Integer = 0 To Count - 1
                If String.Equals(ElementName(Items(i)), name, StringComparison.Ordinal) Then Return i
            Next
            Return -1
        End Function

        Friend Sub CheckName(ByVal name As String, ByVal item As T)
            If name = "" Then Return
            Dim i As Integer = IndexOf(name)
            If i >= 0 AndAlso Items(i) IsNot item Then Throw New ArgumentException("A chart element with the name '" & name & "' already exists in the " & GetType(T).Name & " collection.")
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            If item Is Nothing Then Throw New ArgumentNullException("item")
            CheckName(ElementName(item), Nothing)
            MyBase.InsertItem(index, item)
            item.OwnerChart = _chart
            Joined(item)
            _chart.PartChanged()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            If item Is Nothing Then Throw New ArgumentNullException("item")
            CheckName(ElementName(item), Items(index))
            Items(index).OwnerChart = Nothing
            MyBase.SetItem(index, item)
            item.OwnerChart = _chart
            Joined(item)
            _chart.PartChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Items(index).OwnerChart = Nothing
            MyBase.RemoveItem(index)
            _chart.PartChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each item As T In Items
                item.OwnerChart = Nothing
            Next
            MyBase.ClearItems()
            _chart.PartChanged()
        End Sub

        ''' <summary>An element has joined the chart.</summary>
        Friend Overridable Sub Joined(ByVal item As T)
        End Sub

        Protected ReadOnly Property Chart() As Chart
            Get
                Return _chart
            End Get
        End Property
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Function ElementName(ByVal item As ChartArea) As String
            Return item.Name
        End Function
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Function ElementName(ByVal item As Legend) As String
            Return item.Name
        End Function
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Function ElementName(ByVal item As Series) As String
            Return item.Name
        End Function

        ''' <summary>Adds a new series of that name and returns it.</summary>
        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function

        ' A series that names no chart area or legend goes to the chart's first ones.
        Friend Overrides Sub Joined(ByVal item As Series)
            If item.ChartArea = "" AndAlso Chart.ChartAreas.Count > 0 Then item.ChartArea = Chart.ChartAreas(0).Name
            If item.Legend = "" AndAlso Chart.Legends.Count > 0 Then item.Legend = Chart.Legends(0).Name
        End Sub
    End Class

    ''' <summary>The points of a series.</summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(ByVal series As Series)
            _series = series
        End Sub

        ''' <summary>Adds a point: X is a text (the point's axis label), a date or a number; each Y a number or a
        ''' text holding one. Returns the new point's index.</summary>
        Public Function AddXY(ByVal xValue As Object, ByVal ParamArray yValue() As Object) As Integer
            Dim x As Double = 0
            Dim label As String = ""
            If TypeOf xValue Is String Then
                label = CStr(xValue)
            ElseIf TypeOf xValue Is Date Then
                x = CDate(xValue).ToOADate()
            ElseIf xValue IsNot Nothing AndAlso Not TypeOf xValue Is DBNull Then
                x = Convert.ToDouble(xValue)
            End If
            If yValue Is Nothing OrElse yValue.Length = 0 Then Throw New ArgumentException("At least one Y value is needed.")
            Dim ys(yValue.Length - 1) As Double
            For i As Integer = 0 To yValue.Length - 1
                Dim v As Object = yValue(i)
                ' A null or DBNull Y value is stored here as 0, so it is drawn as a zero-height
                ' column. The real collection instead marks such a point as empty (IsEmpty), and
                ' charts leave empty points out.
                If v Is Nothing OrElse TypeOf v Is DBNull Then
                    ys(i) = 0
                ElseIf TypeOf v Is String Then
                    Dim d As Double
                    If Not Double.TryParse(CStr(v), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.CurrentCulture, d) Then
                        Throw New ArgumentException("The Y value '" & CStr(v) & "' is not a number.")
                    End If
                    ys(i) = d
                ElseIf TypeOf v Is Date Then
                    ys(i) = CDate(v).ToOADate()
                Else
                    ys(i) = Convert.ToDouble(v)
                End If
            Next
            Add(New DataPoint(x, label, ys))
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.InsertItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.SetItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            _series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Changed()
        End Sub
    End Class

End Namespace
