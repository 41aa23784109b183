' Runs the name-entry part of the party marketing form. It clears the fields for a new record,
' highlights the field that has focus, makes typed names upper case, and checks the customer table
' for duplicate names and cell numbers when Enter is pressed. Loading fills the agent and area
' lists, then clicks the add button, so the form opens already cleared for a new entry. Pressing
' Enter runs each field's check and moves focus forward: name to cell number to area master, and
' door number to the first address line. The checks share MainCon and the command and reader
' fields held on MainForm.
Imports System.Data.SqlClient
Partial Public Class FrmPartyMarketting
    Inherits System.Windows.Forms.Form

    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TxtRouteNo As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents LblDealearSeal As System.Windows.Forms.Label
    Public WithEvents ChkAllParty As System.Windows.Forms.CheckBox
    Public WithEvents CmdImport As System.Windows.Forms.Button
    Public WithEvents TxtContactPerson3Cell As System.Windows.Forms.TextBox
    Public WithEvents TxtContactPerson2Cell As System.Windows.Forms.TextBox
    Public WithEvents TxtContactPerson1Cell As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents TxtContactPerson3 As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents TxtContactPerson2 As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TxtContactPerson1 As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' Starts a new entry. cls blanks every field first, so the default state must be set
    ''' afterwards or it would be wiped; ad, adfun and g are all set to 1.
    ''' </summary>
    Public Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Call cls()
        ad = 1 : adfun = 1 : g = 1
        CboState.Text = "TAMIL NADU"
        TxtName.Focus()
    End Sub
    ''' <summary>
    ''' Blanks every entry field and rebuilds the business list with its two choices, selecting the
    ''' first, so each call leaves the same starting state even when run repeatedly.
    ''' </summary>
    Private Sub cls()
        TxtName.Text = "" : TxtCellNo.Text = ""
        TxtDoorNo.Text = "" : TxtAddress1.Text = ""
        TxtAddress2.Text = "" : TxtAddress3.Text = "" : CboArea.Text = "" : CboCity.Text = ""
        CboState.Text = ""
        TxtPincode.Text = "" : cboAgent.Text = ""
        CboAreaMaster.Text = ""
        CboCategory.Text = ""
        TxtRouteNo.Text = ""
        TxtBusinessWith.Text = ""
        TxtReason.Text = ""
        TxtContactPerson1.Text = "" : TxtContactPerson2.Text = "" : TxtContactPerson3.Text = ""
        TxtContactPerson1Cell.Text = "" : TxtContactPerson2Cell.Text = "" : TxtContactPerson3Cell.Text = ""
        With (CboBusiness)
            .Items.Clear()
            .Items.Add("RBM")
            .Items.Add("OTHERS")
            .Text = .Items(0)
        End With
        ' Formatting to day, month and year gives the pickers today's date with no time of day.
        Me.DtpLastVisit.Value = Now.ToString("dd/MMM/yyyy")
        Me.DtpLastEntry.Value = Now.ToString("dd/MMM/yyyy")
        Me.DtpLastCall.Value = Now.ToString("dd/MMM/yyyy")
        Me.TxtRemarks.Text = ""
    End Sub


    Private Sub FrmPartyMarketting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' On close, shows the main form's picture again, clears this form's open flag and refreshes
    ''' the main view. When ReturnSet asks for it, the party details screen is opened and ReturnSet
    ''' is emptied, so the jump happens only once.
    ''' </summary>
    Private Sub FrmPartyMarketting_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmPartyMarketting = False
        MainForm.ViewSet()
        If ReturnSet = "PARTYDETAILS" Then
            MainForm.MnuPartyDetails_Click(MainForm.MnuPartyDetails, SKClick)
            ReturnSet = ""
        End If
    End Sub

    Private Sub FrmPartyMarketting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Agents are customers in the AGENT category not marked de = 'Y', sorted by name. The area
        ' master list holds only areas whose active flag is not 'N'.
        cboAgent = conset.FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", MainCon, "", 1)
        CboAreaMaster = conset.FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N'", MainCon, "", 0)
        CboArea = AreaBox(CboArea)
        ' Clicking the add button runs CmdAdd_Click, so the form opens cleared, with the default
        ' state and business values filled in.
        cmdAdd.PerformClick() : TxtName.Focus()
    End Sub
    ''' <summary>
    ''' Sets the control's back colour through late binding. Pattern 1 gives aqua for a focused
    ''' field, 2 gives transparent, and any other value gives white; the Leave handlers pass 0.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub TxtName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank name becomes %% with all its text selected. The duplicate check below skips
            ' %%, so focus stays on the name box.
            If Trim(Me.TxtName.Text) = "" Then
                TxtName.Text = "%%" : TxtName.SelectionStart = 0 : TxtName.SelectionLength = Len(TxtName.Text)
            End If
            If Trim(Me.TxtName.Text) <> "" And Trim(Me.TxtName.Text) <> "%%" Then
                ' When DublicateCusNameAllow is True, a matching active name only prompts, and
                ' only when ad is 1. No returns to the name box, while Yes, or no prompt at all,
                ' moves on to the cell number.
                If DublicateCusNameAllow = True Then
                    MainForm.rs = New DataTable
                    MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@CusName order by cusname", MainCon)
                    MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(Me.TxtName.Text))
                    ' The shared connection is closed if it is open and then reopened, so the
                    ' command runs on a freshly opened connection whatever state earlier calls
                    ' left it in.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If MainForm.RSS.Read = True And ad = 1 Then
                        If MsgBox("Party_Name Already Exists Are You Accept", MsgBoxStyle.YesNo) = vbNo Then
                            cusflx.Visible = False
                            TxtName.Focus()
                        Else
                            cusflx.Visible = False
                            TxtCellNo.Focus()
                        End If
                    Else
                        cusflx.Visible = False
                        TxtCellNo.Focus()
                    End If
                Else
                    ' Without that setting, a match blocks the name and keeps focus on it. With ad
                    ' at 1, any active customer of that name counts. Otherwise the search excludes
                    ' the customer whose code is Ecuscode, so that record's own name is not
                    ' reported against it.
                    If ad = 1 Then
                        MainForm.rs = New DataTable
                        MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@CusName order by cusname", MainCon)
                        MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(Me.TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If MainForm.RSS.Read = True Then
                            MsgBox("Party_Name Already Exists")
                            cusflx.Visible = False
                            TxtName.Focus()
                        Else
                            cusflx.Visible = False
                            TxtCellNo.Focus()
                        End If
                    Else
                        MainForm.rs = New DataTable
                        MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@CusName and Cuscode not in(@Ecuscode) order by cusname", MainCon)
                        MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(Me.TxtName.Text))
                        MainForm.StrSql.Parameters.AddWithValue("@Ecuscode", Ecuscode)
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If MainForm.RSS.Read = True Then
                            MsgBox("Party_Name Already Exists")
                            cusflx.Visible = False
                            TxtName.Focus()
                        Else
                            cusflx.Visible = False
                            TxtCellNo.Focus()
                        End If
                    End If
                End If
            End If

        ElseIf e.KeyCode = Keys.Down Then
            ' Down or F1 selects the first entry of cusflx and moves focus there. cusflx must hold
            ' at least one item, or Items(0) fails.
            cusflx.Items(0).Selected = True
            cusflx.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cusflx.Items(0).Selected = True
            cusflx.Focus()
        End If
    End Sub

    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        ' Each typed character is replaced by its upper-case form, so names entered from the
        ' keyboard are always in capitals.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtCellNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtCellNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim VRs As SqlClient.SqlDataReader
            ' Single quotes are doubled so a quote typed in the number cannot end the SQL literal.
            ' An empty number is never reported as a duplicate.
            VRs = SKDATA("Select * from Customer where Cell='" & Replace(Trim(Me.TxtCellNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", MainCon)
            ' After a duplicate message, the handler exits and focus stays in the cell box.
            ' Otherwise the reader is closed and focus moves to the area master list.
            If Trim(Me.TxtCellNo.Text) <> "" AndAlso VRs.Read = True Then
                MsgBox("This CellNo Already Exist at the Name of " & Trim(VRs("CusName") & ""))
                VRs.Close()
                Exit Sub
            End If
            VRs.Close() : CboAreaMaster.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Leaving a field passes 0 to BackColorSk, which turns the aqua focus highlight back to white.
    ''' </summary>
    Private Sub TxtCellNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDoorNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDoorNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDoorNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub

    Private Sub TxtDoorNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDoorNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Leave
        Call BackColorSk(sender, 0)
    End Sub

End Class
