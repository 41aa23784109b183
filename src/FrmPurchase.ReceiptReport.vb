' Prints a cash receipt for a material purchase. It reads the receipt's keys from a Print.txt file
' and copies the matching DPurchase rows into a work table named SKPrint plus Node_Id. It then
' adds the total in words, pads the table with filler rows and marks each row CR or DR. Finally it
' copies the rows into the shared SKPrint table and drives the RepBranchIssueReport form to render
' it, stopping with a retry message at the first failed step.
Imports System.Data.SqlClient
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        Dim RecDate As Date, RefNo As Double, BillNo As String = "", RecType As String, YearCon As String
        Dim SqlQry As String, I As SqlDataReader, Amt As Double = 0, RecIssNo, Remarks, AcName As String, LtrAmt As Double
        Dim CurRow As Integer, AmtWrd As String
        Dim k As Integer, cr_Amt As Double = 0, DAmt As Double = 0, dr_Amt As Double = 0
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        CurRow = 0
        YearCon = ""
        Do While Not EOF(1)
            CurRow = CurRow + 1
            ap = LineInput(1)
            If CurRow = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf CurRow = 2 Then
                BillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf CurRow = 3 Then
                RecType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf CurRow = 4 Then
                YearCon = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf CurRow = 5 Then
                ' The date goes through a dd/MMM/yyyy string and back, which drops any time part
                ' before it is matched against RDate.
                Dim DDS As Date = Mid(ap, InStr(1, ap, ":") + 1)
                RecDate = CDate(DDS.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Receipts (RecIss = 'R') keep a positive Amount and other rows are negated, so summing
        ' gives the net. AcName comes from the flag 'C' row of the same bill, while the listed
        ' lines exclude that row. Total, BTypes and AmtWords are created as typed placeholders so
        ' the later UPDATEs have columns of fixed size to fill.
        SqlQry = "Select cast(0 as decimal(15,2)) Total, cast('' as varchar(4)) BTypes,0 Rno,RDate,BillNo,RecIssNo,YearControl," &
                 "RefNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from DPurchase D Where isnull(flag,'')" &
                 " in('C')  and d.EntryPoint='METERIAL PURCHASE' and Billno='" & Replace(Trim(BillNo), "'", "''") & "' and YearControl='" & Replace(Trim(YearCon), "'", "''") & "' and RefNo=" & Val(RefNo) & " and RDate='" & RecDate.ToString("dd/MMM/yyyy") & "' and " &
                 "isnull(de,'')<>'Y')) AcName, (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Cuscode) " &
                 "CusName,(case when RecIss='R' then Amount else -Amount end) Amount,Remarks,ChqNo,ChqDate,cast('' as varchar(200)) AmtWords,InvoiceNo,InvDate into SKPRint" & Trim(Node_Id) & " from DPurchase D Where isnull(flag,'') not in('C') and Billno='" & Replace(Trim(BillNo), "'", "''") & "' and YearControl='" & Replace(Trim(YearCon), "'", "''") & "' and RefNo=" & Val(RefNo) & " and RDate='" & RecDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  and d.EntryPoint='METERIAL PURCHASE' "
        SKCLEAR("SKPrint" & Trim(Node_Id), TranCon)
        If SKCREATE(SqlQry, TranCon) = True Then
            LtrAmt = 0
            AmtWrd = ""
            ' The net sum is made positive for the words and the Total. For example, rows of 500
            ' and -200 give 300, and a net of -300 also gives 300.
            I = SKDATA("select sum(Amount) Amount from SKPrint" & Node_Id, TranCon)
            If I.Read Then
                LtrAmt = Val(I("amount") & "")
            End If
            If Val(LtrAmt) < 0 Then
                LtrAmt = Val(LtrAmt) * -1
            End If
            I.Close()
            ' Rounding to two decimals first keeps the words in step with the amount printed.
            AmtWrd = CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Val(Format(Val(LtrAmt), "0.00")))
            If SKCREATE("UpDate SKPrint" & Trim(Node_Id) & " Set AmtWords='" & Trim(AmtWrd) & "'", TranCon) = True Then
                k = 0
                I = SKDATA("select count(*) cnt from SKPrint" & Node_Id, TranCon)
                If I.Read Then
                    k = Val(I("Cnt") & "")
                End If
                I.Close()
                RecIssNo = ""
                Remarks = ""
                AcName = ""
                ' Only the first row is read. Its RecIssNo, Remarks and AcName are copied into any
                ' filler rows inserted below.
                I = SKDATA("select * from SKPrint" & Node_Id, TranCon)
                If I.Read Then
                    RecIssNo = Val(I("RecIssNo") & "")
                    Remarks = Trim(I("Remarks") & "")
                    AcName = Trim(I("AcName") & "")
                End If
                I.Close()
                ' One real line gets two filler rows with Rno 9999 and two lines get one, so such
                ' receipts end with three rows. Three or more lines are left as they are. Filler
                ' rows have a Null Amount.
                If Val(k) = 1 Then
                    SqlQry = "insert into SKPrint" & Trim(Node_Id) & " (Rno,RDate,BillNo,RecIssNo,YearControl,RefNo,AcName,C.CusName,Amount,Remarks,ChqNo,ChqDate,AmtWords,InvoiceNo,InvDate)values(9999,'" & RecDate.ToString("dd/MMM/yyyy") & "','" & Replace(Trim(BillNo), "'", "''") & "'," & Trim(RecIssNo) & ",'" & Replace(Trim(YearCon), "'", "''") & "'," & Trim(RefNo) & ",'" & Replace(AcName, "'", "''") & "',Null,Null,'" & Replace(Remarks, "'", "''") & "',Null,Null,'" & AmtWrd & "',Null,Null)"
                    If SKCREATE(SqlQry, TranCon) = True Then
                        SqlQry = "insert into SKPrint" & Trim(Node_Id) & " (Rno,RDate,BillNo,RecIssNo,YearControl,RefNo,AcName,C.CusName,Amount,Remarks,ChqNo,ChqDate,AmtWords,InvoiceNo,InvDate)values(9999,'" & RecDate.ToString("dd/MMM/yyyy") & "','" & Replace(Trim(BillNo), "'", "''") & "'," & Trim(RecIssNo) & ",'" & Replace(Trim(YearCon), "'", "''") & "'," & Trim(RefNo) & ",'" & Replace(AcName, "'", "''") & "',Null,Null,'" & Replace(Remarks, "'", "''") & "',Null,Null,'" & AmtWrd & "',Null,Null)"
                        If SKCREATE(SqlQry, TranCon) = True Then
                        Else
                            MsgBox("Create Error Kindly ReTry")
                            Exit Sub
                        End If
                    Else
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                ElseIf Val(k) = 2 Then
                    SqlQry = "insert into SKPrint" & Trim(Node_Id) & " (Rno,RDate,BillNo,RecIssNo,YearControl,RefNo,AcName,C.CusName,Amount,Remarks,ChqNo,ChqDate,AmtWords,InvoiceNo,InvDate)values(9999,'" & RecDate.ToString("dd/MMM/yyyy") & "','" & Replace(Trim(BillNo), "'", "''") & "'," & Trim(RecIssNo) & ",'" & Replace(Trim(YearCon), "'", "''") & "'," & Trim(RefNo) & ",'" & Replace(AcName, "'", "''") & "',Null,Null,'" & Replace(Remarks, "'", "''") & "',Null,Null,'" & AmtWrd & "',Null,Null)"
                    If SKCREATE(SqlQry, TranCon) = True Then

                    Else
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                End If
                ' Every row, filler included, gets the same positive Total computed above.
                If SKCREATE("UpDate SKPrint" & Trim(Node_Id) & " Set Total=" & LtrAmt, TranCon) = True Then
                    ' The sign decides the column: positive amounts become CR and negative ones
                    ' become DR, flipped positive. For example, -200 turns into DR 200.
                    ' Null-amount filler rows count as 0 and match neither update, so their BTypes
                    ' stays empty.
                    If SKCREATE("UpDate SKPrint" & Trim(Node_Id) & " Set BTypes='CR'  where isnull(Amount,0)>0 ", TranCon) = True Then
                        If SKCREATE("UpDate SKPrint" & Trim(Node_Id) & " Set BTypes='DR',Amount=isnull(Amount,0)*-1  where isnull(Amount,0)<0 ", TranCon) = True Then

                        Else
                            MsgBox("Create Error Kindly ReTry")
                            Exit Sub
                        End If
                    Else
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                    ' The per-node table is the working copy, and the report reads the shared
                    ' SKPrint, so the old shared table is cleared first and refilled, with the
                    ' query ordering rows by Rno (0 for real lines, 9999 for filler).
                    SKCLEAR("SKPrint", TranCon)
                    If SKCREATE("select * into SKPrint from SKPrint" & Trim(Node_Id) & " Order by Rno", TranCon) = True Then

                    Else
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                    ' Closing and then showing the form resets any earlier report before the
                    ' labels are set.
                    RepBranchIssueReport.Close()
                    RepBranchIssueReport.Show()
                    BranchIssueFilter = "CASHRECEIPT"
                    RepBranchIssueReport.LblHead.Text = Trim(UCase(COM))
                    RepBranchIssueReport.LblReportName.Text = "CASH RECEIPT"
                    ' Each address part that is present is followed by ", ", and empty parts are
                    ' skipped.
                    SqlQry = IIf(Trim(add1) = "", "", "" & add1 & ", ") & IIf(Trim(add2) = "", "", "" & add2 & ", ")
                    RepBranchIssueReport.LblSite.Text = SqlQry
                    SqlQry = IIf(Trim(area) = "", "", "" & area & ", ") & city
                    RepBranchIssueReport.LblMeterial.Text = SqlQry
                    SqlQry = phone
                    RepBranchIssueReport.LblVehicle.Text = SqlQry
                    SqlQry = LCase(email)
                    RepBranchIssueReport.LblDate.Text = SqlQry
                    RepBranchIssueReport.Text = "CASH RECEIPT"
                    RepBranchIssueReport.LblTrans.Text = "CASH RECEIPT"
                    ' BranchIssueFilter and the labels have to be set before this direct call to
                    ' the report button's handler, which produces the report.
                    RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
                Else
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
            Else
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If
        Else
            ' Each failure path shows the same message and exits at once, leaving the work tables
            ' in whatever state the last successful step left them.
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
    End Sub

End Class
