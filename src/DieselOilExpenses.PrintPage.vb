' Prints a one-page fuel indent or expense slip for a single receipt. The print handler first
' reads the receipt's reference number, receipt number, year control and date from a small text
' file. It then queries the matching VehicleExpenses rows and draws a company header, the driver
' and vehicle details, and one line per product with its quantity. Remarks, signature captions and
' the date follow. For a fixed list of company codes it also draws a logo, titles the slip from
' the product types found, and prints the previous and current readings with an average.
Imports System.Data.SqlClient

Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every position is a 25-unit row, y = PageTop + irow * 25, with PageTop kept at 0. The
    ''' handler sets HasMorePages to False on both the normal and the error path, so the output is
    ''' always exactly one page.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        SKPageSetup(e.Graphics)


        Dim RecIssdate As Date
        Dim Rnono As Double

        Dim Refno As Double
        Dim Cnt, xcnt, xstCnt As Integer
        Dim RecIssDate1 As String
        Dim Remarks As String
        Dim COMHEAD As String
        Dim PreviousFixing As String
        ' Only slot 0 (the label) and slot 1 (the value) are drawn on each line.
        Dim DispString(5) As String
        Dim DispStringNext(5) As String
        Dim PreFixDate As String
        Dim RDATEPRT As String
        Dim irow, ICol As Integer
        Dim Oil, petrol, Diesel, Gas As Boolean
        Dim TripAvg As Double
        Dim CashCusName As String
        Dim PageTop As Integer
        Dim RTFrom, RTTo, RTPre As Double
        ' Any runtime error jumps straight to ultRpa. The page then prints whatever was drawn up
        ' to that point, and the error message is shown.
        On Error GoTo ultRpa
        RTFrom = 0
        RTTo = 0
        RTPre = 0
        Dim ICount As Integer
        Dim TReadDate As Date
        Dim TripCash As String
        Dim RTotal As Double = 0
        Dim rnofld As Integer
        ' The file is read as "label:value" lines in a fixed order: reference number, receipt
        ' number, the value kept in TripCash, year control and read date. Any lines after the
        ' fifth are read but ignored.
        FileOpen(1, conset.SKCurDir + "\DOPPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        ICount = 0
        Dim yearcontrolno As String = ""
        Do While Not EOF(1)
            ICount = ICount + 1
            conset.Ln = LineInput(1)
            If ICount = 1 Then
                ' Everything after the first colon is taken, e.g. "Ref:125" gives 125. With no
                ' colon, InStr returns 0 and the whole line is used. A non-numeric value raises a
                ' conversion error that lands at ultRpa.
                Refno = Mid(conset.Ln, InStr(1, conset.Ln, ":") + 1)
            ElseIf ICount = 2 Then
                Rnono = Mid(conset.Ln, InStr(1, conset.Ln, ":") + 1)
            ElseIf ICount = 3 Then
                TripCash = Mid(conset.Ln, InStr(1, conset.Ln, ":") + 1)
            ElseIf ICount = 4 Then
                yearcontrolno = Mid(conset.Ln, InStr(1, conset.Ln, ":") + 1)
            ElseIf ICount = 5 Then
                TReadDate = CDate(Mid(conset.Ln, InStr(1, conset.Ln, ":") + 1))
                ' Formatting and re-parsing the date drops its time part, so RecIssdate matches
                ' the date-only literal used in the query.
                RecIssdate = CDate(TReadDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Three correlated subqueries fetch each row's previous reading. That is the row with the
        ' highest CurrFix below its own for the same DOP, SubCode and material code (null counts
        ' as 0), skipping rows flagged de='Y'. PFix, PFixDate and PQty are that row's CurrFix,
        ' BillDate and LTR. Rows come largest quantity first, and single quotes in the year
        ' control are doubled to keep the literal intact.
        PrnStrStr = "Select (select top 1 CurrFix from vehicleexpenses where DOP=O.DOP and isnull(de,'')<>'Y' and SubCode=O.Subcode and isnull(MeterialCode,0)=isnull(O.MeterialCode,0) and CurrFix<O.CurrFix order by currfix Desc) PFix," & _
        "(select top 1 BillDate from vehicleexpenses where DOP=O.DOP and isnull(de,'')<>'Y' and SubCode=O.Subcode and isnull(MeterialCode,0)=isnull(O.MeterialCode,0) and CurrFix<O.CurrFix order by currfix Desc) PFixDate," & _
        "(select top 1 LTR from vehicleexpenses where DOP=O.DOP and isnull(de,'')<>'Y' and SubCode=O.Subcode and isnull(MeterialCode,0)=isnull(O.MeterialCode,0) and CurrFix<O.CurrFix order by currfix Desc) PQty," & _
        "DOP,(select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where cuscode=O.DriverCode) DriverName," & _
        "Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,BillDate,LTR Qty,Rate,Amount,CurrFix KM,FullTank,RecIss,(Select Top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,(Select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where Subcode=o.subcode) VehicleNo,(select top 1 ProName from " & conset.MAINDB & ".Dbo.Product where Procode=(Select Top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where Subcode=o.subcode)) VehicleName,De,maintaincode from VehicleExpenses O where isnull(de,'')<>'Y' and refno=" & (Val(Refno)) & " and RecIssNo=" & (Val(Rnono)) & " and yearcontrol='" & Replace(Trim(yearcontrolno), "'", "''") & "' and rdate='" & RecIssdate.ToString("dd/MMM/yyyy") & "' order by qty desc"
        Dim rs As SqlDataReader
        rs = conset.SKDATA(PrnStrStr, conset.TranCon)
        COMHEAD = ""
        PreviousFixing = ""
        RecIssDate1 = ""
        PreFixDate = ""
        CashCusName = ""
        petrol = False
        Oil = False
        Diesel = False
        Gas = False

        ' The same company list is tested again further down, so a new code has to be added at
        ' every one of these tests.
        If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Then
            ' The logo is loaded from the working folder on every print and drawn as a 100 by 100
            ' box at 10,25.
            PhotoPictureLogo.Load(conset.SKCurDir + "\Indentlogo.jpg")
            PhotoPictureLogo.Refresh()
            Dim Xp As Integer = 10
            Dim Yp As Integer = 25
            Dim ImageWidth As Integer = 100
            Dim ImageHeight As Integer = 100
            e.Graphics.DrawImage(PhotoPictureLogo.Image, Xp, Yp, ImageWidth, ImageHeight)
            ' This first pass only records which product types occur. The title order is fixed as
            ' petrol, diesel, gas, oil whatever the row order, e.g. rows Oil and Petrol give
            ' "PETROL/OIL INDENT".
            While rs.Read
                If UCase(Trim(rs("DOP") & "")) = "PETROL" Then petrol = True
                If UCase(Trim(rs("DOP") & "")) = "OIL" Then Oil = True
                If UCase(Trim(rs("DOP") & "")) = "DIESEL" Then Diesel = True
                If UCase(Trim(rs("DOP") & "")) = "GAS" Then Gas = True
            End While
            ' When none of the four types is found, the title ends up as "DOP EXPENSES INDENT",
            ' because " INDENT" is appended afterwards.
            If petrol = False And Diesel = False And Oil = False And Gas = False Then
                COMHEAD = "DOP EXPENSES"
            Else
                If petrol = True Then
                    COMHEAD = "PETROL"
                End If
                If Diesel = True Then
                    If Trim(COMHEAD) <> "" Then COMHEAD = COMHEAD & "/"
                    COMHEAD = COMHEAD & "DIESEL"
                End If
                If Gas = True Then
                    If Trim(COMHEAD) <> "" Then COMHEAD = COMHEAD & "/"
                    COMHEAD = COMHEAD & "GAS"
                End If
                If Oil = True Then
                    If Trim(COMHEAD) <> "" Then COMHEAD = COMHEAD & "/"
                    COMHEAD = COMHEAD & "OIL"
                End If
            End If
            COMHEAD = COMHEAD & " INDENT"
            ' The reader is forward-only and already exhausted, so it is closed and the query is
            ' run again for the drawing loop.
            rs.Close()
            rs = conset.SKDATA(PrnStrStr, conset.TranCon)
        Else
            COMHEAD = "DOP EXPENSES"
        End If

        ' R counts the rows drawn and is reset here, so the header block is drawn for the first
        ' row only.
        R = 0
        Remarks = ""
        RDATEPRT = ""
        ' Labels are drawn at x 5 and their values 125 units to the right.
        xstCnt = 5
        rnofld = 0
        ICol = 0
        Cnt = 0
        PageTop = 0
        xcnt = 0
        While rs.Read

            ' Each of these four values is filled from the first row that gives a non-blank value.
            ' Because rows arrive largest quantity first, that row normally supplies them.
            ' PreFixDate holds the current row's KM and CashCusName holds the previous quantity
            ' PQty.
            If Trim(PreviousFixing) = "" Then PreviousFixing = Trim(rs("PFix") & "")
            If Trim(PreFixDate) = "" Then PreFixDate = Trim(rs("KM") & "")
            If Trim(CashCusName) = "" Then CashCusName = Trim(rs("PQty") & "")
            ' RecIssDate1 is taken from PFixDate, the date of the previous reading.
            If Trim(RecIssDate1) = "" And Not IsDBNull(rs("PFixDate")) Then RecIssDate1 = Format(rs("PFixDate"), "dd/MMM/yyyy")
            ' This is overwritten on every row, but all rows pass the same RDate filter, so the
            ' result is the receipt date.
            RDATEPRT = Format(rs("RDate"), "dd/MMM/yyyy")
            If R = 0 Then
                irow = 1
                DispString(0) = Trim(conset.COM)
                ' The text is centred by left-padding it with spaces for a 30-character line, e.g.
                ' a 20-character name gets (30 - 20) / 2 = 5 spaces. A name longer than 30
                ' characters gives a negative count, which Space rejects, and control passes to
                ' ultRpa.
                DispString(0) = Space(((30 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                e.Graphics.DrawString(DispString(0), TxtFont1.Font, System.Drawing.Brushes.Black, 25, PageTop + (irow * 25))
                irow = irow + 1
                DispString(0) = Trim(conset.add1)
                If DispString(0) <> "" Then
                    ' The address lines use the same centring over 44 characters. A blank line is
                    ' skipped, so the lines below it move up.
                    DispString(0) = Space(((44 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, 25, PageTop + (irow * 25))
                    irow = irow + 1
                End If
                DispString(0) = Trim(conset.add2)
                If DispString(0) <> "" Then
                    DispString(0) = Space(((44 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, 25, PageTop + (irow * 25))
                    irow = irow + 1
                End If
                DispString(0) = Trim(conset.area)
                If DispString(0) <> "" Then
                    DispString(0) = Space(((44 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, 25, PageTop + (irow * 25))
                    irow = irow + 1
                End If
                DispString(0) = Trim(conset.city)
                If DispString(0) <> "" Then
                    DispString(0) = Space(((44 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, 25, PageTop + (irow * 25))
                    irow = irow + 1
                End If
                DispString(0) = IIf(Trim(conset.phone) = "", "", "Phone : " + Trim(conset.phone))
                If DispString(0) <> "" Then
                    DispString(0) = Space(((44 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, 25, PageTop + (irow * 25))
                    irow = irow + 1
                End If

                ' One blank row comes before the title. The two rules are drawn just above the
                ' title line and at the top of the next row, framing it.
                irow = irow + 1
                Dim Pen1 As Pen = New Pen(Color.Black, 1)
                e.Graphics.DrawLine(Pen1, 10, PageTop - 10 + (irow * 25), 425, PageTop - 10 + (irow * 25))
                e.Graphics.DrawLine(Pen1, 10, PageTop + ((irow + 1) * 25), 425, PageTop + ((irow + 1) * 25))
                Pen1.Dispose()
                DispString(0) = COMHEAD
                DispString(0) = Space(((36 - Len(Trim(DispString(0)))) / 2)) + Trim(DispString(0))
                e.Graphics.DrawString(DispString(0), TxtRent.Font, System.Drawing.Brushes.Black, 10, PageTop + (irow * 25))

                irow = irow + 2
                DispString(0) = "REC_NO   : "
                ' Val turns the receipt number into a plain number, so any leading zeros are
                ' dropped.
                DispString(1) = Val(rs("RecIssno") & "")
                DispString(2) = "DATE : "
                DispString(3) = Format(rs("RDate"), "dd/MMM/yyyy")
                e.Graphics.DrawString(DispString(0), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                irow = irow + 1
                DispString(0) = "NAME       : "
                DispString(1) = Trim(rs("DriverName") & "")
                e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                irow = irow + 1
                DispString(0) = "VEHICLE NO : "
                DispString(1) = Trim(rs("VehicleNo") & "")
                e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                irow = irow + 1
                DispString(0) = "VEHIC NAME : "
                DispString(1) = Trim(rs("VehicleName") & "")
                e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                irow = irow + 1
                ' Only the first row's remarks are kept for the footer.
                Remarks = Trim(rs("Remarks") & "")

            End If
            If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Then
                ' When both petrol and oil are present, the petrol quantity goes on the left and
                ' the oil quantity goes at x 205 on the same line. Neither advances irow; the row
                ' is added after the loop.
                If petrol = True And Oil = True And UCase(Trim(rs("DOP") & "")) = "PETROL" Then
                    ' LSet pads or cuts the type name to 11 characters, e.g. "DIESEL" gains five
                    ' spaces, so the colons line up.
                    DispString(0) = LSet(Trim(rs("DOP") & ""), 11) + ": "
                    DispString(1) = Val(rs("Qty") & "") & " Ltr"
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                    e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))

                ElseIf petrol = True And Oil = True And UCase(Trim(rs("DOP") & "")) = "OIL" Then
                    DispString(0) = LSet(Trim(rs("DOP") & ""), 11) + ": "
                    DispString(1) = Val(rs("Qty") & "") & " Ltr"
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt + 200, PageTop + (irow * 25))
                    e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 240, PageTop + (irow * 25))
                ElseIf UCase(Trim(rs("DOP") & "")) = "PETROL" Or UCase(Trim(rs("DOP") & "")) = "OIL" Or UCase(Trim(rs("DOP") & "")) = "DIESEL" Then
                    DispString(0) = LSet(Trim(rs("DOP") & ""), 11) + ": "
                    DispString(1) = Val(rs("Qty") & "") & " Ltr"

                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                    e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                    irow = irow + 1

                Else
                    DispString(0) = LSet(Trim(rs("DOP") & ""), 11) + ": "
                    DispString(1) = Val(rs("Qty") & "")
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                    e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                    irow = irow + 1
                End If
            Else
                ' Other companies use the same one-line-per-row layout, without the shared petrol
                ' and oil line.
                If UCase(Trim(rs("DOP") & "")) = "PETROL" Or UCase(Trim(rs("DOP") & "")) = "OIL" Or UCase(Trim(rs("DOP") & "")) = "DIESEL" Then
                    DispString(0) = LSet(Trim(rs("DOP") & ""), 11) + ": "
                    DispString(1) = Val(rs("Qty") & "") & " Ltr"

                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                    e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                    irow = irow + 1
                Else
                    DispString(0) = LSet(Trim(rs("DOP") & ""), 11) + ": "
                    DispString(1) = Val(rs("Qty") & "")
                    e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                    e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                    irow = irow + 1
                End If
            End If

            R = R + 1
        End While

        ' This moves past the shared petrol and oil line, which was drawn without advancing irow.
        If petrol = True And Oil = True And (UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY") Then
            irow = irow + 1
        End If

        If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Then
            ' The reserve lines are printed only when at least one of the four known types was
            ' found.
            If petrol = True Or Oil = True Or Gas = True Or Diesel = True Then
                DispString(0) = "RESERVE PRE: "
                ' A zero or missing previous reading leaves the value blank. Otherwise the reading
                ' is shown together with its date.
                DispString(1) = IIf(Val(Trim(PreviousFixing & "")) = 0, "", Val(Trim(PreviousFixing)) & " Date : " & Trim(RecIssDate1))
                e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                irow = irow + 1
                DispString(0) = "RESERVE NOW: "
                TripAvg = 0
                ' Average = (current reading - previous reading) / previous quantity, computed
                ' only when all three are nonzero, e.g. (12500 - 12200) / 20 = 15.00. The
                ' formatted text is stored back into a Double, so it prints as 15.
                If Val(PreviousFixing) <> 0 And Val(PreFixDate) <> 0 And Val(CashCusName) <> 0 Then
                    TripAvg = Format(Val(Val(Val(PreFixDate) - Val(PreviousFixing)) / Val(CashCusName)), "0.00")
                End If
                DispString(1) = Val(Trim(PreFixDate & "")) & IIf(Val(TripAvg) = 0, "", " Avg  : " & TripAvg)
                e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
                e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))
                irow = irow + 1
            End If
        End If
        ' The footer is printed for every company. If the query returned no rows, irow is still 0,
        ' so these lines start at the top of the page with empty values.
        DispString(0) = "REMARKS    : "
        DispString(1) = Trim(Remarks)

        e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
        e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))

        ' Two empty rows leave room above the Approve and Sign captions.
        irow = irow + 3
        DispString(0) = "Approve"
        e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
        DispString(0) = "Sign "
        e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt + 200, PageTop + (irow * 25))


        irow = irow + 1

        DispString(0) = "DATE       : "
        DispString(1) = RDATEPRT
        e.Graphics.DrawString(DispString(0), TxtFont2.Font, System.Drawing.Brushes.Black, xstCnt, PageTop + (irow * 25))
        e.Graphics.DrawString(DispString(1), TxtRent.Font, System.Drawing.Brushes.Black, xstCnt + 125, PageTop + (irow * 25))

        irow = irow + 1
ultRpa:
        ' Err.Number is nonzero only after a jump here, so a normal run shows no message.
        If Err.Number <> 0 Then MsgBox(Err.Description)
        ' File 1 is closed again here to cover an error raised while it was still open during the
        ' read loop.
        FileClose(1)
        If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
        e.HasMorePages = False
    End Sub
End Class
