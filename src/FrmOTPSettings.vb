''' <summary>
''' Shows and saves two on/off settings, stored as SecurityMast rows with ControlCode 'SALESOTP' and
''' 'PAYMENTOTP'. On load, each checkbox is ticked only when its row exists with Visible='Y'. On
''' save, each code is handled in turn. A default row is inserted if none exists, then both Visible
''' and Access are set to the checkbox state. On close, MainForm's picture is shown again, the
''' VFrmOTPSettings flag is cleared and MainForm.ViewSet is called.
''' </summary>
Public Class FrmOTPSettings
    ''' <summary>
    ''' A failed insert or update shows a message and clears SaveOk, but the remaining steps still
    ''' run. "Save Success" appears only when no step reported failure.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim Str As String
        Dim Rs As SqlClient.SqlDataReader
        Dim InsStr1 As String = ""
        Dim InsStr2 As String = ""
        Dim SaveOk As Boolean = True
        ' This check ignores Visible, so any row with this code counts as existing. Read returning
        ' False means the row must be created first.
        Rs = SKDATA("select * from SecurityMast where controlcode='SALESOTP' ", MainCon)
        If Rs.Read = False Then
            ' The column list and the value list are built in step, so each column has its value
            ' at the same position. The last pair ('de') has no trailing comma, so the SQL stays
            ' valid.
            InsStr1 = "Oper_Code,"
            InsStr2 = "0,"
            InsStr1 = InsStr1 & "Frdate,"
            InsStr2 = InsStr2 & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            InsStr1 = InsStr1 & "Todate,"
            InsStr2 = InsStr2 & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            InsStr1 = InsStr1 & "ControlCode,"
            InsStr2 = InsStr2 & "'" & "SALESOTP" & "',"
            InsStr1 = InsStr1 & "visible,"
            InsStr2 = InsStr2 & "'" & "N" & "',"
            InsStr1 = InsStr1 & "Access,"
            InsStr2 = InsStr2 & "'" & "N" & "',"
            InsStr1 = InsStr1 & "Active,"
            InsStr2 = InsStr2 & "'" & "Y" & "',"
            InsStr1 = InsStr1 & "upstaff,"
            InsStr2 = InsStr2 & Val(MainForm.lblUserCode.Text) & ","
            InsStr1 = InsStr1 & "updated,"
            InsStr2 = InsStr2 & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            InsStr1 = InsStr1 & "uptime,"
            ' The time parts are not padded, so 9:05:07 is stored as '9:5:7'.
            InsStr2 = InsStr2 & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            InsStr1 = InsStr1 & "edi,"
            InsStr2 = InsStr2 & "'" & "N" & "',"
            InsStr1 = InsStr1 & "de"
            InsStr2 = InsStr2 & "'" & "N" & "'"
            If SKCREATE("insert into SecurityMast(" & InsStr1 & ") values (" & InsStr2 & ")", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                SaveOk = False
            End If
        End If
        ' Str defaults to 'N', and Visible and Access always receive the same value.
        Str = "N"
        If ChkSalesOTP.Checked = True Then
            Str = "Y"
        End If
        ' The update runs whether the row already existed or was just inserted, so it overwrites
        ' the inserted 'N' defaults with the checkbox state.
        If SKCREATE("UpDate SecurityMast set Visible='" & Str & "',Access='" & Str & "' where ControlCode='SALESOTP'", MainCon) = False Then
            MsgBox("UpDate Error Kindly ReTry")
            SaveOk = False
        End If
        ' The same create-then-update sequence is repeated for the payment code. InsStr1 and
        ' InsStr2 are reassigned from scratch rather than appended to.
        Rs = SKDATA("select * from SecurityMast where controlcode='PAYMENTOTP' ", MainCon)
        If Rs.Read = False Then
            InsStr1 = "Oper_Code,"
            InsStr2 = "0,"
            InsStr1 = InsStr1 & "Frdate,"
            InsStr2 = InsStr2 & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            InsStr1 = InsStr1 & "Todate,"
            InsStr2 = InsStr2 & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            InsStr1 = InsStr1 & "ControlCode,"
            InsStr2 = InsStr2 & "'" & "PAYMENTOTP" & "',"
            InsStr1 = InsStr1 & "visible,"
            InsStr2 = InsStr2 & "'" & "N" & "',"
            InsStr1 = InsStr1 & "Access,"
            InsStr2 = InsStr2 & "'" & "N" & "',"
            InsStr1 = InsStr1 & "Active,"
            InsStr2 = InsStr2 & "'" & "Y" & "',"
            InsStr1 = InsStr1 & "upstaff,"
            InsStr2 = InsStr2 & Val(MainForm.lblUserCode.Text) & ","
            InsStr1 = InsStr1 & "updated,"
            InsStr2 = InsStr2 & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            InsStr1 = InsStr1 & "uptime,"
            InsStr2 = InsStr2 & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            InsStr1 = InsStr1 & "edi,"
            InsStr2 = InsStr2 & "'" & "N" & "',"
            InsStr1 = InsStr1 & "de"
            InsStr2 = InsStr2 & "'" & "N" & "'"
            If SKCREATE("insert into SecurityMast(" & InsStr1 & ") values (" & InsStr2 & ")", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                SaveOk = False
            End If
        End If
        Str = "N"
        If ChkPaymentOTP.Checked = True Then
            Str = "Y"
        End If
        If SKCREATE("UpDate SecurityMast set Visible='" & Str & "',Access='" & Str & "' where ControlCode='PAYMENTOTP'", MainCon) = False Then
            MsgBox("UpDate Error Kindly ReTry")
            SaveOk = False
        End If
        If SaveOk Then
            MsgBox("Save Success")
        End If
    End Sub

    Private Sub FrmOTPSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ' The flag is cleared before MainForm.ViewSet runs.
        VFrmOTPSettings = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmOTPSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Rs As SqlClient.SqlDataReader
        ' Both boxes start unchecked, so a missing row, or a row whose Visible is not 'Y', shows
        ' as off. Access is not read here.
        ChkSalesOTP.Checked = False
        ChkPaymentOTP.Checked = False
        Rs = SKDATA("select * from SecurityMast where controlcode='SALESOTP' and Visible='Y'", MainCon)
        If Rs.Read = True Then
            ChkSalesOTP.Checked = True
        End If
        Rs = SKDATA("select * from SecurityMast where controlcode='PAYMENTOTP' and Visible='Y'", MainCon)
        If Rs.Read = True Then
            ChkPaymentOTP.Checked = True
        End If
    End Sub
End Class
