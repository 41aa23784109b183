' Draws a one-page travels order receipt from bill keys saved in SupTravelsPrint.txt under
' SKCurDir. The handler reads those keys first, prints the company header, and then looks up the
' customer of the matching TravelsOrder row on MainCon. It then reads the order rows, the advance
' total and the operator footer through TranCon, closing and reopening that shared connection
' before each query. Header lines step 25 pixels per Recno, the order body restarts Recno and
' steps 15 pixels with fixed offsets, and the signature sits at a fixed height.
Imports System.Data.SqlClient
Imports ADODB

Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. Every line is built with fixed-width padding, where LSet pads or
    ''' cuts on the right and RSet on the left, and is drawn at an explicit position, so nothing
    ''' flows on its own.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' Page setup runs before the error handler is armed, so a failure inside it is not caught
        ' by eree.
        SKPageSetup(e.Graphics)
        ' From here on, any runtime error jumps to eree, and the page ends with whatever was
        ' already drawn.
        On Error GoTo eree
        Dim Value(5) As String
        Dim TValue As Double = 0
        Dim CurLine As Integer
        Dim STr As String
        Dim Dt As Date
        Dim SqlCmd As SqlCommand
        Dim Rread As SqlDataReader
        Dim ReadPath As String
        Dim ISSNo As Double, RecIssNo As Double
        Dim TotTaxableAmount As Double = 0, TotCGSTL As Double = 0, TotSGSTL As Double = 0, TotIGSTL As Double = 0

        Dim GetOrderNo As String
        ' Each line of the file is read as label:value, and only the text after the first colon is
        ' kept. The first five lines give the reference number, the bill number, a path, the year
        ' control and the receipt date; any further lines are read and ignored.
        FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        CurLine = 0
        Dim Yearcontrol As String = ""
        Dim rdate As Date
        Do While Not EOF(1)
            CurLine = CurLine + 1
            ap = LineInput(1)
            If CurLine = 1 Then
                ' InStr returns 0 when there is no colon, so Mid starts at 1 and the whole line is
                ' converted. CDbl raises an error on non-numeric text, which sends control to
                ' eree.
                RecIssNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf CurLine = 2 Then
                ISSNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf CurLine = 3 Then
                ReadPath = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf CurLine = 4 Then
                Yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf CurLine = 5 Then
                rdate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Round-tripping through dd/MMM/yyyy text drops any time part, and the queries
                ' below compare rdate against that same text form.
                Dt = CDate(rdate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        Dim TCom As String
        ' Three company codes print a fixed travels name, and every other code prints COM.
        If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then
            TCom = "BRIROVEL TRAVELS"
        Else
            TCom = COM
        End If
        Dim Recno As Integer
        Recno = 0
        Recno = Recno + 1
        ' Centres the name within 36 character widths. For example, a 16-character name gets 18 -
        ' 8 = 10 leading spaces. A name longer than 36 characters gets no leading spaces.
        e.Graphics.DrawString(Space(Math.Max(0, CInt(Format(18 - (Len(Trim(TCom)) / 2), "0")))) & Trim(TCom), TextBox1.Font, Brushes.Red, 250, Recno * 25)
        ' Each address part gets its comma only when it is not blank, so an empty add1 leaves no
        ' stray leading separator.
        TCom = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")

        Value(0) = LSet(TCom, 46)
        Recno = Recno + 1
        e.Graphics.DrawString(Value(0), TxtAmount.Font, Brushes.Black, 250, Recno * 25)
        TCom = IIf(Trim(area) = "", "", area & ", ") & city
        Value(0) = LSet(TCom, 46)
        Recno = Recno + 1
        e.Graphics.DrawString(Value(0), TxtAmount.Font, Brushes.Black, 250, Recno * 25)
        Value(0) = LSet("Contact No : " & Travelsphone, 46)
        Recno = Recno + 1
        e.Graphics.DrawString(Value(0), TxtAmount.Font, Brushes.Black, 250, Recno * 25)

        ' Both values share one row. The date is right-aligned in 20 characters at x 550, and the
        ' bill number, taken from the second file line, is left-aligned in 26 characters at x 0.
        Value(0) = RSet("Date  : " & Format(Dt, "dd/MMM/yyyy"), 20)
        Value(1) = LSet("Billno: " & Trim(ISSNo), 26)
        Recno = Recno + 1
        e.Graphics.DrawString(Value(1), TextBox1.Font, Brushes.Black, 0, Recno * 25)
        e.Graphics.DrawString(Value(0), TextBox1.Font, Brushes.Black, 550, Recno * 25)
        Dim Liberlines As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        ' Finds the customer through the first non-deleted TravelsOrder row that has the same
        ' reference number, bill number, year control and date. The year control is embedded as a
        ' literal with its single quotes doubled, and both numbers go through Val. If no row
        ' matches, the whole customer block is skipped.
        Rread = SKDATA("Select * from customer  with (nolock) where CusCode=" & _
                     "(Select top 1 cusCode from " & TRANDB & ".Dbo.TravelsOrder S  with (nolock) where refno=" & Val(RecIssNo) & " and RecIssNo=" & Val(ISSNo) & " and yearcontrol='" & Replace(Trim(Yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Dt.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Rread.Read Then
            Recno = Recno + 1
            e.Graphics.DrawString(Liberlines, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            TCom = Rread("cuscode") & ""
            If Trim(TCom) <> "" Then
                ' Val turns the code into a number, so leading zeros are lost: "00123" prints as
                ' 123.
                TCom = LSet(Val(Trim(TCom)), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            TCom = Rread("cusname") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TextBox1.Font, Brushes.Blue, 0, Recno * 25)
            End If
            ' Each customer field below is printed only when it is not blank, and Recno advances
            ' only for printed lines, so missing fields leave no gaps.
            TCom = Rread("doorno") & " " & Rread("add1") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            TCom = Rread("add2") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            TCom = Rread("add3") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            TCom = Rread("area") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            ' The hyphen appears only when a pincode exists: city "X" with pincode "123" prints
            ' "X-123", while a city alone prints without it.
            TCom = Rread("city") & IIf(Trim(Rread("pincode") & "") = "", "", "-") & Rread("pincode") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            ' The comma goes between phone and cell only when both are present; either one alone
            ' prints without it.
            TCom = Rread("phone") & IIf(Trim(Rread("phone") & "") = "" Or Trim(Rread("cell") & "") = "", "", ", ") & Rread("cell") & ""
            If Trim(TCom) <> "" Then
                TCom = LSet(Trim(TCom), 46)
                Recno = Recno + 1
                e.Graphics.DrawString(TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
        End If
        Rread.Close()
        GetOrderNo = ""

        ' Reads every non-deleted order row for the same keys, adding the scheme name from MAINDB.
        ' SQL Server style 100 turns the start and end times into month, day, year and 12-hour
        ' time text.
        STr = "select (select top 1 schemename from " & MAINDB & _
            ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,CONVERT(VARCHAR(20), S.STARTTIME, 100) StartDateTime,CONVERT(VARCHAR(20), S.ENDTime, 100) EndDateTime," & _
              "* from TravelsOrder S  with (nolock) where refno=" & Val(RecIssNo) & " and RecIssNo=" & Val(ISSNo) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & Dt.ToString("dd/MMM/yyyy") & "' "

        SqlCmd = New SqlCommand(STr, TranCon)
        SqlCmd.Parameters.AddWithValue("@yearcontrol", Trim(Yearcontrol))
        ' ConnectionState.Closed is 0, so any other state closes TranCon first, and the Open below
        ' always starts from a closed connection.
        If SqlCmd.Connection.State <> 0 Then SqlCmd.Connection.Close()
        SqlCmd.Connection.Open()
        SqlCmd.ExecuteNonQuery()
        Rread = SqlCmd.ExecuteReader
        CurLine = 9
        Dim c As Integer = 0
        While Rread.Read
            ' Only the first row draws the title block and records GetOrderNo, so the advance
            ' lookup uses that row's order number alone.
            If c = 0 Then
                STr = "------------------------------------------------------------"
                Recno = Recno + 1
                e.Graphics.DrawString(Liberlines, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
                STr = "TRAVELS ORDER"
                ' The title becomes the booking form whenever the first row has an order number.
                ' Format with "0" rounds the half-width padding to a whole number of spaces.
                If Trim(Rread("OrderNo") & "") <> "" Then STr = "TRAVELS ORDER BOOKING"
                STr = Space(CInt(Format((46 - Len(STr)) / 2, "0"))) & STr
                Recno = Recno + 1
                e.Graphics.DrawString(STr, TextBox1.Font, Brushes.Red, 200, Recno * 25)
                If Trim(Rread("OrderNo") & "") <> "" Then
                    GetOrderNo = Trim(Rread("OrderNo") & "")
                    Value(0) = RSet("Date  : " & Format(Rread("OrderDate"), "dd/MMM/yyyy"), 20)
                    Value(1) = LSet("OrdNo: " & Trim(Rread("orderNo")), 27)
                    Recno = Recno + 1
                    e.Graphics.DrawString(Value(1) & Space(1) & Value(0), TextBox1.Font, Brushes.Black, 0, Recno * 25)
                End If
                STr = "------------------------------------------------------------"
                Recno = Recno + 1
                e.Graphics.DrawString(Liberlines, TxtAmount.Font, Brushes.Black, 0, Recno * 25)
            End If
            ' Recno restarts at 3 for the first order row, so the body is placed by fixed offsets: the
            ' scheme line lands at 4 * 15 + 380 = 440, whatever number of header lines was drawn
            ' above.
            If c = 0 Then Recno = 3
            c += 1
            ' An acnonac value of "Y" prints AC; any other value, including null, prints NON AC.
            Value(2) = IIf(UCase(Trim(Rread("acnonac") & "")) = "Y", "AC", "NON AC")
            STr = "Scheme Name : " & Trim(Rread("Schemename") & "")
            Recno = Recno + 1
            ' Each section adds its own offset, from 380 up to 400, on top of Recno * 15. This
            ' puts a few extra pixels between the scheme, the route and times, and the amount
            ' lines.
            e.Graphics.DrawString(STr & "  [" & Value(2) & "]", TextBox1.Font, Brushes.Red, 0, Recno * 15 + 380)
            STr = Trim(Rread("StartPlace") & "")
            Value(0) = LSet(STr, 23)
            STr = Trim(Rread("endPlace") & "")
            Value(1) = RSet(STr, 22)
            ' The padding is trimmed again, so the route prints compactly as start-end. LSet and
            ' RSet only serve here to cut long place names to 23 and 22 characters.
            STr = Trim(Value(0)) & "-" & Trim(Value(1))
            Recno = Recno + 1
            e.Graphics.DrawString(STr, TextBox2.Font, Brushes.Black, 0, Recno * 15 + 385)
            STr = Trim(Rread("StartDateTime") & "")
            Value(0) = LSet(STr, 23)
            STr = Trim(Rread("EndDateTime") & "")
            Value(1) = RSet(STr, 22)
            STr = Trim(Value(0)) & " To " & Trim(Value(1))
            Recno = Recno + 1
            e.Graphics.DrawString(STr, TextBox2.Font, Brushes.Black, 0, Recno * 15 + 385)

            STr = "Start Amount"
            Value(0) = LSet(STr, 35)
            ' Val gives 0 for null or non-numeric text. The amount is right-aligned in 11
            ' characters at x 600, longer values are cut to 11, and the whole line is skipped when
            ' the amount is zero.
            STr = Val(Rread("Startamt") & "")
            Value(1) = RSet(STr, 11)
            STr = Value(0) & Value(1)
            If Val(Value(1)) <> 0 Then
                Recno = Recno + 1
                e.Graphics.DrawString(Value(0), TextBox2.Font, Brushes.Blue, 0, Recno * 15 + 390)
                e.Graphics.DrawString(Value(1), TextBox2.Font, Brushes.Black, 600, Recno * 15 + 390)
            End If

            STr = "Amount"
            Value(0) = LSet(STr, 35)
            STr = Val(Rread("amount") & "")
            Value(1) = RSet(STr, 11)
            STr = Value(0) & Value(1)
            If Val(Value(1)) <> 0 Then
                Recno = Recno + 1
                e.Graphics.DrawString(Value(0), TextBox2.Font, Brushes.Blue, 0, Recno * 15 + 395)
                e.Graphics.DrawString(Value(1), TextBox2.Font, Brushes.Black, 600, Recno * 15 + 395)
            End If

            STr = "Driver Bata"
            Value(0) = LSet(STr, 35)
            STr = Val(Rread("DriverBata") & "")
            Value(1) = RSet(STr, 11)
            STr = Value(0) & Value(1)
            If Val(Value(1)) <> 0 Then
                Recno = Recno + 1
                e.Graphics.DrawString(Value(0), TextBox2.Font, Brushes.Blue, 0, Recno * 15 + 400)
                e.Graphics.DrawString(Value(1), TextBox2.Font, Brushes.Black, 600, Recno * 15 + 400)
            End If

            ' The total is framed by rule lines above and below, and the whole block is left out
            ' when the total is zero.
            STr = "Total Amount"
            Value(0) = LSet(STr, 35)
            STr = Val(Rread("TotalAmt") & "")
            Value(1) = RSet(STr, 11)
            If Val(Value(1)) <> 0 Then
                STr = "------------------------------------------------------------"
                Recno = Recno + 1
                e.Graphics.DrawString(Liberlines, TxtAmount.Font, Brushes.Black, 0, Recno * 15 + 400)
                STr = Value(0) & Value(1)

                Recno = Recno + 1
                e.Graphics.DrawString(Value(0), TextBox2.Font, Brushes.Blue, 0, Recno * 15 + 400)
                e.Graphics.DrawString(Value(1), TextBox2.Font, Brushes.Black, 600, Recno * 15 + 400)

                STr = "------------------------------------------------------------"
                Recno = Recno + 1
                e.Graphics.DrawString(Liberlines, TxtAmount.Font, Brushes.Black, 0, Recno * 15 + 400)
            End If
        End While
        ' The advance is looked up only when the first order row carried an order number.
        If Trim(GetOrderNo) <> "" Then
            ' Sums receipts marked 'R' as positive and every other entry as negative, for this
            ' order with project code 9. For example, receipts of 500 and 300 plus a 100 entry of
            ' another kind give 700. With no matching rows SUM yields NULL, Val gives 0, and
            ' nothing prints.
            STr = "select sum(case when reciss='R' then amount else -amount end) Advance from Outstanding S  with (nolock) where isnull(de,'')<>'Y' and OrderNo=@orderno and Projectcode=9 "
            SqlCmd = New SqlCommand(STr, TranCon)
            SqlCmd.Parameters.AddWithValue("@orderno", Trim(GetOrderNo))
            If SqlCmd.Connection.State <> 0 Then SqlCmd.Connection.Close()
            SqlCmd.Connection.Open()
            SqlCmd.ExecuteNonQuery()
            Rread = SqlCmd.ExecuteReader
            If Rread.Read Then
                STr = "Advance"
                Value(0) = LSet(STr, 35)
                STr = Val(Rread("Advance") & "")
                Value(1) = RSet(STr, 11)
                STr = Value(0) & Value(1)
                If Val(Value(1)) <> 0 Then
                    STr = Value(0) & Value(1)
                    Recno = Recno + 1
                    e.Graphics.DrawString(Value(0), TextBox2.Font, Brushes.Blue, 0, Recno * 15 + 400)
                    e.Graphics.DrawString(Value(1), TextBox2.Font, Brushes.Black, 600, Recno * 15 + 400)

                    STr = "------------------------------------------------------------"
                    Recno = Recno + 1
                    e.Graphics.DrawString(Liberlines, TxtAmount.Font, Brushes.Black, 0, Recno * 15 + 400)
                End If
            End If
        End If
        Recno = Recno + 1
        ' Re-reads the same order rows to get the operator name for upstaff, and only the first
        ' row feeds the footer.
        STr = "select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName," & _
                    "* from TravelsOrder S  with (nolock) where refno=" & Val(RecIssNo) & " and RecIssNo=" & Val(ISSNo) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & Dt.ToString("dd/MMM/yyyy") & "' "
        SqlCmd = New SqlCommand(STr, TranCon)
        SqlCmd.Parameters.AddWithValue("@yearcontrol", Trim(Yearcontrol))
        If SqlCmd.Connection.State <> 0 Then SqlCmd.Connection.Close()
        SqlCmd.Connection.Open()
        SqlCmd.ExecuteNonQuery()
        Rread = SqlCmd.ExecuteReader
        If Rread.Read Then
            TCom = ""
            If Rread("CashCountercode") IsNot DBNull.Value Then TCom = Rread("CashCountercode")
            Value(0) = TCom
            TCom = ""
            ' The footer shows the cash counter code, the update time in 24-hour HH:mm and the
            ' operator name, separated by five and then two spaces. Null fields print as empty.
            If Rread("UPTIME") IsNot DBNull.Value Then TCom = Format(Rread("UPTIME"), "HH:mm")
            Value(1) = TCom
            TCom = ""
            If Rread("OperName") IsNot DBNull.Value Then TCom = Rread("OperName")
            Recno = Recno + 1
            e.Graphics.DrawString(Value(0) & Space(5) & Value(1) & Space(2) & TCom, TxtAmount.Font, Brushes.Black, 0, Recno * 15 + 400)
        End If
        Recno = Recno + 4

        STr = Space(40)
        ' Only BRIROVEL12 gets the fixed name here, unlike the header, which accepts three codes.
        If UCase(Trim(compcode)) = "BRIROVEL12" Then
            STr = "Customer Signature                              BRIROVEL TRAVELS"
        Else
            STr = "Customer Signature " & UCase(Trim(compcode)) & " TRAVELS"
        End If
        Recno = Recno + 1
        e.Graphics.DrawString(STr, TextBox1.Font, Brushes.Red, 0, 1000)
        ' The whole receipt is drawn on this one page, and the print job ends after it.
        e.HasMorePages = False
        Exit Sub
eree:
        ' Shows the error text and clears it, and the handler then returns without drawing
        ' anything more.
        MsgBox(Err.Description)
        Err.Description = ""
    End Sub
End Class
