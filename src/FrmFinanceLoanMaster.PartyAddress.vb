' When a party is chosen in CmbParty, its customer code is read from the text after the backtick.
' The code feeds a DPurchase query that sums signed amount and pure weight, then a Customer query
' that rebuilds LstAddress as a name header over one line per non-blank field. Both queries share
' MainForm.StrSql and MainForm.RSS, each opened and closed in turn, on TranCon and then MainCon.
Imports System.Data.SqlClient
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        ' The code is Val of the text after the first backtick, so "RAMU`25" gives 25; with no
        ' backtick InStr returns 0, Mid keeps the whole text and Val of a name gives 0, so focus
        ' stays and nothing is queried.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then CmbParty.Focus() : Exit Sub
        Dim G As Double
        Dim STR As String = ""
        ' G divides issued pure weight before rounding to two places; with G = 1 an issue of
        ' 12.346 becomes -12.35.
        G = 1
        ' Amount sign follows ConvertString: blank or WC counts receipts (R) as plus, WR counts
        ' issues (I) as plus, any other value adds 0; weight counts receipts as plus only for WC,
        ' WR and CW.
        MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(G) & ",2) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(G) & ",2) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(G) & ",2) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), TranCon)
        ' State is nonzero when the connection is open, so a connection left open is closed first
        ' and Open does not fail.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        MainForm.RSS.Close()
        MainForm.StrSql.Connection.Close()
        MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstAddress
            .Items.Clear()
            ' Clear on a ListView drops columns as well as items, so the header is rebuilt from
            ' cusname.
            .Clear()
            R = 0
            While MainForm.RSS.Read()
                ' Clearing again per row means that if several Customer rows share the code, only
                ' the last row's header and lines remain, while R still counts every row.
                .Clear()
                .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                STR = ""
                STR = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                ' City and pincode share one line three spaces apart; Trim removes the gap when
                ' pincode is blank, and the line is skipped when both are blank.
                STR = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                STR = ""
                STR = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                If Trim(STR) <> "" Then .Items.Add(Trim(STR))
                R += 1
            End While
            MainForm.RSS.Close()
            MainForm.StrSql.Connection.Close()
            ' R stays 0 only when no Customer row has this code, leaving the list empty under the
            ' message.
            If R = 0 Then MsgBox("Party Name Invalid")
        End With
    End Sub

    Private Sub CmbFinancier_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbFinancier.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
