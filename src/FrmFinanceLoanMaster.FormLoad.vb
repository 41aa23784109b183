' Sets up a vehicle finance entry form: it fills the lookup lists, moves the user between fields
' with the Enter key, and takes a vehicle photo from a webcam or a file. Load fills the combo
' boxes from the database. The party lists build each item as Name`Code, and the category and
' product key handlers split the text on the backtick to get the code and check it against its
' table. The camera handlers share the capture window handle hCap. A camera snap and a picked file
' both end up in one per-node JPEG, which is then loaded. A timer, started only if Load runs to
' its end, closes the program when the main form's start date passes its end date.
Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub FrmFinanceLoanMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1030
        Me.Height = 550
        ' KeyPreview lets the form see key events before the focused control does.
        KeyPreview = True

        ' resizes is created in New before InitializeComponent, so it already exists when Load
        ' uses it here.
        resizes.FindAllControls(Me)
        With CboActive
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            ' Preselects YES, so a new record starts as active.
            .Text = .Items(0)
        End With

        With CboPlace
            .Items.Clear()
            .Text = ""
            .Items.Add("RIGHT FRONT")
            .Items.Add("LEFT FRONT")
            .Items.Add("RIGHT INNER FIRST AXLE")
            .Items.Add("RIGHT OUTER FIRST AXLE")
            .Items.Add("LEFT INNER FIRST AXLE")
            .Items.Add("LEFT OUTER FIRST AXLE")
            .Items.Add("RIGHT INNER SECOND AXLE")
            .Items.Add("RIGHT OUTER SECOND AXLE")
            .Items.Add("LEFT INNER SECOND AXLE")
            .Items.Add("LEFT OUTER SECOND AXLE")
            .Items.Add("RIGHT BACK")
            .Items.Add("LEFT BACK")
            .Items.Add("STEPNEY")
        End With

        ' The list is filled from a query fixed to one project code, and the returned combo is
        ' assigned back to the field; the first entry becomes the default.
        cboProject = conSet.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=26 Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If


        ' The branch is the one linked to this node's active cash counter. Single quotes in
        ' Node_Id are doubled so the value stays inside its SQL string literal.
        CboBranch = conSet.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conSet.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' If either the branch or the cash counter list is empty, Exit Sub skips the rest of Load.
        ' The category, vehicle and party lists then stay unfilled, and SkTimer is never enabled.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        '0 VEHICLE,1 PRODUCT
        CboCategory = conSet.FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(vehicle,'')='Y' " & _
                                  "  AND CATEGORYCODE IN('LOADS','TRANS') order by Name", MainCon, "", 0)

        ' Formatting Now as a date-only string and parsing it back drops the time of day, leaving
        ' today at midnight.
        DtpPurchaseDate.Value = CDate(Now.ToString("dd/MMM/yyyy"))
        ' Offers the distinct sub-product names that are not marked as sold.
        TxtVehicleNo = conSet.FillComboBoxNormal(TxtVehicleNo, "Select Distinct SubProName Name  from SubProduct where isnull(Active,'')<>'N'  and isnull(Sales,'')<>'Y' ", MainCon, "")

        With CmbParty
            .Items.Clear()
            ' Customer names come from the customer table in the MAINDB database, one per
            ' AcHeadMaster row whose de flag is not Y. Parties, financiers and owners are all
            ' drawn from this one query.
            MainForm.StrSql = New Data.SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
            ' Any connection left open by earlier work is closed and reopened, so the reader
            ' starts on a freshly opened connection.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read = True
                ' Each item is stored as CusName`CusCode, with a null name or code becoming an
                ' empty string. A row named "RAVI" with code 102 becomes "RAVI`102".
                .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf((MainForm.RSS("CusCode") & "" = ""), "", MainForm.RSS("CusCode")))
                R = R + 1
            End While
            ' R counts the rows read. When all three lists have rows, the last Focus call wins, so
            ' focus ends on cmbOwner.
            If R > 0 Then .Focus() Else MsgBox("Party Name Empty")
        End With
        With CmbFinancier
            .Items.Clear()
            MainForm.StrSql = New Data.SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read = True
                .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf((MainForm.RSS("CusCode") & "" = ""), "", MainForm.RSS("CusCode")))
                R = R + 1
            End While
            If R > 0 Then .Focus() Else MsgBox("Party Name Empty")
        End With

        With cmbOwner
            .Items.Clear()
            MainForm.StrSql = New Data.SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read = True
                .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf((MainForm.RSS("CusCode") & "" = ""), "", MainForm.RSS("CusCode")))
                R = R + 1
            End While
            If R > 0 Then .Focus() Else MsgBox("Party Name Empty")
        End With
        ' The license timer only starts once every list above has loaded.
        SkTimer.Enabled = True
    End Sub

    Public Sub New()
        resizes = New Resizer
        InitializeComponent()
    End Sub
#Region "FORM CONTROL EVENTS"

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so the instance and the other entered values
        ' stay alive. Only the password box is cleared.
        TxtUser_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub LblExit_Click(sender As Object, e As EventArgs) Handles LblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box so that further ticks cannot raise more
        ' boxes while it is open. End then stops the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub cmdCamara_Click(sender As Object, e As EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        ' Any earlier capture window is disconnected and destroyed first, so only one live preview
        ' is attached to PhotoPicture1 at a time.
        If hCap Then
            Call SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
            DestroyWindow(hCap)
        End If
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_VISIBLE Or WS_CHILD, 0, 0, CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(PhotoPicture1.Width)), CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(PhotoPicture1.Height)), PhotoPicture1.Handle.ToInt32, 0)
        If hCap Then
            Call SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            ' The preview rate is given in milliseconds per frame, so 66 gives roughly 15 frames a
            ' second.
            Call SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            Call SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        End If
    End Sub

    Private Sub cmdCloseCamara_Click(sender As Object, e As EventArgs) Handles cmdCloseCamara.Click
        ' hCap is reset to 0 after it is destroyed, so the If hCap check in cmdCamara_Click skips
        ' the teardown on the next open.
        Call SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        If hCap Then
            DestroyWindow(hCap)
            hCap = 0
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    Private Sub cmdSnap_Click(sender As Object, e As EventArgs) Handles cmdSnap.Click
        Dim capture As New SKWEBCAMARA.SKWEBCAM

        ' Preview is switched on before the snap and off after it. Closing the camera through
        ' cmdCloseCamara_Click then releases the driver and swaps the still picture back into
        ' view.
        Call SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        ' The snap is written to <SKCurDir>\<Node_Id>.jpg, so each node overwrites only its own
        ' photo, the file the load below reads.
        capture.SKWeb(hCap, WM_CAP_DRIVER_DISCONNECT, 0, SKCurDir & "\" & Node_Id & ".jpg")
        Call SendMessage(hCap, WM_CAP_SET_PREVIEW, False, 0)

        PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"))

        cmdCloseCamara_Click(cmdCloseCamara, e)
        CboCategory.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(sender As Object, e As EventArgs) Handles cmdphotoclear.Click
        ' Replaces the photo with the sksun.jpg picture from SKCurDir.
        PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
    End Sub

    Private Sub cmdFile_Click(sender As Object, e As EventArgs) Handles cmdFile.Click
        Dim PStyle As System.Windows.Forms.DialogResult
        PStyle = SKOpenFileDialog.ShowDialog()
        ' The dialog result is ignored, so the decision rests on the file name alone. If the name
        ' is blank, or Dir finds no such file, the sksun.jpg picture is shown.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
        Else
            ' A chosen file is copied to the same per-node path the camera snap writes, so both
            ' sources leave the photo in one place.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & ".jpg"))
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        CboCategory.Focus()
    End Sub

    Private Sub CboCategory_Enter(sender As Object, e As EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(sender As Object, e As KeyEventArgs) Handles CboCategory.KeyDown
        Dim RsCategory As SqlClient.SqlDataReader
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the category list with the same filter that Load uses.
            CboCategory = conSet.FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(vehicle,'')='Y' AND CATEGORYCODE IN('LOADS','TRANS') order by CategoryName", MainCon, "", 0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The code is the text after the backtick; with no backtick, InStr gives 0 and Mid
            ' returns the whole text. For "LOAD VEHICLE`LOADS" the backtick is at 13, so Mid
            ' starts at 14 and yields LOADS.
            If Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                MsgBox("Invalid Vehicle Category") : Exit Sub
            End If
            RsCategory = conSet.SKDATA("Select * from Category where Categorycode='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "'", MainCon)
            If RsCategory.Read = False Then MsgBox("Invalid Vehicle CboCategory ") : Exit Sub
            ' The product list is limited to the chosen category's code and then gets focus, which
            ' continues the Enter-key path from category to product.
            CboProduct = conSet.FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
            CboProduct.Focus()
        End If
    End Sub

    Private Sub CboProduct_Enter(sender As Object, e As EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles CboProduct.KeyDown
        Dim rsProduct As SqlClient.SqlDataReader

        If e.KeyCode = Keys.Enter Then

            ' Val turns the text after the backtick into the product code. A missing or
            ' non-numeric code gives 0 and is rejected, so "TIPPER`15" passes with 15 while
            ' "TIPPER" fails.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Vehicle Name") : Exit Sub
            End If
            rsProduct = conSet.SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & "", MainCon)
            If rsProduct.Read = False Then MsgBox("Invalid Vehicle Name") : Exit Sub
            ' The code is checked against Product before focus moves on to the purchase date.
            DtpPurchaseDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the product list from the category currently chosen.
            CboProduct = conSet.FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and category='" & Replace(Trim(Mid(Trim(CboCategory.Text), InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "' order by Name", MainCon, "", 1)
        End If
    End Sub

    Private Sub DtpPurchaseDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpPurchaseDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the date moves focus to the party list.
            CmbParty.Focus()
        End If
    End Sub

    Private Sub TxtInvoiceNo_Enter(sender As Object, e As EventArgs) Handles TxtInvoiceNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInvoiceNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtInvoiceNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtInvoiceAmount.Focus()
    End Sub

    Private Sub TxtInvoiceAmount_Enter(sender As Object, e As EventArgs) Handles TxtInvoiceAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInvoiceAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtInvoiceAmount.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFinInterest.Focus()
    End Sub

    Private Sub CmbParty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbParty.KeyPress
        ' Turns each typed character into upper case before the combo box takes it.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Str is typed as Object, so BackColor is set through late binding and works on any control
    ''' with that property. Pattern 1 gives Aqua, 2 Transparent and any other value White.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.Transparent
        Else
            Str.backcolor = System.Drawing.Color.White

        End If
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        ' Pattern 0 falls through to White, which undoes the Aqua highlight set on Enter.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As EventArgs) Handles CmbParty.Enter
        ' Sending F4 to a focused combo box opens its drop-down, so the party list shows as soon
        ' as it gets focus.
        BackColorSk(sender, 1) : SendKeys.Send("{F4}")
    End Sub
#End Region


End Class
