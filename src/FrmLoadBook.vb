''' <summary>
''' The load book as FrmVehicleLogBook opens it (MainForm.MnuLoadBook_Click): the bills grid MsfView that the caller binds,
''' ViewDate (False while the caller lays the grid out) and FillDatas, which shows the bound bills.
''' </summary>
Public Class FrmLoadBook
    Inherits Form
    Public ViewDate As Boolean
    Friend WithEvents MsfView As New C1.Win.C1FlexGrid.C1FlexGrid With {.Location = New Point(12, 12), .Size = New Size(565, 515)}

    Public Sub New()
        Controls.Add(MsfView)
        MsfView.Cols.Fixed = 0 ' the caller indexes the bound bills from column 0 (BillNo) to 9 (YearControl)
        ClientSize = New Size(590, 540)
        Text = "Load Book"
    End Sub

    ''' <summary>Shows the bills the caller bound to MsfView, the first bill selected.</summary>
    Public Sub FillDatas()
        If ViewDate = False Then Exit Sub
        MsfView.Visible = True
        MsfView.BringToFront()
        If MsfView.Rows.Count > 1 Then MsfView.Row = 1
    End Sub
End Class
