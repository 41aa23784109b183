' These handlers run the entry and viewing side of the vehicle expense form. Choosing a
' transaction number shows the driver's open balance for that bill. Choosing a DOP item and a
' litre quantity fills a rate and an amount. The party combo is filled on F1 and, on Enter, lists
' the chosen customer's details in LstName. The driver and party combos hold text as "name`code",
' and the code is parsed back out of it. The handlers reuse the shared MainForm.StrSql command and
' MainForm.RSS reader, and CmdView binds DataGrid to a new DataSet for a date range.
Imports System.Data.SqlClient

Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    Private Sub CboTranNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        ' Leave handlers pass 0 to BackColorSk and Enter handlers pass 1, so each field is
        ' switched on focus in and switched back on focus out.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        ' A blank selection skips the query, so TxtTranAmount keeps whatever it last showed.
        If Trim(CboTranNo.Text) <> "" Then
            Dim RSS As SqlDataReader
            TxtTranAmount.Text = ""
            ' The customer code is the text after the first backtick in CboDriver: "ABC`105" gives
            ' InStr 4, Mid from 5 gives "105", and Val gives 105. With no backtick, Mid starts at
            ' 1 and Val of a name gives 0. Rows with RecIss 'I' add to the sum and all others
            ' subtract, rows with de 'Y' are left out, and quotes in the bill number are doubled.
            RSS = SKDATA("Select sum(case when reciss='I' then amount else -amount end) Amount from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CboDriver.Text, InStr(Trim(CboDriver.Text), "`") + 1))) & " and isnull(billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "' ", TranCon)
            If RSS.Read Then
                ' SUM over no matching rows still returns one row holding NULL, so NULL & ""
                ' becomes "" and Val gives 0, which shows as 0.00.
                TxtTranAmount.Text = Format(Val(RSS("Amount") & ""), "0.00")
            End If
        End If
    End Sub

    Private Sub CboColl_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboColl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.SelectedIndexChanged

    End Sub

    Private Sub CboDOP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDOP.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDOP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDOP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' NONE means no looked-up rate: both rate boxes are cleared and focus jumps past
            ' TxtRate to TxtAmount, so the amount must be typed.
            If Trim(CboDOP.Text) = "NONE" Then
                TxtRate.Text = ""
                TxtRate1.Text = ""
                TxtAmount.Focus()
                Exit Sub
            End If
            ' DOPRate gets the transaction date formatted with a three-letter month name together
            ' with the selected item, and TxtRate1 keeps a copy of the result.
            TxtRate.Text = DOPRate(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Trim(CboDOP.Text))
            TxtRate1.Text = TxtRate.Text
            TxtRate.Focus()
        End If
    End Sub

    Private Sub CboDOP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDOP.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDOP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDOP.SelectedIndexChanged

    End Sub

    Private Sub TxtRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.GotFocus
        ' The same rule as the Enter key in CboDOP applies here. Because this runs on every
        ' GotFocus, returning to TxtRate replaces any rate typed there before.
        If Trim(CboDOP.Text) = "NONE" Then
            TxtRate.Text = ""
            TxtRate1.Text = ""
            Exit Sub
        End If

        TxtRate.Text = DOPRate(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Trim(CboDOP.Text))
        TxtRate1.Text = TxtRate.Text


    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The amount is litres times rate, rounded to two places: 12.5 and 88.4 give 1105.00.
            ' Val reads only the leading number, so a non-numeric box counts as 0 and gives 0.00.
            TxtAmount.Text = Format(Val(TxtLtr.Text) * Val(TxtRate.Text), "0.00")
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the rate for the current date and item and throws away a hand-edited
            ' value.
            TxtRate.Text = DOPRate(Format(DtpTranDate.Value, "dd/MMM/yyyy"), Trim(CboDOP.Text))
            TxtRate1.Text = TxtRate.Text

        End If
    End Sub

    Private Sub TxtLtr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLtr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLtr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLtr.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus from litres to rate to amount. That order lets the amount be
            ' computed from both boxes.
            TxtRate.Focus()
        End If
    End Sub

    Private Sub CmbParty1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            ' The same "name`code" parsing as CboDriver applies here. A missing or zero code stops
            ' the lookup before any query runs.
            If Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty1.Focus() : Exit Sub
            End If

            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
            ' Opening a connection that is already open throws, so the shared connection is closed
            ' first whatever its earlier use left it in.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            With LstName
                .Items.Clear()
                ' On a ListView, Items.Clear keeps the columns while Clear also drops them, so the
                ' old header is removed before the new name is added.
                .Clear()
                R = 0
                While MainForm.RSS.Read
                    ' Clearing inside the loop means only the last matching customer is left on
                    ' screen.
                    .Clear()
                    ' The customer name becomes the single 500-wide column header, and each
                    ' non-blank field below becomes its own item line.
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)

                    Dim SubSTR As String = ""

                    SubSTR = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If

                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If

                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    SubSTR = ""
                    ' City and pincode are joined by three spaces. If both are blank, Trim leaves
                    ' "" and the line is skipped. If only one is present, Trim removes the spare
                    ' spaces.
                    SubSTR = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If

                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If

                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If

                    SubSTR = ""
                    SubSTR = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Trim(SubSTR) <> "" Then
                        .Items.Add(Trim(SubSTR))
                    End If


                    R = R + 1

                End While
                ' R counts the customer rows read. Zero means the code was not found, so the
                ' message shows and focus does not move on to TxtBillNo.
                If R = 0 Then
                    MsgBox("Party Name Invalid")
                    Exit Sub
                End If
                TxtBillNo.Focus()
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty1
                .Items.Clear()
                ' The names come from the customer table in the MAINDB database, while the account
                ' heads come from TranCon. Each entry is built as "name`code" so that the Enter
                ' branch can parse the code back out. A blank name adds an empty entry.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                    MainForm.StrSql.Connection.Close()
                End If
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                    R = R + 1
                End While
                If R > 0 Then
                    ' The first entry is shown as the default choice.
                    .Text = CmbParty1.Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged

    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click


        Dim SqlStr As String
        Dim SqlCon As New SqlConnection
        Dim SqlAdap As SqlDataAdapter
        Dim ds As DataSet

        Msf.Visible = False
        SqlCon.ConnectionString = TranStr
        SqlCon.Open()

        ' BETWEEN includes both the from and to dates. The column order of this SELECT sets the
        ' grid indexes used below, so adding or moving a column here shifts every hidden column
        ' and width.
        SqlStr = "Select Cuscode,RDate,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=o.subcode) VehicleNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where Subcode=o.subcode)) VehicleName,De,maintaincode,DOP,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where cuscode=O.DriverCode) DriverName,convert(varchar, Rdate, 103) RecDate,BillDate,Remarks,LTR Qty,Rate,Amount,CurrFix KM,FullTank,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remark1 from VehicleExpenses O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        SqlStr = SqlStr & " order by Rdate,RecIssNo "

        SqlAdap = New SqlClient.SqlDataAdapter(SqlStr, SqlCon)
        ds = New DataSet
        ' The table name carries Node_Id, and the same name is used to fetch the table back when
        ' binding.
        SqlAdap.Fill(ds, "SKDOPEXP" & Node_Id)
        ' Fill has already copied the rows into the DataSet, so the grid works from that data
        ' after the connection is disposed.
        SqlCon.Dispose()

        With DataGrid.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 8, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataGrid.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 8, .Font.Style Or FontStyle.Regular, GraphicsUnit.Point)
        End With

        With DataGrid
            ' The old binding is cleared before the new table is attached.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds.Tables("SKDOPEXP" & Node_Id)
            .Refresh()

            ' From the SELECT order, 0 and 1 are Cuscode and RDate, 4 and 5 are De and
            ' maintaincode, and 21 to 25 are YearControl, RefNo, CashCounterCode, Branch and
            ' Node_Id. These are hidden, while 14 to 20 and 26 keep their default widths.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Width = 100
            .Columns(3).Width = 150
            .Columns(4).Visible = False
            .Columns(5).Visible = False

            .Columns(6).Width = 75
            .Columns(7).Width = 100
            .Columns(8).Width = 70
            .Columns(9).Width = 65
            .Columns(10).Width = 200
            .Columns(11).Width = 60
            .Columns(12).Width = 60
            .Columns(13).Width = 75

            .Columns(21).Visible = False
            .Columns(22).Visible = False
            .Columns(23).Visible = False
            .Columns(24).Visible = False
            .Columns(25).Visible = False
            .Refresh()
        End With

    End Sub

    Private Sub TxtTranAmount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTranAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTranAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTranAmount.KeyDown
        ' KeyDown and KeyPress are both marked handled so that typed characters never reach the
        ' box. Its value is set only by CboTranNo_SelectedIndexChanged.
        e.Handled = True
    End Sub

    Private Sub TxtTranAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTranAmount.KeyPress
        e.Handled = True
    End Sub
End Class
