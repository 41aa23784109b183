' Prints a purchase voucher from a text file and a database, and handles a few form events. The
' print handler reads the voucher keys from Print.txt, queries the matching DPurchase rows, and
' draws header captions for the first row. It then reads one totals row from a per-node
' sksalespaint table. From that row it draws the discount, token, VAT, rounding, final amount,
' amount in words and a prompt-payment note, each on a line whose vertical slot comes from the
' counter j. The shared field StartRno decides whether the header is drawn.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header captions are drawn only while StartRno is 0 and StartRno is then set from each row's
    ''' Rno, so a caller must reset StartRno to 0 before printing for the header to appear.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        SKPageSetup(e.Graphics)
        Dim Ctrl, POut, Reman As String
        Dim FSize As Integer
        Dim i As Integer

        Dim PKsize As New Drawing.Font("Lucida Console", 9, FontStyle.Regular)
        Dim j As Integer

        ' PaperSize dimensions are in hundredths of an inch, so the 8 x 8 passed to the
        ' constructor is replaced by a 600 x 800 page before it is assigned to this page's
        ' settings.
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        Dim PSize As Printing.PaperSize
        PSize = New Printing.PaperSize("Custom Size", 8, 8)
        PSize.Height = 800
        PSize.Width = 600
        e.PageSettings.PaperSize = PSize
        Dim PRint As Integer
        Dim Co As Integer
        Dim LPo As Integer
        Dim BillNo As String = ""
        Dim PpName As String
        Dim Bank As String
        Dim ChequeNo As String
        Dim DiscPer As String
        Dim BankName As String
        Dim PLines As Integer
        Dim BankPo As String
        Dim TokenAmt As Double = 0
        Dim CusBank As String
        Dim BankCheque As String
        Dim Flag As String
        Dim BankC As String
        Dim MiFreeHold, Mifinal, BillNet As Double
        Dim RowCount As Integer
        Dim Rno As Double
        Dim SupCode As String
        Dim Rdate As Date
        Dim Rcnt As Integer
        Dim AddrS(0 To 5) As String
        Dim DrCr As String
        Dim SQle As String
        Dim CntRow As Integer
        Dim RemainSl As Double
        Dim NetAmt As Double = 0
        Mifinal = 0
        BillNet = 0
        RemainSl = 0

        ' File number 1 is used, so no other file may hold that number open while this runs.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        Dim YearStr As String = ""

        While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' The string is converted implicitly to Double, so non-numeric text here raises a
                ' conversion error.
                Rno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                BillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                DrCr = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                YearStr = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                Rdate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting and converting back to Date keeps only the day, month and year and
                ' drops any time part.
                Rdate = Rdate.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)

        Dim PRS As SqlDataReader
        Dim PRSC As SqlDataReader
        ' AcName is the customer name on the flag 'C' row for the same bill, year, reference and
        ' date. Every other returned row has a flag other than 'C', carries its own CusName, and
        ' excludes rows where de is 'Y'. Single quotes are doubled in the bill and year values,
        ' and Val forces the reference to a number.
        SQle = "Select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from DPurchase D Where flag in('C') and Billno='" & Replace(Trim(BillNo), "'", "''") & "' and YearControl='" & Replace(Trim(YearStr), "'", "''") & "' and RefNo=" & Val(Rno) & " and RDate='" & Rdate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y')) AcName, (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Cuscode) CusName,* from DPurchase D Where flag not in('C') and Billno='" & Replace(Trim(BillNo), "'", "''") & "' and YearControl='" & Replace(Trim(YearStr), "'", "''") & "' and RefNo=" & Val(Rno) & " and RDate='" & Rdate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        PRS = SKDATA(SQle, TranCon)
        PKsize.Dispose()
        PKsize = New Drawing.Font("Lucida Console", 9, FontStyle.Regular)

        i = 0
        ' Totals lines are drawn at y = j * 20 + 395.
        Rcnt = 395
        While PRS.Read
            If StartRno = 0 Then
                Ctrl = Me.CompanyName
                e.Graphics.DrawString(Ctrl, Me.TxtBCrDr.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = "No."
                e.Graphics.DrawString(Ctrl, Me.TxtFont10.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                ' Appending "" turns a null field into an empty string, so Val yields 0 and Trim
                ' yields "" instead of failing; the same pattern is used for every field read.
                Ctrl = ": " & Val(PRS!RecIssNo & "")
                e.Graphics.DrawString(Ctrl, Me.TxtBCrDr.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                e.Graphics.DrawLine(Pens.Gray, 25, 0, 825, 0)

                Ctrl = "Account :"
                e.Graphics.DrawString(Ctrl, Me.TxtFont10B.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = Trim(PRS!CusName & "")
                e.Graphics.DrawString(Ctrl, Me.TxtFont10.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = "Through :"
                e.Graphics.DrawString(Ctrl, Me.TxtFont10B.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = Trim(PRS!AcName & "")
                e.Graphics.DrawString(Ctrl, Me.TxtFont10.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = "OnAccount of :"
                e.Graphics.DrawString(Ctrl, Me.TxtFont10B.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = Trim(PRS!Remarks & "")
                e.Graphics.DrawString(Ctrl, Me.TxtFont10B.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = "Bank Transaction Details :"
                e.Graphics.DrawString(Ctrl, Me.TxtFont10B.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                ' The cheque date is appended only when the field is not blank.
                Ctrl = "Cheque   " & Trim(PRS!ChqNo & "") & IIf(Trim(PRS!ChqDate & "") = "", "", "     " & Format(PRS!ChqDate, "dd/MMM/yyyy"))
                e.Graphics.DrawString(Ctrl, Me.TxtFont10.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

                Ctrl = "Amount (in words) :"
                e.Graphics.DrawString(Ctrl, Me.TxtFont10B.Font, System.Drawing.Brushes.Black, 600, 70, System.Drawing.StringFormat.GenericTypographic)

            End If
            If i >= 15 Then e.HasMorePages = True
            i = i + 1
            ' After the first row StartRno holds a nonzero Rno, so later rows skip the header; a
            ' row whose Rno is 0 keeps it at 0.
            StartRno = Val(PRS!Rno & "")
        End While

        Dim TotalR As Integer
        Dim TmpFlag As Boolean
        Dim BillSundR As String
        Dim AddressR As String
        Dim GemR As String
        Dim SubRes As String
        Dim CasteR As String
        Dim TotalW As Double
        Dim KPCS As String
        Dim KPCG As String
        Dim ItemC As String
        Dim CDisc As Double
        Dim Tax As Double
        Dim SubColorC As String
        Dim RowC As Integer
        Dim BillFomatsS As String
        Dim imgStream As MemoryStream
        Dim RetImgStream As Boolean
        Dim classR As String
        Dim SubratioR As String
        Dim BktCode As String
        Dim Cutpos As Integer
        Dim ChkWeight As Integer
        Dim ChkCaret As Integer
        Dim ChkColor As Integer
        Dim ChkRows As Integer
        Dim ChkGodo As Integer
        Dim KVATR As String
        Dim KVATPR As String
        Dim RpPper As Double
        Dim KamountR As Double
        MiFreeHold = 0

        ' j becomes 19, so the first totals slot is at y = 19 * 20 + 395 = 775.
        j = 18
        j = j + 1

        ' Only the first row of the node-specific table is used. Each optional line below advances
        ' j whether it is drawn or not, so every item keeps a fixed vertical slot.
        PRS = SKDATA("Select * from sksalespaint" & Trim(Node_Id) & " ", TranCon)
        If PRS.Read Then
            If Not Val(PRS!Disc & "") = 0 Then
                ' The label is right-aligned in 54 columns and the value in 40. A positive
                ' discount prints with a minus sign, so Disc = 12.5 gives "(-)12.50" and -12.5
                ' gives "(+)12.50".
                Ctrl = RSet("Trade Discount", 54) & RSet("(" & IIf(Val(PRS!Disc & "") > 0, "-", "+") & ")" & Format(Math.Abs(Val(PRS!Disc & "")), "0.00"), 40)
                e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
                j = j + 1
            Else
                j = j + 1
            End If

            ' The percentage appears in the label only when both the percent and the amount are
            ' nonzero; with only an amount, the plain label is used, and with no amount nothing is
            ' drawn.
            If Not Val(PRS!CDiscPer & "") = 0 And Not Val(PRS!CDiscAmt & "") = 0 Then
                Ctrl = RSet("Cash Discount " & Val(PRS!CDiscPer & "") & "%", 54) & RSet("(" & IIf(Val(PRS!CDiscAmt & "") > 0, "-", "+") & ")" & Format(Math.Abs(Val(PRS!CDiscAmt & "")), "0.00"), 40)
                e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
                j = j + 1
            ElseIf Not Val(PRS!CDiscAmt & "") = 0 Then
                Ctrl = RSet("Cash Discount", 54) & RSet("(" & IIf(Val(PRS!CDiscAmt & "") > 0, "-", "+") & ")" & Format(Math.Abs(Val(PRS!CDiscAmt & "")), "0.00"), 40)
                e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
                j = j + 1
            Else
                j = j + 1
            End If

            If Not Val(PRS!tokenamt & "") = 0 Then
                Ctrl = RSet("Token Amount", 54) & RSet("(" & IIf(Val(PRS!tokenamt & "") > 0, "-", "+") & ")" & Format(Math.Abs(Val(PRS!tokenamt & "")), "0.00"), 40)
                e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
                j = j + 1
            Else
                j = j + 1
            End If
            If Not Val(PRS!Tax & "") = 0 Then
                Ctrl = RSet("VAT " & Trim(PRS!taxper & "") & "%", 54) & RSet(Format(Val(PRS!Tax & ""), "0.00"), 40)
                e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
                j = j + 1
            Else
                j = j + 1
            End If
            If Not Val(PRS!RndOff & "") = 0 Then
                ' The sign logic is the reverse of the discount lines: a negative RndOff of -0.40
                ' shows "(-)0.40" and a positive value shows "(+)".
                Ctrl = RSet("Rounded Off", 54) & RSet("(" & IIf(Val(PRS!RndOff & "") < 0, "-", "+") & ")" & Format(IIf(Val(PRS!RndOff & "") < 0, Val(PRS!RndOff & "") * -1, Val(PRS!RndOff & "")), "0.00"), 40)
                e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
                j = j + 1
            Else
                j = j + 1
            End If
            ' Right-aligning in 94 columns lines the final amount up with the end of the 54 + 40
            ' column lines above it.
            Ctrl = RSet(Format(Val(PRS!Final & ""), "0.00"), 94)
            e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)


            ' Advancing by four leaves three empty slots before the amount in words.
            j = j + 4
            ' The first seven characters of Amtword1 are skipped and the remainder is indented by
            ' six spaces.
            Ctrl = LSet("      " & Mid(Trim(PRS!Amtword1 & ""), 8), 94)

            e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)

            PKsize.Dispose()
            ' The smaller font applies to the prompt-payment note lines that follow.
            PKsize = New Drawing.Font("Lucida Console", 7, FontStyle.Regular)
            ' MiFreeHold stays 0 when the table has no row, which selects the generic note below.
            MiFreeHold = Val(PRS!Final & "") - Val(PRS!tax & "")
        End If
        j = j + 4


        ' The rebate is 3% of Final minus Tax, rounded to a whole number by the "0" format. For
        ' example, Final 10500 and Tax 500 give 10000 * 3 / 100 = 300, printed as "[Rs. 300]".
        If MiFreeHold > 0 Then
            Ctrl = LSet("RPPD @ 3% [Rs. " & Format(Val(Val(MiFreeHold) * 3) / 100, "0") & "] can be availed if payment made realisation", 94)
        Else
            Ctrl = LSet("RPPD @ 3% can be availed if payment made realisation", 94)
        End If
        e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
        j = j + 1

        Ctrl = LSet("within 45 days of this invoice", 94)
        e.Graphics.DrawString(Ctrl, PKsize, System.Drawing.Brushes.Black, 50, (j * 20) + Rcnt, System.Drawing.StringFormat.GenericTypographic)
        e.HasMorePages = False
        PKsize.Dispose()
    End Sub

    ''' <summary>
    ''' Delete removes only the first selected item and then calls Calc to recompute; Escape moves
    ''' focus to CboDrCr.
    ''' </summary>
    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim itm As Integer
        With LstAdd
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                Call Calc()
            ElseIf e.KeyCode = Keys.Escape Then
                CboDrCr.Focus()
            End If
        End With
    End Sub

    Private Sub cmdFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFirst.Click

    End Sub

    Private Sub cmdLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLast.Click

    End Sub

    ''' <summary>
    ''' Passes CmdView as the sender so the view handler runs as if its own button had been clicked.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        CmdView_Click(CmdView, e)
    End Sub

    Public Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click

    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click

    End Sub
End Class
