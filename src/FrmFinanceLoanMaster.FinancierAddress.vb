' Event handlers for the finance loan form. Choosing a financier parses its customer code from the
' combo text, runs a receipt/issue balance query and then reads that customer's record into
' LstAddress as one line per non-blank field. Text boxes and combos pass 1 to BackColorSk when
' they gain focus and 0 when they leave. The Enter key moves focus along a fixed chain of vehicle
' fields. Both queries share MainForm.StrSql and MainForm.RSS, so each one replaces the command
' and reader left by the one before.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs with the Enter handlers, which pass 1 to BackColorSk; leaving passes 0.
    ''' </summary>
    Private Sub TxtUser_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtUser_Pass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.TextChanged

    End Sub

    Private Sub CmbFinancier_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbFinancier.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CmbFinancier_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFinancier.SelectedIndexChanged
        ' U is fixed at 1, so the weight terms below only round each issued PureWeight to two
        ' places, e.g. 12.3456 becomes 12.35.
        Dim U As Double
        Dim W As String = "", Tai() As String
        ' The customer code is the number after the backtick: for "ABC ` 42", Mid starts past the
        ' backtick and Val gives 42. Without a backtick InStr returns 0, Mid keeps the whole text,
        ' and Val of a name starting with letters is 0, so focus returns to the combo and nothing
        ' is loaded.
        If Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))) = 0 Then CmbFinancier.Focus() : Exit Sub
        U = 1
        ' Amount adds receipts (RecIss 'R') and subtracts issues when ConvertString is blank or
        ' 'WC', reverses the signs for 'WR', and counts other codes as 0. Weight adds PureWeight
        ' for receipts and subtracts the rounded weight for issues, but only for 'WC', 'WR' and
        ' 'CW'.
        MainForm.StrSql = New SqlClient.SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(U) & ",2) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(U) & ",2) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(U) & ",2) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))) & "", TranCon)
        ' The shared command may still hold an open connection from an earlier call, so it is
        ' closed before Open to avoid an error on opening.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' Customer details come from MainCon, while the balance query above runs on TranCon.
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbFinancier.Text, InStr(Trim(CmbFinancier.Text), "`") + 1))) & "", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstAddress
            .Items.Clear()
            ' ListView.Clear removes columns as well as items, so the header column is rebuilt for
            ' each customer.
            .Clear()
            R = 0
            While MainForm.RSS.Read
                ' Clearing on every row means that if several customer rows match the code, only
                ' the last one's lines stay in the list.
                .Clear()
                ' The only column is the customer name, 500 pixels wide, and it acts as the list's
                ' header.
                .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                W = ""
                ' Appending "" turns a DBNull field into an empty string, and Trim drops blank
                ' fields, so the list shows only the address lines that hold text.
                W = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                ' City and pincode share one line with three spaces between them. If only one of
                ' them is present, Trim removes the spaces; if both are blank, the line is
                ' skipped.
                W = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                W = ""
                W = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                If Trim(W) <> "" Then .Items.Add(Trim(W))
                ' R counts the matched customer rows, so that zero rows can be reported below.
                R = R + 1
            End While
            ' An unknown code still leaves the list empty, because it was cleared before the read.
            If R = 0 Then MsgBox("Party Name Invalid")
        End With
    End Sub

    Private Sub DataProduct_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub

    Private Sub DtpPurchaseDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpPurchaseDate.ValueChanged

    End Sub

    Private Sub TxtModel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtModel.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtModel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtModel.KeyDown
        If e.KeyCode = Keys.Enter Then TxtInvoiceAmount.Focus()
    End Sub

    Private Sub TxtEngineNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEngineNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEngineNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEngineNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtChasisNo.Focus()
    End Sub

    Private Sub TxtChasisNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChasisNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChasisNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChasisNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtModel.Focus()
    End Sub

    Private Sub TxtKeyNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtKeyNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtKeyNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKeyNo.KeyDown
        ' Pressing Enter moves through KeyNo, EngineNo, ChasisNo and Model, then on to
        ' TxtInvoiceAmount; each KeyDown handler supplies one step of that chain.
        If e.KeyCode = Keys.Enter Then TxtEngineNo.Focus()
    End Sub

    Private Sub cmbOwner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOwner.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
