''' <summary>
''' Scales a form's controls with the form (missing from the first commit; written from FrmFinanceLoanMaster's use:
''' New Resizer in the constructor, FindAllControls(Me) in Load, ResizeAllControls(Me) in Resize).
''' FindAllControls records, for every control on the form (recursively), its bounds and font size against the form's
''' client size at that moment; ResizeAllControls sets them again scaled by how far the client size has moved from it.
''' Resize events before FindAllControls, or while the form is minimized (client size 0), change nothing.
''' </summary>
Public Class Resizer

    Private Class Original
        Public Bounds As Rectangle
        Public FontSize As Single
    End Class

    Private ReadOnly _originals As New Dictionary(Of Control, Original)
    Private _baseSize As Size = Size.Empty

    Public Sub FindAllControls(ByVal frm As Control)
        _originals.Clear()
        _baseSize = frm.ClientSize
        Record(frm)
    End Sub

    Private Sub Record(ByVal parent As Control)
        For Each c As Control In parent.Controls
            _originals(c) = New Original With {.Bounds = c.Bounds, .FontSize = c.Font.SizeInPoints}
            Record(c)
        Next
    End Sub

    Public Sub ResizeAllControls(ByVal frm As Control)
        If _baseSize.Width <= 0 OrElse _baseSize.Height <= 0 Then Exit Sub
        If frm.ClientSize.Width <= 0 OrElse frm.ClientSize.Height <= 0 Then Exit Sub
        Dim fx As Double = frm.ClientSize.Width / _baseSize.Width
        Dim fy As Double = frm.ClientSize.Height / _baseSize.Height
        frm.SuspendLayout()
        Try
            Scale(frm, fx, fy)
        Finally
            frm.ResumeLayout()
        End Try
    End Sub

    Private Sub Scale(ByVal parent As Control, ByVal fx As Double, ByVal fy As Double)
        For Each c As Control In parent.Controls
            Dim o As Original = Nothing
            If _originals.TryGetValue(c, o) Then
                c.Bounds = New Rectangle(CInt(Math.Round(o.Bounds.X * fx)), CInt(Math.Round(o.Bounds.Y * fy)),
                                         CInt(Math.Round(o.Bounds.Width * fx)), CInt(Math.Round(o.Bounds.Height * fy)))
                ' A container that scales itself by its font (AutoScaleMode) keeps its font, or it would scale twice.
                Dim autoScaled As Boolean = TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).AutoScaleMode <> AutoScaleMode.None
                Dim size As Single = CSng(Math.Max(1.0, o.FontSize * Math.Min(fx, fy)))
                If Not autoScaled AndAlso Math.Abs(c.Font.SizeInPoints - size) > 0.01 Then
                    c.Font = New Font(c.Font.FontFamily, size, c.Font.Style, GraphicsUnit.Point)
                End If
            End If
            Scale(c, fx, fy)
        Next
    End Sub

End Class
