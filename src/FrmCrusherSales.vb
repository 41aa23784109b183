''' <summary>
''' The sales bill screen that MainForm.MnuSuperSales opens (its source is missing): only what its callers use.
''' FrmStatement, FrmSalesRegisterQ and FrmAuthentication bind the bills they found to MsfView (BillNo, BillNos,
''' RDate, BillDate, Customername, Cell, Tcuscode, Total, RefNo, YearControl), set ViewDate and call FillDatas.
''' </summary>
Public Class FrmCrusherSales
    Inherits System.Windows.Forms.Form

    Public ViewDate As Boolean
    Public WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    Public Sub New()
        MsfView = New C1.Win.C1FlexGrid.C1FlexGrid
        MsfView.Name = "MsfView" : MsfView.Cols.Fixed = 0 : MsfView.AllowEditing = False
        MsfView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfView.SetBounds(5, 5, 565, 515)
        Controls.Add(MsfView)
        ClientSize = New Size(580, 530)
        Name = "FrmCrusherSales" : Text = "SALES"
    End Sub

    ''' <summary>Shows the bill of the grid's current row (the first bill when none is chosen) in the title.</summary>
    Public Sub FillDatas()
        If Not ViewDate Or MsfView.Rows.Count <= MsfView.Rows.Fixed Then Exit Sub
        Dim r As Integer = IIf(MsfView.Row < MsfView.Rows.Fixed, MsfView.Rows.Fixed, MsfView.Row)
        MsfView.Row = r
        Text = "SALES  Bill No " & MsfView(r, 1) & "  Date " & MsfView(r, 3) & "  " & Trim(MsfView(r, 4) & "") & "  Cell " & Trim(MsfView(r, 5) & "") & "  Total " & Format(Val(MsfView(r, 7) & ""), "0.00")
    End Sub
End Class
