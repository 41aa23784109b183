' Prints a travels-order receipt in one of two ways, chosen by the user at the start of RecPrint.
' Choosing No sends the job through SKPrintDialog and SKPrint. Choosing Yes builds a plain-text
' receipt with printer escape codes. It first reads the reference number, bill number, year
' control and bill date from SupTravelsPrint.txt. It then queries the customer, the order rows,
' any advance and the operator, and writes everything to SupTravels.txt, which a batch file copies
' to PRN. File number 1 is reused in turn for the input file, the output file and the batch file,
' so each must be closed before the next is opened.
Imports ALNOZA.conset
Imports System.IO
Imports ALNOZA.Win32Declarations
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Yes branch depends on SupTravelsPrint.txt existing in SKCurDir with at least five lines
    ''' in a fixed order; lines after the fifth are ignored.
    ''' </summary>
    Private Sub RecPrint()
        Dim opt As String
        ' The style values add up to 2 + 1 = 3, the YesNoCancel value, plus 256, which makes the
        ' second button (No) the default. The returned code is held as a string and compared with
        ' vbCancel and vbYes.
        opt = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel)
        If opt = vbCancel Then
            Exit Sub
        Else
            If opt = vbYes Then
            Else
                ' No uses the print-dialog route and returns here, so none of the text-file code
                ' below runs.
                If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SKPrint.Print()
                Exit Sub
            End If
        End If

        ' The error handler is armed only after the choice is made, so it covers the file and
        ' database work and not the dialog path.
        On Error GoTo Errs
        Dim lspace(5) As String
        Dim Billtot As String
        Dim K As Integer
        Dim rptdate As DateTime
        Dim oldrefno, oldrecissno, taxtot2 As Double
        Dim da As SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader
        Dim wrdStr As String
        Dim prnrow As Integer

        Dim sgstot, cgstot, doorAmt, DoorAddAmt As Double

        sgstot = 0
        DoorAddAmt = 0 : doorAmt = 0
        cgstot = 0
        taxtot2 = 0
        ' Reading is purely positional: K counts lines, and each line's meaning comes from its
        ' position, not its label.
        FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        K = 0
        Dim yearcontrol As String = ""
        Do Until EOF(1)

            K = K + 1
            ap = LineInput(1)

            If K = 1 Then  'refNo
                ' Keeps the text after the first colon, so "RefNo:125" gives "125". If a line has
                ' no colon, InStr returns 0 and the whole line is kept.
                oldrefno = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
            ElseIf K = 2 Then 'billno
                oldrecissno = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
            ElseIf K = 3 Then
                Billtot = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
            ElseIf K = 4 Then
                yearcontrol = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
            ElseIf K = 5 Then 'billdate
                Dim rdateF As Date = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
                ' Formatting to dd/MMM/yyyy and assigning the text back drops any time part. Every
                ' later query matches rdate on this date only.
                rptdate = rdateF.ToString("dd/MMM/yyyy")

            End If
        Loop
        FileClose(1)

        'TraNSFER FILE 
        FileOpen(1, SKCurDir & "\SupTravels.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

        Dim CompName As String

        ' These three company codes print a fixed name; any other code uses conset.COM.
        If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then
            CompName = "NORTHWIND TOURS"
        Else
            CompName = conset.COM
        End If


        ''''  - Enable Cut After Printing
        PrintLine(1, Chr(27) + "C" + Chr(17))  ' Paper Length 17 inch
        PrintLine(1, Chr(64))  ''''''''''    -   Eject To Next Page
        PrintLine(1, Chr(27) + Chr(18))     ''''''''''  - 80 chars mode 
        PrintLine(1, Chr(27) & "j" & Chr(180))  '''''  -  Gap 
        PrintLine(1, Chr(27) & "j" & Chr(180))  '''''  -  Gap 
        PrintLine(1, Chr(27) & "j" & "Z")  '''''  -  5'
        PrintLine(1, Chr(27) & "j" & "Z")  '''''  -  5'
        PrintLine(1, Chr(27) & "j" & "Z")  '''''  -  5'
        PrintLine(1, "")        ' Ten cpi 
        PrintLine(1, "")        ' Ten cpi 
        '''''''''''''''''''''''''''''''''''' print compno  '''''''''''''''''
        '    18'
        PrintLine(1, Space(Math.Max(0, Val(Format(18 - (Len(Trim(CompName)) / 2), "0")))) & Chr(27) & "!" & " " & Trim(CompName) & Chr(27) & "!" & Chr(2))  '''''''''''''''''''''''''''''''''''''
        '''''''''''''''''''''ADDRESS''''''''''''''''''''''''''''''
        CompName = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & ",")
        ' LSet pads or cuts the address to exactly 46 columns, the detail width used throughout
        ' the receipt.
        lspace(0) = LSet(CompName, 46)
        ' Each detail line is wrapped in ESC G and ESC H, the ESC/P commands that turn
        ' double-strike printing on and off.
        PrintLine(1, Chr(27) & "G" & lspace(0) & Chr(27) & "H")

        '''''''''''''''''''''''''CITY'''''''''''''''''''''''''
        CompName = IIf(Trim(conset.area) = "", "", area & ", ") & conset.city
        lspace(0) = LSet(CompName, 46)
        PrintLine(1, Chr(27) & "G" & lspace(0) & Chr(27) & "H")
        lspace(0) = LSet("PHONE: " & Travelsphone, 46)
        PrintLine(1, Chr(27) & "G" & lspace(0) & Chr(27) & "H")
        ' The 26-column bill-number field, a space and the 20-column right-aligned date make a
        ' 47-column line.
        lspace(0) = RSet("Date  : " & Format(rptdate, "dd/MMM/yyyy"), 20)
        lspace(1) = LSet("Billno: " & Trim(oldrecissno), 26)

        PrintLine(1, Chr(27) & "G" & lspace(1) & Space(1) & lspace(0) & Chr(27) & "H")

        ' The customer is found through the first TravelsOrder row that matches the reference
        ' number, bill number, year control and date and is not marked deleted (de = 'Y'). The
        ' year control is quoted by doubling any apostrophes. If no row matches, the whole
        ' customer block is skipped.
        Dr = SKDATA("Select * from customer  with (nolock) where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.TravelsOrder S  with (nolock) where refno=" & Val(oldrefno) & " and RecIssNo=" & Val(oldrecissno) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rptdate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Dr.Read() Then
            wrdStr = "------------------------------------------------------------"
            PrintLine(1, wrdStr)
            ' Appending "" turns DBNull into an empty string. Each customer field is printed only
            ' when it is non-blank after trimming.
            wrdStr = Dr!cuscode & ""
            If Trim(wrdStr) <> "" Then
                ' Val drops leading zeros from the customer code, so "00123" prints as 123.
                wrdStr = LSet(Val(Trim(wrdStr)), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If
            wrdStr = Dr!cusname & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If
            wrdStr = Dr!doorno & " " & Dr!add1 & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")

            End If
            wrdStr = Dr!Add2 & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If

            wrdStr = Dr!add3 & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If
            wrdStr = Dr!area & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If

            ' The hyphen is added only when a pincode is present, so a city with no pincode prints
            ' alone.
            wrdStr = Dr!city & IIf(Trim(Dr!pincode & "") = "", "", "-") & Dr!pincode & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If
            ' Phone and cell are joined with a comma when both are given.
            wrdStr = Dr!phone & IIf(Trim(Dr!phone & "") = "" Or Trim(Dr!cell & "") = "", "", ", ") & Dr!cell & ""
            If Trim(wrdStr) <> "" Then
                wrdStr = LSet(Trim(wrdStr), 46)
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If

        End If
        Dr.Close()

        ' Style 100 of CONVERT returns the start and end times as text with the month name, day,
        ' year and a 12-hour clock. The scheme name is looked up in MAINDB; here the year control
        ' is passed as a parameter.
        wrdStr = "select (select top 1 schemename from " & MAINDB & ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,CONVERT(VARCHAR(20), S.STARTTIME, 100) StartDateTime,CONVERT(VARCHAR(20), S.ENDTime, 100) EndDateTime,* from TravelsOrder S  with (nolock) where refno=" & Val(oldrefno) & " and RecIssNo=" & Val(oldrecissno) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & rptdate.ToString("dd/MMM/yyyy") & "' "
        da = New SqlClient.SqlCommand(wrdStr, TranCon)
        da.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        ' If the shared TranCon connection is not closed, it is closed first so that Open does not
        ' fail on an open connection.
        If da.Connection.State Then da.Connection.Close()
        da.Connection.Open()
        da.ExecuteNonQuery()
        Dr = da.ExecuteReader
        prnrow = 9 ''item data 

        Dim l1 As Integer
        l1 = 0
        Dim OrdNo As String = ""
        While (Dr.Read())
            ' The header is printed only once, before the first order row. OrdNo is taken from
            ' that first row only.
            If l1 = 0 Then

                wrdStr = "------------------------------------------------------------"
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")

                wrdStr = "TRAVELS ORDER"
                If Trim(Dr!OrderNo & "") <> "" Then  ''romo bookings
                    wrdStr = "TRAVELS ORDER BOOKING"
                End If
                ' Centres the title in 46 columns by padding with half of the leftover width,
                ' rounded to a whole number by Format.
                wrdStr = Space(Format((46 - Len(wrdStr)) / 2, "0")) & wrdStr
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")

                If Trim(Dr!OrderNo & "") <> "" Then  ''romo bookings
                    OrdNo = Trim(Dr!OrderNo & "")
                    lspace(0) = RSet("Date  : " & Format(Dr!OrderDate, "dd/MMM/yyyy"), 20)
                    lspace(1) = LSet("OrdNo: " & Trim(Dr!OrderNo), 27)

                    PrintLine(1, Chr(27) & "G" & lspace(1) & Space(1) & lspace(0) & Chr(27) & "H")
                End If

                wrdStr = "------------------------------------------------------------"
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")


            End If

            l1 = l1 + 1
            ' Any acnonac value other than Y, including blank, prints as NON AC.
            lspace(2) = IIf(UCase(Trim(Dr!acnonac & "")) = "Y", "AC", "NON AC")
            wrdStr = "Scheme Name : " & Trim(Dr!Schemename & "")
            PrintLine(1, wrdStr & "  [" & lspace(2) & "]")
            PrintLine(1, "")

            wrdStr = Trim(Dr!StartPlace & "")
            ' Each place name is cut to 23 or 22 characters, then trimmed again, so padding never
            ' reaches the line. "Chennai" and "Madurai" print as "Chennai-Madurai".
            lspace(0) = LSet(wrdStr, 23)
            wrdStr = Trim(Dr!endPlace & "")
            lspace(1) = RSet(wrdStr, 22)
            wrdStr = Trim(lspace(0)) & "-" & Trim(lspace(1))
            PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            PrintLine(1, "")
            wrdStr = Trim(Dr!StartDateTime & "")
            lspace(0) = LSet(wrdStr, 23)
            wrdStr = Trim(Dr!EndDateTime & "")
            lspace(1) = RSet(wrdStr, 22)
            wrdStr = Trim(lspace(0)) & "-" & Trim(lspace(1))
            PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            PrintLine(1, "")

            ' Each amount line is a 35-column label plus an 11-column right-aligned value, 46
            ' columns in all. An amount of 1500 fills 7 spaces before "1500".
            wrdStr = "Start Amount"
            lspace(0) = LSet(wrdStr, 35)
            wrdStr = Val(Dr!startamt & "")
            lspace(1) = RSet(wrdStr, 11)
            wrdStr = lspace(0) & lspace(1)
            ' Lines whose value is zero or null are left out; a null value becomes "" and then 0
            ' through Val.
            If Val(lspace(1)) <> 0 Then
                PrintLine(1, Chr(27) & "G" & lspace(0) & lspace(1) & Chr(27) & "H")
            End If
            wrdStr = "Amount"
            lspace(0) = LSet(wrdStr, 35)
            wrdStr = Val(Dr!amount & "")
            lspace(1) = RSet(wrdStr, 11)
            wrdStr = lspace(0) & lspace(1)
            If Val(lspace(1)) <> 0 Then
                PrintLine(1, Chr(27) & "G" & lspace(0) & lspace(1) & Chr(27) & "H")
            End If

            wrdStr = "Driver Bata"
            lspace(0) = LSet(wrdStr, 35)
            wrdStr = Val(Dr!DriverBata & "")
            lspace(1) = RSet(wrdStr, 11)
            wrdStr = lspace(0) & lspace(1)
            If Val(lspace(1)) <> 0 Then
                PrintLine(1, Chr(27) & "G" & lspace(0) & lspace(1) & Chr(27) & "H")
            End If
            wrdStr = "Total Amount"
            lspace(0) = LSet(wrdStr, 35)
            wrdStr = Val(Dr!TotalAmt & "")
            lspace(1) = RSet(wrdStr, 11)
            ' A non-zero total is framed by dashed rules above and below.
            If Val(lspace(1)) <> 0 Then
                wrdStr = "------------------------------------------------------------"
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
                wrdStr = lspace(0) & lspace(1)
                PrintLine(1, Chr(27) & "G" & lspace(0) & lspace(1) & Chr(27) & "H")
                wrdStr = "------------------------------------------------------------"
                PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
            End If

        End While
        If Trim(OrdNo) <> "" Then
            ' The advance nets the Outstanding rows for the order: R rows add and all other rows
            ' subtract. Receipts of 2000 and an issue of 500 give 1500. SUM returns NULL when no
            ' rows match, which Val turns into 0, so nothing is printed.
            wrdStr = "select sum(case when reciss='R' then amount else -amount end) Advance from Outstanding S  with (nolock) where isnull(de,'')<>'Y' and OrderNo=@OrderNo and Projectcode=9 "
            da = New SqlClient.SqlCommand(wrdStr, TranCon)
            da.Parameters.AddWithValue("@OrderNo", Trim(OrdNo))
            If da.Connection.State Then da.Connection.Close()
            da.Connection.Open()
            da.ExecuteNonQuery()
            Dr = da.ExecuteReader
            If Dr.Read() Then
                wrdStr = "Advance"
                lspace(0) = LSet(wrdStr, 35)
                wrdStr = Val(Dr!Advance & "")
                lspace(1) = RSet(wrdStr, 11)
                wrdStr = lspace(0) & lspace(1)
                If Val(lspace(1)) <> 0 Then
                    wrdStr = lspace(0) & lspace(1)
                    PrintLine(1, Chr(27) & "G" & lspace(0) & lspace(1) & Chr(27) & "H")
                    wrdStr = "------------------------------------------------------------"
                    PrintLine(1, Chr(27) & "G" & wrdStr & Chr(27) & "H")
                End If
            End If
        End If


        PrintLine(1, "")

        ' Reruns the order filter with the operator name joined from MAINDB. Only the first row is
        ' used, for the footer.
        wrdStr = "select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName,* from TravelsOrder S  with (nolock) where refno=" & Val(oldrefno) & " and RecIssNo=" & Val(oldrecissno) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & rptdate.ToString("dd/MMM/yyyy") & "' "
        da = New SqlClient.SqlCommand(wrdStr, TranCon)
        da.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If da.Connection.State Then da.Connection.Close()
        da.Connection.Open()
        da.ExecuteNonQuery()
        Dr = da.ExecuteReader
        If Dr.Read() Then
            wrdStr = ""
            ' Each footer field stays blank when its column is DBNull, so the line still prints
            ' with its fixed 5 and 2 space gaps.
            If Dr!CashCountercode Is DBNull.Value = False Then
                wrdStr = Dr!CashCountercode
            End If
            lspace(0) = wrdStr
            wrdStr = ""
            If Dr!UPTIME Is DBNull.Value = False Then
                wrdStr = Format(Dr!UPTIME, "HH:mm")
            End If
            lspace(1) = wrdStr
            wrdStr = ""
            If Dr!OperName Is DBNull.Value = False Then
                wrdStr = Dr!OperName
            End If
            ' Prints the cash counter code, the update time as HH:mm and the operator name.
            PrintLine(1, lspace(0) & Space(5) & lspace(1) & Space(2) & wrdStr)
        End If


        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")

        PrintLine(1, "")

        wrdStr = Space(40)
        ' Only this company code gets the fixed name on the signature line. Other codes print the
        ' upper-cased code followed by TRAVELS.
        If UCase(Trim(compcode)) = "BRIROVEL12" Then
            wrdStr = "Customer Signature          NORTHWIND TOURS" & Chr(27) + "H"
        Else
            wrdStr = "Customer Signature " & UCase(Trim(compcode)) & " TRAVELS" & Chr(27) + "H"

        End If
        PrintLine(1, wrdStr)

        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' The blank lines and the final dot feed the paper past the signature before the last
        ' command.
        PrintLine(1, ".")

        PrintLine(1, Chr(27) & "i")

        FileClose(1)
        ' The batch file is written only when it does not yet exist, so an existing
        ' SupTravelsPrint.Bat is reused unchanged even if SKCurDir's path text would now differ.
        If Dir(SKCurDir & "\SupTravelsPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupTravelsPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))


            ' The type command redirected to Prn copies the raw text, escape codes included, to
            ' the printer port.
            PrintLine(1, "type """ & SKCurDir & "\SupTravels.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch minimized and does not wait for it, so RecPrint returns while
        ' printing may still be in progress.
        Shell("""" & SKCurDir & "\SupTravelsPrint.Bat""", AppWinStyle.MinimizedFocus)


        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
Errs:
        ' On any error the message is shown and SKFileClose is called with file number 1, since
        ' the error may leave the input, output or batch file open.
        MsgBox(Err.Description)
        Err.Description = ""
        SKFileClose(1)
    End Sub

End Class
