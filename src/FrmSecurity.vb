Imports System.Data.SqlClient

''' <summary>
''' The security master: for the chosen operator, which menu codes (SecurityMast.ControlCode) are visible and open to him.
''' </summary>
Public Class FrmSecurity
    Inherits Form
    Friend WithEvents CboOperator As New ComboBox With {.Location = New Point(12, 12), .Width = 300, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents DataSecurity As New DataGridView With {.Location = New Point(12, 44), .Size = New Size(660, 380), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
    Friend WithEvents CmdSave As New Button With {.Location = New Point(504, 432), .Text = "&Save"}
    Friend WithEvents CmdExit As New Button With {.Location = New Point(592, 432), .Text = "E&xit"}
    Dim Security As DataTable

    Public Sub New()
        Controls.AddRange(New Control() {CboOperator, DataSecurity, CmdSave, CmdExit})
        ClientSize = New Size(684, 466) : Text = "Security Master"
    End Sub

    Private Sub FrmSecurity_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(Active,'')<>'N' order by OperName", MainCon, "", 1)
        If CboOperator.Items.Count > 0 Then CboOperator.SelectedIndex = 0
    End Sub

    Private Sub CboOperator_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboOperator.SelectedIndexChanged
        Dim cmd As New SqlCommand("select ControlCode,MainMenuName,SubMenuName,MenuName,Visible,Access from SecurityMast where Oper_Code=@oper order by ControlCode", MainCon)
        ' The operator code is the text after the first backtick. With no backtick, InStr gives 0
        ' and Val reads the whole text, which yields 0 unless it starts with digits.
        cmd.Parameters.AddWithValue("@oper", Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)))
        ' A new table replaces the old one on every selection change, so unsaved edits for the
        ' previous operator are dropped.
        Security = New DataTable
        Call New SqlDataAdapter(cmd).Fill(Security)
        DataSecurity.DataSource = Security
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Security Is Nothing Then Exit Sub
        ' Commits the cell still being edited, so that change is marked Modified before the filter
        ' below runs.
        DataSecurity.EndEdit()
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon.Open()
        ' Only rows whose values changed since the last load or save are written. Unchanged rows
        ' send no update.
        For Each row As DataRow In Security.Select("", "", DataViewRowState.ModifiedCurrent)
            Dim cmd As New SqlCommand("update SecurityMast set Visible=@visible,Access=@access,UpStaff=@staff where Oper_Code=@oper and ControlCode=@code", MainCon)
            ' A null becomes an empty string, and text is trimmed and upper-cased, so "y " is
            ' stored as "Y".
            cmd.Parameters.AddWithValue("@visible", UCase(Trim(row("Visible") & "")))
            cmd.Parameters.AddWithValue("@access", UCase(Trim(row("Access") & "")))
            cmd.Parameters.AddWithValue("@staff", UserCode)
            cmd.Parameters.AddWithValue("@oper", Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)))
            cmd.Parameters.AddWithValue("@code", row("ControlCode"))
            cmd.ExecuteNonQuery()
        Next
        ' Runs only after every update succeeds, so a second Save does not resend these rows. If
        ' an update throws, the rows stay Modified.
        Security.AcceptChanges()
        ' Passes UserCode, not the code of the operator being edited.
        MenuVisible(UserCode)
        MsgBox("Saved")
    End Sub

    Public Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Close()
    End Sub

    Private Sub FrmSecurity_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs for both the Exit button and closing the window.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
