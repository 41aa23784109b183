' A delivery-memo audit form: the user enters a reference whose text before "SK" is a bill number,
' and the matching unaudited MemoTrans row is shown with its vehicle and customer. A photo comes
' from a file or from a webcam capture window, and saving copies it into the picture folder as the
' bill number plus ".jpg". Saving then writes the image and audit stamps through SKCREATE.
' PhotoPicture.ImageLocation is the selected image, SKCurDir\Node_Id.jpg is the working copy, and
' hCap is the capture window shared by the camera open, snap and close handlers.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class FrmDeliverySalesFile
    ''' <summary>
    ''' Handle of the capture window made in cmdCamara_Click; 0 when no camera window is open, which
    ''' cmdCloseCamara_Click checks before destroying it.
    ''' </summary>
    Dim hCap As Integer
    Private Sub FrmDeliverySalesFile_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub FrmDeliverySalesFile_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing restores the main form's picture and clears the VFrmDeliverySalesFile flag
        ' before MainForm.ViewSet runs; the Load handler repeats these steps when it aborts.
        MainForm.Picture1.Visible = True
        VFrmDeliverySalesFile = False
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives yellow
    ''' (focus), 2 transparent, and any other value white, such as the 0 sent from TxtRefNo_Leave.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        TxtToKM.Text = ""
        Dim TMP As String = ""
        ' The bill number is the text before the first "SK". For example, "1234SK" gives InStr = 5
        ' and Mid(..., 1, 4) = "1234"; a reference starting with "SK" gives an empty bill number.
        If InStr(Trim(TxtRefNo.Text), "SK") <= 0 Then
            MsgBox("Invalid RefNo")
            Exit Sub
        End If
        ' The picture folder is re-read from the PICTUREPATH parameter on every save and extended
        ' with a "DS" subfolder. For example, "D:\Pics" becomes "D:\Pics\DS".
        TxtPictPath.Text = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Invalid Picture Path")
            Exit Sub
        End If
        TxtPictPath.Text = IO.Path.Combine(TxtPictPath.Text, "DS")
        PICTPATH = TxtPictPath.Text
        If Trim(PICTPATH) = "" Then
            MsgBox("Invalid Image Path")
            Exit Sub
        End If

        ' Directory.CreateDirectory does nothing when the folder already exists, so calling it
        ' whenever tmp.jpg is absent is harmless.
        If Dir(PICTPATH & "\" & "tmp.jpg") = "" Then
            System.IO.Directory.CreateDirectory(PICTPATH)
        End If
        ' The placeholder lantalor.jpg means no photo was chosen or taken, so saving is refused
        ' until a real image is loaded.
        If Not UCase(Trim(PhotoPicture.ImageLocation)) = UCase(Trim(IO.Path.Combine(SKCurDir, "lantalor.jpg"))) Then
            PICTPATH = TxtPictPath.Text
            TMP = ""
            ' ImageLocation names the file to copy, so it must still exist on disk; otherwise the
            ' placeholder is reloaded and the save stops.
            If Dir(PhotoPicture.ImageLocation) <> "" Then
                If Not Dir(PICTPATH & "\" & Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)) & ".jpg") = "" Then
                    ' On replace, the old picture is first copied to a name stamped with date and
                    ' time down to milliseconds. It then survives the Kill below. The new image
                    ' goes through tmp + Node_Id + ".jpg" before reaching the final name.
                    If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                        TMP = PICTPATH & "\" & Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)) & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                        FileCopy(PICTPATH & "\" & Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)) & ".jpg", TMP)

                        FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                        Kill(PICTPATH & "\" & Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)) & ".jpg")
                        FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)) & ".jpg")
                        Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                    Else
                        ' Answering No leaves the files and database untouched.
                        Exit Sub
                    End If
                Else
                    FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)) & ".jpg")
                End If
            Else
                PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
                MsgBox("InValid Image")
                Exit Sub
            End If

        Else
            MsgBox("InValid Image")
            Exit Sub
        End If
        Dim SqlCmd As SqlDataReader
        ' Only rows whose AuditDate is empty and whose de flag is not 'Y' qualify, so an already
        ' audited bill reads as an invalid RefNo. VehNo is looked up through the matching sales
        ' row and SubProduct, and Dates is the database server's current time.
        SqlCmd = SKDATA("Select getdate() Dates,(select top 1 SubProName from SRR82Main..SubProduct where SubCode=isnull((Select top 1 VehCode from sales where BillNo=D.BillNo and RDate=D.RDate and RefNo=D.RefNo and YearControl=D.YearControl and isnull(de,'')<>'Y'),0)) VehNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,* from MemoTrans D where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)), "'", "''") & "' and isnull(AuditDate,'')='' ", TranCon)
        If SqlCmd.Read Then
            CboVehicle.Text = Trim(SqlCmd("VehNo") & "")

            ' Formatting to "hh:mm tt" and parsing back drops the seconds from the server time.
            DtpEndDate.Value = CDate(Format(SqlCmd("Dates"), "dd/MMM/yyyy hh:mm tt"))
            CmbParty.Text = Trim(SqlCmd("CusName") & "")
            ' The database name is "SRR80P" plus the last four characters of TRANDB; for
            ' "ABCD2024", Mid(..., 5) gives "2024". OPENROWSET BULK reads the image path on the
            ' SQL Server machine, so the file must be reachable from there. Transfered is cleared
            ' and the audit date, staff code and time are set.
            If SKCREATE("UpDate SRR80P" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.MemoTrans Set PictImage=(Select BulkColumn from Openrowset( Bulk '" & Replace(PhotoPicture.ImageLocation, "'", "''") & "', Single_Blob) as EmployeePicture),Transfered='',Auditdate='" & Now.ToString("dd/MMM/yyyy") & "',AuditStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",AuditTime='" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "' where BillNo='" & Replace(Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)), "'", "''") & "' ", TranCon) Then
                ' The second update runs only after the first succeeds and stamps MemoTrans on
                ' TranCon without the image. If it fails, the first update stays applied and only
                ' a retry message is shown.
                If SKCREATE("Update MemoTrans set Transfered='',Auditdate='" & Now.ToString("dd/MMM/yyyy") & "',AuditStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",AuditTime='" & Format(DtpEndDate.Value, "dd/MMM/yyyy hh:mm tt") & "' where BillNo='" & Replace(Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)), "'", "''") & "' ", TranCon) Then
                    ' On success, the form is reset for the next reference.
                    CmdAdd_Click(CmdAdd, SKClick)
                Else
                    MsgBox("Error Kindly ReTry")
                End If
            Else
                MsgBox("Error Kindly ReTry")
            End If
        Else
            MsgBox("Invalid RefNo")
        End If


    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Resetting loads the placeholder, so a following save is refused until a new image is
        ' chosen.
        PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
        TxtRefNo.Text = ""
        CboVehicle.Text = ""
        CmbParty.Text = ""
        TxtRefNo.Focus()

    End Sub

    Private Sub cmdPending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPending.Click
        ' Named background styles are added to the grid; none is assigned to cells here.
        With MsfReport
            Dim BLUE As C1.Win.C1FlexGrid.CellStyle = Nothing
            BLUE = .Styles.Add("Yellow")
            BLUE.BackColor = System.Drawing.Color.Yellow
            Dim CYAN As C1.Win.C1FlexGrid.CellStyle = Nothing
            CYAN = .Styles.Add("Cyan")
            CYAN.BackColor = System.Drawing.Color.Cyan
            Dim WHITE As C1.Win.C1FlexGrid.CellStyle = Nothing
            WHITE = .Styles.Add("White")
            WHITE.BackColor = System.Drawing.Color.White

            Dim BBLUE As C1.Win.C1FlexGrid.CellStyle = Nothing
            BBLUE = .Styles.Add("Blue")
            BBLUE.BackColor = Color.MediumPurple

            Dim GREEN As C1.Win.C1FlexGrid.CellStyle = Nothing
            GREEN = .Styles.Add("Green")
            GREEN.BackColor = Color.LightGreen
            Dim ROSE As C1.Win.C1FlexGrid.CellStyle = Nothing
            ROSE = .Styles.Add("Rose")
            ROSE.BackColor = Color.DeepPink

            Dim GRAY As C1.Win.C1FlexGrid.CellStyle = Nothing
            GRAY = .Styles.Add("Gray")
            GRAY.BackColor = Color.LightGray
            Dim ORANGE As C1.Win.C1FlexGrid.CellStyle = Nothing
            ORANGE = .Styles.Add("Orange")
            ORANGE.BackColor = Color.Orange
            Dim RED As C1.Win.C1FlexGrid.CellStyle = Nothing
            RED = .Styles.Add("Red")
            RED.BackColor = Color.LightPink

            Dim vconn As New SqlClient.SqlConnection
            Dim FSSQLSTR As String = ""
            vconn.ConnectionString = TranStr
            vconn.Open()

            .Visible = True
            ' Lists every unaudited, non-deleted memo ordered by date and bill number, with party,
            ' bill date (style 103), bill numbers and vehicle in front of the key columns.
            FSSQLSTR = "select (Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Party,convert(varchar,RDate,103) BillDate,RecIssNo BillNos,(select top 1 SubProName from SRR82Main..SubProduct where SubCode=isnull((Select top 1 VehCode from sales where BillNo=D.BillNo and RDate=D.RDate and RefNo=D.RefNo and YearControl=D.YearControl and isnull(de,'')<>'Y'),0)) VehNo,Rno,RDate,RefNo,YearControl,BillNo,CusCode from MemoTrans D where isnull(AuditDate,'')='' and isnull(de,'')<>'Y' Order by RDate,BillNos "
            Dim ad As New SqlClient.SqlDataAdapter(FSSQLSTR, vconn)
            Dim ds As New DataSet
            ' The table name carries Node_Id, and the same name is used to bind it below.
            ad.Fill(ds, "SKSalDeliveryAudit" & Node_Id)
            vconn.Close()

            ' Clearing DataSource first makes the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSalDeliveryAudit" & Node_Id)
            .Cols(0).Width = 500
            .Cols(1).Width = 150
            .Cols(2).Width = 150
            .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(3).Width = 400
            ' Columns 4 to 9 are hidden; the fields there stay in the bound table.
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Refresh()
        End With
    End Sub

    Private Sub TxtRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        ' Enter performs the same lookup as a save but writes nothing. It only fills vehicle, date
        ' and party, or reports an invalid reference.
        If e.KeyCode = Keys.Enter Then
            TxtToKM.Text = ""
            If InStr(Trim(TxtRefNo.Text), "SK") <= 0 Then
                MsgBox("Invalid RefNo")
                Exit Sub
            End If
            Dim SqlCmd As SqlDataReader
            SqlCmd = SKDATA("Select getdate() Dates,(select top 1 SubProName from SRR82Main..SubProduct where SubCode=isnull((Select top 1 VehCode from sales where BillNo=D.BillNo and RDate=D.RDate and RefNo=D.RefNo and YearControl=D.YearControl and isnull(de,'')<>'Y'),0)) VehNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,* from MemoTrans D where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(Mid(Trim(TxtRefNo.Text), 1, InStr(Trim(TxtRefNo.Text), "SK") - 1)), "'", "''") & "' and isnull(AuditDate,'')='' ", TranCon)
            If SqlCmd.Read Then
                CboVehicle.Text = Trim(SqlCmd("VehNo") & "")


                DtpEndDate.Value = CDate(Format(SqlCmd("Dates"), "dd/MMM/yyyy hh:mm tt"))
                CmbParty.Text = Trim(SqlCmd("CusName") & "")

            Else
                MsgBox("Invalid RefNo")
            End If
        End If
    End Sub

    Private Sub TxtRefNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRefNo.KeyPress

    End Sub

    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtRefNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefNo.TextChanged

    End Sub

    Private Sub CmdImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImage.Click
        SKOpenFileDialog.ShowDialog()
        ' An empty or missing file name falls back to the placeholder image.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
        Else
            ' The chosen file is copied to SKCurDir\Node_Id.jpg, so ImageLocation points at this
            ' working copy rather than at the original.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"))
        End If
        PhotoPicture.Visible = True
        PhotoPicture.Refresh()
    End Sub


    Private Sub FrmDeliverySalesFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtPictPath.Text = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        ' Me.Close does not end this handler, so the folder combine and placeholder load below
        ' still run.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Invalid Picture Path")
            MainForm.Picture1.Visible = True
            VFrmDeliverySalesFile = False
            MainForm.ViewSet()
            Me.Close()
        End If
        TxtPictPath.Text = IO.Path.Combine(TxtPictPath.Text, "DS")
        PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
    End Sub

    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click

        ' The capture window is made a child of PhotoPicture1, which is shown at a fixed 625 x 500
        ' size in place of PhotoPicture.
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        ' The width and height are passed through VB6 PixelsToTwipsX/Y conversion before the
        ' window is created.
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_VISIBLE Or WS_CHILD, 0, 0, CInt(VB6.PixelsToTwipsX(PhotoPicture1.Width)), CInt(VB6.PixelsToTwipsY(PhotoPicture1.Height)), PhotoPicture1.Handle.ToInt32(), 0)

        If hCap <> 0 Then
            ' Driver connect, message 1076 with value 66, and preview-on are sent only when window
            ' creation returned a non-zero handle.
            Call SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0&)
            Call SendMessage(hCap, 1076, 66, 0&)
            Call SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0&)
        End If
    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click

        Dim iRet As Integer
        ' This disconnects and destroys the last capture window opened. If the camera was never
        ' started, hCap is 0.
        iRet = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0&)
        If hCap <> 0 Then
            DestroyWindow(hCap)
            hCap = 0
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        ' SKWeb is given hCap, so a snap taken before cmdCamara_Click passes a handle of 0.
        Dim objSKWEBCAM As New SKWEBCAMARA.SKWEBCAM

        ' Preview is stopped while the frame is written to Node_Id.jpg, the file loaded below, and
        ' resumed before closing.
        Call SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0&)
        objSKWEBCAM.SKWeb(hCap, WM_CAP_SAVEDIB, 0, SKCurDir & "\" & Node_Id & ".jpg")
        Call SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0&)


        PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"))


        ' After the snapshot loads, the camera is shut down through the close handler, which
        ' resets hCap to 0.
        Call cmdCloseCamara_Click(cmdCloseCamara, e)
        CboVehicle.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click

        ' Loading the placeholder makes the next save report "InValid Image".
        PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
    End Sub


    Private Sub cmdFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.ShowDialog()
        ' This has the same selection logic as CmdImage_Click, but it also hides the camera view
        ' and moves focus to the vehicle box.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "lantalor.jpg"))
        Else
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"))
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        CboVehicle.Focus()
    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
