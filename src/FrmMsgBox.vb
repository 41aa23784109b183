''' <summary>
''' The program's message box: shows MsgMessage under MsgTitle in the mode MsgShow names
''' ("1" OK, "2" Yes/No, "3" text input, "4" date input) and leaves the answer in MsgReturn.
''' </summary>
Public Class FrmMsgBox
    Inherits Form
    Friend WithEvents LblMessage As New Label With {.Location = New Point(12, 12), .Size = New Size(376, 60)}
    Friend WithEvents TxtInput As New TextBox With {.Location = New Point(12, 78), .Width = 376}
    Friend WithEvents DtpFrDate As New DateTimePicker With {.Location = New Point(12, 78), .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}
    Friend WithEvents CmdYes As New Button With {.Location = New Point(212, 110), .Text = "&Yes"}
    Friend WithEvents CmdNo As New Button With {.Location = New Point(300, 110), .Text = "&No"}

    Public Sub New()
        Controls.AddRange(New Control() {LblMessage, TxtInput, DtpFrDate, CmdYes, CmdNo})
        ClientSize = New Size(400, 145) : FormBorderStyle = FormBorderStyle.FixedDialog : StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False : KeyPreview = True
    End Sub

    ''' <summary>
    ''' The setup runs each time the form becomes visible, so MsgTitle, MsgMessage, MsgShow and
    ''' MsgFocus must be set before it is shown.
    ''' </summary>
    Private Sub FrmMsgBox_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Text = MsgTitle : LblMessage.Text = MsgMessage
        TxtInput.Visible = MsgShow = "3" : DtpFrDate.Visible = MsgShow = "4"
        ' In mode "1" only the first button shows, labelled OK.
        CmdNo.Visible = MsgShow <> "1"
        CmdYes.Text = IIf(MsgShow = "2", "&Yes", "&OK") : CmdNo.Text = IIf(MsgShow = "2", "&No", "&Cancel")
        If MsgShow = "3" Then
            TxtInput.Select()
        ElseIf MsgShow = "4" Then
            DtpFrDate.Select()
        ElseIf MsgFocus = "2" Then
            CmdNo.Select()
        Else
            CmdYes.Select()
        End If
    End Sub

    Private Sub CmdYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYes.Click
        ' Mode "1" leaves MsgReturn unchanged, so it keeps the value set before the form was
        ' shown.
        If MsgShow = "2" Then MsgReturn = "Yes"
        If MsgShow = "3" Then MsgReturn = TxtInput.Text
        If MsgShow = "4" Then MsgReturn = DtpFrDate.Value.ToString("dd/MMM/yyyy")
        Close()
    End Sub

    Private Sub CmdNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNo.Click
        ' In modes "3" and "4" Cancel gives an empty string, which in mode "3" matches OK with an
        ' empty box.
        MsgReturn = IIf(MsgShow = "2", "No", "")
        Close()
    End Sub

    ''' <summary>
    ''' Enter in either input box confirms the entry, like clicking OK.
    ''' </summary>
    Private Sub TxtInput_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtInput.KeyDown, DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdYes.PerformClick()
    End Sub
End Class
