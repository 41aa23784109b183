' Shows a party's details when it is chosen in the party combo box of the diesel oil expenses
' form. Pressing F1 fills the combo from AcHeadMaster over TranCon, taking names from the customer
' table in the MAINDB database and storing each entry as "name`code". Pressing Enter takes the
' code after the backtick, reads that customer over MainCon and fills LstName. Both branches share
' MainForm.StrSql and MainForm.RSS, and both count rows read in R.
Imports System.Data.SqlClient
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the row count of the last query; a zero after Enter means no customer matched the
    ''' code.
    ''' </summary>
    Dim R As Integer
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
        ' F4 opens the combo's drop-down list as soon as it gets focus.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As ListView
            ' The code is whatever follows the first backtick, so "RAVI`25" gives 25. Text with no
            ' backtick is passed to Val whole, which gives 0 for a plain name, so it is rejected
            ' here.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
            Dim VGSTAMT As Double = 1
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            ' A non-zero State (for example Open) counts as True, so an open connection is closed
            ' before it is reopened.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            I = LstName
            I.Items.Clear()
            I.Clear()
            R = 0
            While MainForm.RSS.Read
                ' Columns and items are cleared on every row, so only the last matching customer
                ' stays shown.
                I.Clear()
                ' The customer name becomes the single 500-pixel column header, and each detail
                ' field below it becomes a row.
                I.Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Dim S As String = ""
                S = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                ' City and pincode share one row, separated by three spaces; the row is skipped
                ' only when both are blank.
                S = "" : S = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))
                S = "" : S = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo")) : If Not Trim(S) = "" Then I.Items.Add(Trim(S))

                R = R + 1
            End While
            If R = 0 Then MsgBox("Party Name Invalid") : Exit Sub
            CboSubProduct.Focus()
            I = Nothing


        ElseIf (e.KeyCode = Keys.F1) Then
            Dim J As ComboBox
            J = CmbParty
            J.Items.Clear()
            ' Accounts whose de flag is 'Y' are left out, and the names are ordered
            ' alphabetically.
            MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            R = 0
            While MainForm.RSS.Read
                ' A blank name gives an empty entry with no code, which the Enter check then
                ' rejects.
                J.Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") + "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                R = R + 1
            End While
            ' The first party is preselected so that Enter works on it at once.
            If R > 0 Then J.Text = J.Items(0) : J.Focus() Else MsgBox("Party Name Empty")
            J = Nothing
        End If
    End Sub
End Class
