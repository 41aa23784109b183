' Builds and runs a filtered voucher listing. cmdRun_Click assembles a SQL query over VoucherTrans
' from the amount, voucher-number, date, party, project, branch and type controls, then fills a
' DataSet and binds it to the Msf grid. The voucher-number boxes chain into the search: Enter in
' the From box copies its value to the To box and moves focus there, and Enter in the To box runs
' the query. Entering and leaving these boxes calls BackColorSk with 1 and 0.
Imports System.Data.SqlClient
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    Private Sub cmdRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRun.Click
        Dim Conn As New SqlConnection
        Conn.ConnectionString = HeadTranStr
        Conn.Open()
        Try
        Dim ADP As SqlDataAdapter
        Dim DS As DataSet
        Dim Da As String
        ' Customer and bank names come from subqueries against the database named by HeadMainDB,
        ' taking the first match. Rows whose de flag is 'Y' are excluded, and a null de counts as
        ' not 'Y'.
        Da = "Select (select top 1 CusName from " & HeadMainDB & ".Dbo.Customer where Cuscode=D.TCusCode) CusName," & _
             "(select top 1 BankName from " & HeadMainDB & ".Dbo.BankMaster where code=D.VoucherCode) VoucherName," & _
             "VoucherNo,Amount,convert(Varchar,ToDate,103) ValidDate,convert(Varchar,CreateDate,103) CreateDated,RDate,ToDate,Rno,VoucherCode" & _
             " from VoucherTrans D where isnull(de,'')<>'Y' "

        ' A zero or non-numeric box counts as empty. From 100 with To 0 gives Amount = 100. From 0
        ' with To 500 gives between 0 and 500. Both zero adds no amount filter.
        If Val(TxtFrAmtV.Text) <> 0 And Val(TxtToAmtV.Text) <> 0 Then
            Da = Da & " and Amount between " & Val(TxtFrAmtV.Text) & " and " & Val(TxtToAmtV.Text)
        ElseIf Val(TxtFrAmtV.Text) <> 0 And Val(TxtToAmtV.Text) = 0 Then
            Da = Da & " and Amount =" & Val(TxtFrAmtV.Text) & " "
        ElseIf Val(TxtFrAmtV.Text) = 0 And Val(TxtToAmtV.Text) <> 0 Then
            Da = Da & " and Amount between " & Val(TxtFrAmtV.Text) & " and " & Val(TxtToAmtV.Text)
        End If

        ' Uses the same scheme as the amount filter. The From box's Enter key copies From into To,
        ' so a single number usually arrives as between N and N.
        If Val(TxtVouNoFrom.Text) <> 0 And Val(TxtVouNoTo.Text) <> 0 Then
            Da = Da & " and VoucherNo between " & Val(TxtVouNoFrom.Text) & " and " & Val(TxtVouNoTo.Text)
        ElseIf Val(TxtVouNoFrom.Text) <> 0 And Val(TxtVouNoTo.Text) = 0 Then
            Da = Da & " and VoucherNo =" & Val(TxtVouNoFrom.Text) & " "
        ElseIf Val(TxtVouNoFrom.Text) = 0 And Val(TxtVouNoTo.Text) <> 0 Then
            Da = Da & " and VoucherNo between " & Val(TxtVouNoFrom.Text) & " and " & Val(TxtVouNoTo.Text)
        End If
        ' The date range is always applied, inclusive at both ends, with dates sent as text in
        ' dd/MMM/yyyy form.
        Da = Da & " and RDate Between '" & Format(DtpFrDateV.Value, "dd/MMM/yyyy") _
            & "' and '" & Format(DtpToDateV.Value, "dd/MMM/yyyy") & "' "
        ' Each combo's code is the text after its backtick, so "Party`25" gives 25. With no
        ' backtick, InStr returns 0 and Mid starts at 1; non-numeric text then gives 0, so the
        ' filter is skipped.
        If Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) <> 0 Then Da = Da & " and isnull(TcusCode,0) =" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) & " "
        If Val(Trim(Mid(CboProjectV.Text, InStr(Trim(CboProjectV.Text), "`") + 1))) <> 0 Then Da = Da & " and isnull(ProjectCode,0)=" & Val(Trim(Mid(CboProjectV.Text, InStr(Trim(CboProjectV.Text), "`") + 1))) & " "
        If Val(Trim(Mid(CboBranchV.Text, InStr(Trim(CboBranchV.Text), "`") + 1))) <> 0 Then Da = Da & " and isnull(Branch,0)=" & Val(Trim(Mid(CboBranchV.Text, InStr(Trim(CboBranchV.Text), "`") + 1))) & " "
        ' PENDING keeps voucher numbers with no live row where RecIss is 'R', and ADJUSTED keeps
        ' those that have one. Any other type adds no filter.
        If Trim(CboType.Text) = "PENDING" Then
            Da = Da & " and Isnull(VoucherNo,'') not in (select Distinct VoucherNo from VoucherTrans where isnull(de,'')<>'Y' and isnull(RecIss,'')='R')"
        ElseIf Trim(CboType.Text) = "ADJUSTED" Then
            Da = Da & " and Isnull(VoucherNo,'') in (select Distinct VoucherNo from VoucherTrans where isnull(de,'')<>'Y' and isnull(RecIss,'')='R')"
        End If
        Da = Da & " order by VoucherName,Amount "
        ADP = New SqlDataAdapter(Da, Conn)
        DS = New DataSet
        ' The table name carries Node_Id, and the binding below must look it up by the same name.
        ADP.Fill(DS, "SKVoucher" & Node_Id)
        Dim mGrid As C1.Win.C1FlexGrid.C1FlexGrid = Msf
        mGrid.DataSource = Nothing
        mGrid.DataSource = DS.Tables("SKVoucher" & Node_Id)
        mGrid.Refresh()
        ' Widths and visibility go by column index, so they depend on the order of the select
        ' list. Reordering or adding columns there shifts them.
        mGrid.Cols(0).Width = 325
        mGrid.Cols(1).Width = 200
        mGrid.Cols(2).Width = 125
        mGrid.Cols(3).Width = 100
        mGrid.Cols(4).Width = 100
        mGrid.Cols(5).Width = 100
        mGrid.Cols(6).Visible = False
        mGrid.Cols(7).Visible = False
        mGrid.Cols(8).Visible = False
        mGrid.Cols(9).Visible = False
        mGrid.Focus()
        mGrid = Nothing
        Finally
            ' Runs whether or not the query or the binding throws, so the connection opened above
            ' is always released.
            Conn.Dispose()
        End Try
    End Sub

    Private Sub TxtVouNoFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVouNoFrom.Enter
        BackColorSk(sender, 1)
        TxtVouNoFrom.SelectionStart = 0
        TxtVouNoFrom.SelectionLength = Len(TxtVouNoFrom.Text)
    End Sub

    Private Sub TxtVouNoFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVouNoFrom.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtVouNoTo.Text = TxtVouNoFrom.Text
            TxtVouNoTo.Focus()
        End If
    End Sub

    Private Sub TxtVouNoFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVouNoFrom.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtVouNoFrom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVouNoFrom.TextChanged
    End Sub

    Private Sub TxtVouNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVouNoTo.Enter
        BackColorSk(sender, 1)
        TxtVouNoTo.SelectionStart = 0
        TxtVouNoTo.SelectionLength = Len(TxtVouNoTo.Text)
    End Sub

    Private Sub TxtVouNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVouNoTo.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Enter in the To box runs the same search as the button, with cmdRun as sender.
            cmdRun_Click(cmdRun, SKClick)
        End If
    End Sub

    Private Sub TxtVouNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVouNoTo.Leave
        BackColorSk(sender, 0)

    End Sub


    Private Sub LblHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblHelp.Click
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub

    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
    End Sub

End Class
