' Runs the vehicle rate master entry form. On load it sizes the window, fills the scheme and
' product combos from the database and starts a timer that compares two dates on the main form.
' Each combo entry carries a numeric code after a backtick, and the key handlers parse it with Val
' to look up products, choose the next field to focus and filter queries. F2 in the product combo
' or the driver bata box loads active project-9 rate rows into the DataProduct grid, then fills
' each row's Places column from RatePlaces. CmdAdd clears the fields through cls before a new
' entry starts at the scheme combo.
Imports System.Data.SqlClient

Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to these buttons.
    ''' </summary>
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label

    Private Sub FrmVehicleRateMaster_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' KeyPreview lets the form see key events before the focused control does.
        Me.Width = 1020 : Me.Height = 685 : Me.Left = 0 : Me.Top = 0 : Me.KeyPreview = True
    End Sub
    Private Sub FrmVehicleRateMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Width = 1020 : Me.Height = 685 : Me.Left = 0 : Me.Top = 0 : Me.KeyPreview = True
        ' FillComboBox1 returns the combo it filled, so the result is assigned back to the same
        ' field.
        CboScheme = FillComboBox1(CboScheme, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) order by Name", MainCon, "", 1)
        ' Starts the date check in SkTimer_Tick.
        SkTimer.Enabled = True
    End Sub
    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        ' Highlights the combo while it has focus.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Takes the code after the backtick, so "Car ` 12" yields 12. With no backtick InStr
            ' gives 0 and Mid starts at the first character, so Val reads the name, usually 0, and
            ' the entry is rejected.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) = 0 Then MsgBox("Invalid Vehicle Name") : Exit Sub
            Dim CmdS As SqlDataReader = SKDATA("Select * from Product where procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon)
            If Not CmdS.Read Then CmdS.Close() : MsgBox("Invalid Vehicle Name") : Exit Sub
            ' Passengers is copied from the product's pieces field. The text box blocks typing, so
            ' this lookup is its only source.
            TxtPassengers.Text = Val(CmdS!pieces & "")
            CmdS.Close()
            ' Scheme codes 3 and 4 send focus to the place combo. All other schemes go to the
            ' free-hours box.
            If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) = 3 Or Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) = 4 Then
                CboPlace.Focus()
            Else
                TxtFreeHours.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the product list with the same query used at load.
            CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)  order by Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Scon As New SqlConnection, Dad As SqlDataAdapter
            Dim SQl As String, Ds As DataSet, I As Integer
            Scon.ConnectionString = MainStr : Scon.Open()
            ' The literal '' column gives the grid an empty Places column that the row loop fills
            ' later. Rows are limited to project 9 and to rows whose de flag is not 'Y'.
            SQl = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            ' The scheme filter is added only if the user answers Yes and the scheme combo holds a
            ' positive code. The product filter below needs no prompt.
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "M.Raman") = vbYes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then SQl = SQl & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
            End If
            If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then SQl = SQl & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
            SQl = SQl & " order by VehicleName,Km,FreeHours "
            Dad = New SqlDataAdapter(SQl, Scon) : Ds = New DataSet
            ' The table name ends with Node_Id, and the same name is used again when binding.
            Dad.Fill(Ds, "SKVehRateMaster" & Node_Id)
            Scon.Close()
            With DataProduct
                ' Setting the source to Nothing and the columns to zero removes columns left by an
                ' earlier load before the grid is bound again.
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = Ds.Tables("SKVehRateMaster" & Node_Id)
                ' Columns 0 to 2 are the vehicle name, scheme name and places, in the order the
                ' query returns them.
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                For I = 0 To .RowCount - 1
                    ' SQl is reused here to build the place list for the current row.
                    SQl = ""
                    ' Places come from RatePlaces, matched on the row's RateSchemeCode, skipping
                    ' rows flagged 'Y'. For example, rows "ooty" and "kodai" give "OOTY,KODAI".
                    Dim CmdP As SqlDataReader = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While CmdP.Read
                        If Trim(SQl) <> "" Then SQl = SQl & ","
                        SQl = SQl & UCase(Trim(CmdP!places & ""))
                    End While : CmdP.Close()
                    .Item("Places", I).Value = Trim(SQl)
                Next
                .Refresh() : .Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Str is late-bound, so this works for any control with a backcolor property. Pattern 1 is
    ''' aqua, 2 is RGB 255,224,192 and any other value is white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else : Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
	Private Sub cls()
        ' ListView.Clear removes the columns as well as the items, so the single Place Name column
        ' is added back.
        With LstAdd : .Items.Clear() : .Clear() : .Columns.Add("Place Name", 550) : End With
        TxtAmountAc.Text = "" : TxtAmountNonAc.Text = "" : TxtCode.Text = "" : TxtDriverBata.Text = "" : TxtFreeHours.Text = "" : TxtExcessAmtHrsAc.Text = ""
        TxtExcessAmtHrsNonAc.Text = "" : TxtExcessAmtKMAc.Text = "" : TxtExcessAmtKMNonAc.Text = "" : TxtOilKM.Text = "" : TxtPassengers.Text = ""
        TxtRateKMAc.Text = "" : TxtRateKMNonAc.Text = "" : TxtToKM.Text = "" : TxtWaitHrs.Text = ""
    End Sub
	Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so its state is kept when it is shown again.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passes CmdExit as the sender so the exit runs the same way as a button click.
        CmdExit_Click(CmdExit, e)
    End Sub
	Public Sub New()
		InitializeComponent()
		' Setting MdiParent makes the form open inside MainForm.
		Me.MdiParent = MainForm
		MainForm.Show()
	End Sub
	Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When the from-date is later than the to-date, the timer stops, a message is shown and
        ' End stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' cls runs first so every field is empty when entry starts at the scheme combo.
        cls() : EntMode = 1 : CboScheme.Focus()
    End Sub
    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub
    Private Sub TxtPassengers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassengers.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPassengers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPassengers.KeyDown
        ' KeyDown and KeyPress are both marked handled, so typed characters never reach the box.
        e.Handled = True
    End Sub
    Private Sub TxtPassengers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPassengers.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtDriverBata_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDriverBata.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDriverBata_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDriverBata.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Scheme code 2 goes next to the waiting-hours box. Other schemes go to the non-AC
            ' excess-per-km box.
            If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) = 2 Then
                TxtWaitHrs.Focus()
            Else
                TxtExcessAmtKMNonAc.Focus()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            Dim Scon As New SqlConnection, Dad As SqlDataAdapter
            Dim SQl As String, Ds As DataSet, I As Integer
            Scon.ConnectionString = MainStr : Scon.Open()
            SQl = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            If MsgBox("Scheme Filter", MsgBoxStyle.YesNo, "M.Raman") = vbYes Then
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) > 0 Then SQl = SQl & " and s.schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)))
            End If
            ' Unlike the product combo's F2, this search asks before adding the product filter as
            ' well.
            If MsgBox("Product Filter", MsgBoxStyle.YesNo, "M.Raman") = vbYes Then
                If Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then SQl = SQl & " and s.procode=" & Val(Trim(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)))
            End If
            ' A positive driver bata value narrows the results to rows with that exact amount.
            If Val(TxtDriverBata.Text) > 0 Then SQl = SQl & " and S.DriverBata=" & Val(TxtDriverBata.Text)
            SQl = SQl & " order by VehicleName,Km,FreeHours "
            Dad = New SqlDataAdapter(SQl, Scon) : Ds = New DataSet
            Dad.Fill(Ds, "SKVehRateMaster" & Node_Id)
            Scon.Close()
            With DataProduct
                .DataSource = Nothing
                .ColumnCount = 0
                .DataSource = Ds.Tables("SKVehRateMaster" & Node_Id)
                .Columns(0).Width = 300
                .Columns(1).Width = 150
                .Columns(2).Width = 150
                For I = 0 To .RowCount - 1
                    SQl = ""
                    Dim CmdP As SqlDataReader = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")), MainCon)
                    While CmdP.Read
                        If Trim(SQl) <> "" Then SQl = SQl & ","
                        SQl = SQl & UCase(Trim(CmdP!places & ""))
                    End While : CmdP.Close()
                    .Item("Places", I).Value = Trim(SQl)
                Next
                .Refresh() : .Focus()
            End With
        ElseIf Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 4 Then
            e.Handled = True
        End If
    End Sub
	Private Sub LinkLblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' The clear link resets the form the same way the Add button does.
		CmdAdd_Click(CmdAdd, e)
    End Sub
End Class
