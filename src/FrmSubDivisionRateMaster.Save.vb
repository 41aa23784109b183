' Saves sub-division rates for the products checked in CboProduct when Enter is pressed in the
' last rate box, and tints text boxes while they hold focus. The key handler validates every rate,
' asks for confirmation, then runs all writes in one transaction on TranCon. For each chosen
' product it first deactivates that product's current SubRateMaster rows and then inserts one new
' active row. Any error jumps to a shared label that either rolls back and restarts from scratch
' or rolls back and quits. BackColorSk is the common colour helper behind the Enter and Leave
' handlers.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmSubDivisionRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disabled once the user confirms the save, so the save cannot be started again while it is
    ''' running.
    ''' </summary>
    Public WithEvents CmdSave As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs the whole save when Enter is pressed in TxtWholeSaleRate5; no other key does anything
    ''' here.
    ''' </summary>
    Private Sub TxtWholeSaleRate5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWholeSaleRate5.KeyDown
        If e.KeyCode = 13 Then
            If Trim(CboType.Text) = "" Then MsgBox("Invalid Type") : CboType.Focus() : Exit Sub
            ' Val gives 0 for blank or non-numeric text, so "", "abc" and "0" are all rejected and
            ' focus moves back to the bad box.
            If Val(TxtSalRate.Text) = 0 Then MsgBox("Invalid SalRate") : TxtSalRate.Focus() : Exit Sub
            If Val(TxtWholeSaleRate1.Text) = 0 Then MsgBox("Invalid Cash Rate") : TxtWholeSaleRate1.Focus() : Exit Sub
            If Val(TxtWholeSaleRate2.Text) = 0 Then MsgBox("Invalid Credit Rate") : TxtWholeSaleRate2.Focus() : Exit Sub
            If Val(TxtWholeSaleRate3.Text) = 0 Then MsgBox("Invalid Function Rate") : TxtWholeSaleRate3.Focus() : Exit Sub
            If Val(TxtWholeSaleRate4.Text) = 0 Then MsgBox("Invalid Staff Rate") : TxtWholeSaleRate4.Focus() : Exit Sub
            If Val(TxtWholeSaleRate5.Text) = 0 Then MsgBox("Invalid Commission Rate") : TxtWholeSaleRate5.Focus() : Exit Sub

            ' From here on, any runtime error jumps to L1. L1 is also reached normally when the
            ' product loop ends, so Err.Description decides between commit and error handling.
            On Error GoTo L1
            If MsgBox("Do You Want Add SubDivision Rate Master", MsgBoxStyle.YesNo, "R.Mohan") = vbYes Then
                CmdSave.Enabled = False
L0:
                ' TransBegun stays 0 until the transaction has begun, and it resets to 0 on every retry
                ' through L0. The retry path uses it to decide whether a rollback is possible.
                Dim TransBegun As Integer = 0
                rss = SKDATA("select * from bcontrol", TranCon)
                If rss.IsClosed = False Then rss.Close()
                ' The connection is closed if it is in any non-closed state and then reopened, so
                ' BeginTransaction below always starts on a freshly opened connection, including
                ' on a retry.
                StrSql = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                If StrSql.Connection.State Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()
                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                If StrSqlT.Connection.State Then StrSqlT.Connection.Close()
                StrSqlT.Connection.Open()
                StrSqlT.ExecuteNonQuery()
                TRANS = TranCon.BeginTransaction
                TransBegun = 1
                ' Reads YearControl from BControl in the TRANDB database through MainCon, outside
                ' the transaction; a missing or null value leaves DBUDGETYEAR as "".
                StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                If StrSql.Connection.State Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()
                rss = StrSql.ExecuteReader()
                Dim I As Integer, STK As Double = 1, DBUDGETYEAR As String = ""
                If rss.Read Then DBUDGETYEAR = IIf((rss!YearControl & "") = "", "", rss!YearControl)
                If rss.IsClosed = False Then rss.Close()

                ' One command object, enlisted in TRANS, is reused for every update and insert.
                ' Only CommandText changes, so the @UpStaff parameter added once applies to all of
                ' them.
                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                StrSqlT.Transaction = TRANS
                StrSqlT.Parameters.AddWithValue("@UpStaff", Trim(frmSKSUNMAIN.LBLUSERNAME.Text))
                For I = 0 To CboProduct.Items.Count - 1
                    ' Checking item 0 selects every item in the list; otherwise only items that
                    ' are themselves checked are processed.
                    If CboProduct.Items(I).Checked = True Or CboProduct.Items(0).Checked = True Then
                        ' The product code is whatever follows the first backtick in the item
                        ' text; for "Sugar`27", InStr gives 6, Mid starts at 7, and the code is
                        ' 27. Items whose code parses to 0 are skipped.
                        If Val(Trim(VB.Mid(CboProduct.Items(I).Text, InStr(Trim(CboProduct.Items(I).Text), "`") + 1))) = 0 Then GoTo NextI
                        ' Marks the product's existing rows inactive and deleted before the new
                        ' insert, counting rows with a null Active as active. The time is built
                        ' without zero padding, so 9:05:03 is stored as "9:5:3".
                        StrSqlT.CommandText = "Update " & MAINDB & ".dbo.SubRateMaster Set Active='N',De='Y',Transfered='',DeStaff=@UpStaff,Dedated='" & Now.ToString("dd/MMM/yyyy") & "',Detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Procode=" & Val(Trim(VB.Mid(CboProduct.Items(I).Text, InStr(Trim(CboProduct.Items(I).Text), "`") + 1))) & " and isnull(active,'')<>'N' "
                        StrSqlT.ExecuteNonQuery()
                        ' "PERCENTAGE" stores the entered figures in the Per columns with PerAmt
                        ' 'P'. Any other type stores them in the Amt columns with 'A', and the
                        ' paired column is set to 0.
                        If Trim(CboType.Text) = "PERCENTAGE" Then
                            ' When the MRP box parses to 0, the MRP columns are both written as 0
                            ' instead of the entered value.
                            If Val(TxtMRP.Text) = 0 Then
                                StrSqlT.CommandText = "Insert into " & MAINDB & ".dbo.SubRateMaster " & _
                                            "(PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per," & _
                                            "WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active)" & _
                                            " Values('P',0,0,0," & Val(TxtSalRate.Text) & ",0," & Val(TxtWholeSaleRate1.Text) & ",0," & _
                                            "" & Val(TxtWholeSaleRate2.Text) & ",0," & Val(TxtWholeSaleRate3.Text) & ",0," & Val(TxtWholeSaleRate4.Text) & ",0," & Val(TxtWholeSaleRate5.Text) & ",@UpStaff,'" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'," & Val(Trim(VB.Mid(CboProduct.Items(I).Text, InStr(Trim(CboProduct.Items(I).Text), "`") + 1))) & ",'Y') "
                                StrSqlT.ExecuteNonQuery()
                            Else
                                ' Same percentage row as above, except the MRP figure goes into
                                ' MrpPer.
                                StrSqlT.CommandText = "Insert into " & MAINDB & ".dbo.SubRateMaster " & _
                                            "(PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per," & _
                                            "WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active)" & _
                                            " Values('P',0," & Val(TxtMRP.Text) & ",0," & Val(TxtSalRate.Text) & ",0," & Val(TxtWholeSaleRate1.Text) & ",0," & _
                                            "" & Val(TxtWholeSaleRate2.Text) & ",0," & Val(TxtWholeSaleRate3.Text) & ",0," & Val(TxtWholeSaleRate4.Text) & ",0," & Val(TxtWholeSaleRate5.Text) & ",@UpStaff,'" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'," & Val(Trim(VB.Mid(CboProduct.Items(I).Text, InStr(Trim(CboProduct.Items(I).Text), "`") + 1))) & ",'Y') "
                                StrSqlT.ExecuteNonQuery()

                            End If
                        Else
                            If Val(TxtMRP.Text) = 0 Then
                                ' Amount row with a zero MRP: SalRate and the five wholesale rates
                                ' go into their Amt columns and every Per column is 0.
                                StrSqlT.CommandText = "Insert into " & MAINDB & ".dbo.SubRateMaster " & _
                                                "(PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per," & _
                                                "WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active)" & _
                                                " Values('A',0,0," & Val(TxtSalRate.Text) & ",0," & Val(TxtWholeSaleRate1.Text) & ",0," & _
                                                "" & Val(TxtWholeSaleRate2.Text) & ",0," & Val(TxtWholeSaleRate3.Text) & ",0," & Val(TxtWholeSaleRate4.Text) & ",0," & Val(TxtWholeSaleRate5.Text) & ",0,@UpStaff,'" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'," & Val(Trim(VB.Mid(CboProduct.Items(I).Text, InStr(Trim(CboProduct.Items(I).Text), "`") + 1))) & ",'Y') "
                                StrSqlT.ExecuteNonQuery()
                            Else
                                ' Amount row that also carries the MRP figure in MrpAmt.
                                StrSqlT.CommandText = "Insert into " & MAINDB & ".dbo.SubRateMaster " & _
                                              "(PerAmt,MrpAmt,MrpPer,SalRateAmt,SalRatePer,WholeSale1Amt,WholeSale1Per,WholeSale2amt,WholeSale2Per," & _
                                              "WholeSale3Amt,WholeSale3Per,WholeSale4Amt,WholeSale4Per,WholeSale5Amt,WholeSale5Per,UpStaff,Updated,Uptime,ProCode,Active)" & _
                                              " Values('A'," & Val(TxtMRP.Text) & ",0," & Val(TxtSalRate.Text) & ",0," & Val(TxtWholeSaleRate1.Text) & ",0," & _
                                              "" & Val(TxtWholeSaleRate2.Text) & ",0," & Val(TxtWholeSaleRate3.Text) & ",0," & Val(TxtWholeSaleRate4.Text) & ",0," & Val(TxtWholeSaleRate5.Text) & ",0,@UpStaff,'" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'," & Val(Trim(VB.Mid(CboProduct.Items(I).Text, InStr(Trim(CboProduct.Items(I).Text), "`") + 1))) & ",'Y') "
                                StrSqlT.ExecuteNonQuery()

                            End If
                        End If
                    End If
NextI:          Next I
L1:
                ' A non-empty Err.Description means the jump came from an error rather than from
                ' the loop finishing.
                If Trim(Err.Description) <> "" Then
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' TransBegun tells whether the error happened after BeginTransaction;
                        ' rolling back before that point would have no transaction to act on.
                        If TransBegun = 1 Then
                            TRANS.Rollback()
                        End If
                        ' The description is cleared before resuming so that the next pass through
                        ' L1 does not mistake this old error for a new one.
                        Err.Description = ""
                        ' Restarts the whole sequence: the connection is reopened, a new
                        ' transaction begins, and every selected product is processed again from
                        ' the first item.
                        Resume L0
                    Else
                        If TransBegun = 1 Then TRANS.Rollback()
                        Err.Description = ""
                        Exit Sub
                    End If

                Else
                    ' Reached only on a clean pass through the loop, so all deactivations and
                    ' inserts for every product are committed together.
                    TRANS.Commit()
                    MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.MsgBoxSetForeground, "R.Mohan")
                    CboProduct.Focus()
                    Exit Sub

                End If
            Else
                MsgBox("No Record Save")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the control's background colour through late binding on Object, so any control with a
    ''' BackColor property works. Pattern 1 gives Aqua to mark focus; any other value restores
    ''' White.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Highlights the box when it gains focus; the matching Leave handler restores white.
    ''' </summary>
    Private Sub TxtFrWt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPurRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToWt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Restores the normal background when focus leaves; each Leave handler below does the same for
    ''' its own control.
    ''' </summary>
    Private Sub CboDepartment_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrWt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMRP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMRP.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSalRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToWt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate3.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate4.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWholeSaleRate5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWholeSaleRate5.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
