' Maintains purchase rates in PurRateMaster, one per vendor party and material, through a
' keyboard-driven form. The party, material and Active pickers hold text of the form "name`code",
' and every handler reads the numeric code after the backtick. Pressing Enter walks the fields in
' turn, checks each one, and the Enter on Active calls save. save inserts a row when EntMode is 1
' and updates the selected row when it is 2. CmdView_Click reloads the grid, and pressing Enter on
' a grid row copies that row into the editors and switches EntMode to 2.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmPurchaseRateMaster
    ''' <summary>
    ''' Loop index for the branch loop in save's edit path; CmdView_Click declares its own local R
    ''' that hides this one.
    ''' </summary>
    Dim R As Integer
    ''' <summary>
    ''' Entry mode shared by the handlers: 1 means adding (set by CmdAdd_Click and Escape in the
    ''' grid), 2 means editing (set by Enter in the grid). save and CboMeterial_KeyDown branch on
    ''' it, and save only asks for confirmation in modes 1 and 2.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' Holds the Yes/No answer from save's confirmation box; inside each save branch a local
    ''' SqlConnection with the same name hides it.
    ''' </summary>
    Dim SkCon As String
    ''' <summary>
    ''' In add mode these build the INSERT column list and value list side by side; in edit mode
    ''' StrColumn holds the whole UPDATE statement.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' Re-applies the fixed size and key preview every time the form is activated, and starts
    ''' SkTimer.
    ''' </summary>
    Private Sub FrmPurchaseRateMaster_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 700
        Me.KeyPreview = True
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Closing shows MainForm's picture again, clears the VFrmPurchaseRateMaster flag and calls
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub FrmPurchaseRateMaster_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmPurchaseRateMaster = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmPurchaseRateMaster_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 700
        Me.KeyPreview = True

        ' Active always offers YES and NO; save stores only the first letter, so the column
        ' receives Y or N.
        CboActive.Items.Clear()
        CboActive.Items.Add("YES")
        CboActive.Items.Add("NO")
        CboActive.Text = CboActive.Items(0)
        ' Only active materials flagged PurchaseReturn='Y' and vendor customers not marked de='Y'
        ' are offered.
        CboMeterial = FillComboBox(CboMeterial, "Select SubProName Name, SubCode Code from SubProduct where isnull(active,'')<>'N' and isnull(PurchaseReturn,'')='Y' order by Name", MainCon, "")
        CmbParty = FillComboBox(CmbParty, "Select CusName Name, CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(category,'') in ('VENDOR') order by Name", MainCon, "")
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the vendor list, and the F4 keystroke then opens the drop-down.
            CmbParty = FillComboBox(CmbParty, "Select CusName Name, CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(category,'') in ('VENDOR') order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Enter Then
            ' Takes the text after the backtick as the code: "Stone`12" gives 12. Without a
            ' backtick InStr returns 0, so the whole text is parsed and a plain name gives 0 and
            ' is rejected.
            If Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) <= 0 Then
                MsgBox("Invalid Party Name")
                Exit Sub
            Else
                CboMeterial.Focus()
            End If
        End If
    End Sub

 
    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Switches to add mode and clears the pit and code fields; the party, material and rate text
    ''' is left as it was.
    ''' </summary>
    Private Sub CmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        CboBit.Text = ""
        Txtcode.Text = ""
        CboActive.Text = CboActive.Items(0)
        CmbParty.Focus()
    End Sub

    Private Sub CboBit_Enter(sender As Object, e As System.EventArgs) Handles CboBit.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 loads the pit list; Enter accepts only an active PitMaster code after a backtick. save
    ''' does not read CboBit.
    ''' </summary>
    Private Sub CboBit_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboBit.KeyDown
        Dim HDsr As SqlDataReader
        If e.KeyCode = Keys.F1 Then
            CboBit = FillComboBox1(CboBit, "Select PitName Name, PitCode Code from PitMaster where isnull(active,'')<>'N' order by PitName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Unlike the party check, this one needs a backtick to be present at all.
            If InStr(Trim(CboBit.Text), "`") <= 0 Then
                MsgBox("Invalid PitName")
                Exit Sub
            End If
            ' A text such as "Pit`x" passes the backtick check, but Val gives 0 here, so the
            ' lookup normally finds no row.
            HDsr = SKDATA("Select * from PitMaster where PitCode=" & Val(Mid(Trim(CboBit.Text), InStr(Trim(CboBit.Text), "`") + 1)) & " and isnull(Active,'')<>'N' ", MainCon)
            If HDsr.Read Then
                HDsr.Close()
                CmbParty.Focus()
            Else
                HDsr.Close()
                MsgBox("Invalid PitName")
            End If
        Else
        End If
    End Sub

    Private Sub TxtRate_Enter(sender As Object, e As System.EventArgs) Handles TxtRate.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero, negative or non-numeric rate leaves the focus on TxtRate.
            If Val(TxtRate.Text) > 0 Then
                CboActive.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRate_Leave(sender As Object, e As System.EventArgs) Handles TxtRate.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtRate.TextChanged
    End Sub

   
    Private Sub CboActive_Enter(sender As Object, e As System.EventArgs) Handles CboActive.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboActive_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboActive.KeyDown
        ' Enter on the Active field is the only path in this class that calls save.
        If e.KeyCode = Keys.Enter Then
            Call save()
        End If
    End Sub

    ''' <summary>
    ''' Checks the inputs, asks for confirmation and then writes one PurRateMaster row inside its
    ''' own transaction. On success it refreshes the grid and resets the form to add mode.
    ''' </summary>
    Private Sub save()
        Dim HDsr As SqlDataReader
        ' The checks run in this order: edit mode without a code, rate, material, party. The first
        ' one that fails shows a message and returns, and nothing is written.
        If EntMode = 2 And Val(Txtcode.Text) = 0 Then
            MsgBox("Invalid Input")
            Exit Sub
        ElseIf Val(TxtRate.Text) <= 0 Then
            MsgBox("Invalid Rate")
            TxtRate.Focus()
            Exit Sub
        ElseIf Val(Mid(Trim(CboMeterial.Text), InStr(Trim(CboMeterial.Text), "`") + 1)) <= 0 Then
            MsgBox("Invalid Meterial")
            CboMeterial.Focus()
            Exit Sub
        ElseIf Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Party Name")
            CmbParty.Focus()
            Exit Sub
        ElseIf EntMode = 1 Then
            SkCon = MsgBox("Do You Want Add Record", vbQuestion + vbYesNo, "Lantalor Question?")
        ElseIf EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit Record", vbQuestion + vbYesNo, "Lantalor Question?")
        End If

        If SkCon = vbYes Then
            If EntMode = 1 Then
                StrColumn = "CusCode,"
                ' The party and material codes are written unquoted as numbers after being parsed
                ' from the text behind the backtick.
                StrInsert = "" & Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboMeterial.Text, InStr(Trim(CboMeterial.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "Active,"
                ' Takes the first character of the Active text, so "YES" becomes Y and "NO"
                ' becomes N.
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(Trim(CboActive.Text), 1, 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Rate,"
                ' Writes the rate with two decimals, for example 12.5 becomes 12.50.
                StrInsert = StrInsert & "" & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                ' The time is built without zero padding, so 9:05:03 is stored as "9:5:3".
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "',"
                StrColumn = StrColumn & "RateCode"

                ' From here on any runtime error jumps to Err1, where a non-empty Err.Description
                ' marks the failure.
                On Error GoTo Err1

                ' Picks the lowest unused RateCode by probing upward from 1. If codes 1, 2 and 4
                ' exist, the result is 3, so gaps left by deleted codes are reused.
                Txtcode.Text = 1
                While (1 = 1)
                    HDsr = SKDATA("Select * from PurRateMaster where RateCode=" & Val(Txtcode.Text), MainCon)
                    If HDsr.Read = False Then
                        Exit While
                    Else
                        HDsr.Close()
                        Txtcode.Text = Val(Txtcode.Text) + 1
                    End If
                End While
                ' The loop exits with the last probe's reader still open, so it is closed here.
                If HDsr.IsClosed = False Then
                    HDsr.Close()
                End If

                Dim SkCon As New SqlConnection(MainStr)
                SkCon.Open()
                ' A throwaway reader on sysobjects is opened and closed on the new connection
                ' before the transaction starts.
                Dim SkCmd As New SqlCommand("Select * from sysobjects", SkCon)
                Dim HDSR1 As SqlDataReader = SkCmd.ExecuteReader
                If HDSR1.IsClosed = False Then
                    HDSR1.Close()
                End If
                Dim SkTrans As SqlTransaction = SkCon.BeginTransaction
                SkCmd.Transaction = SkTrans

                ' The RateCode goes last in the value list to match "RateCode" at the end of
                ' StrColumn.
                StrInsert = StrInsert & "" & Val(Txtcode.Text)

                SkCmd.CommandText = "insert into PurRateMaster(" & StrColumn & ") values (" & StrInsert & ")"
                SkCmd.ExecuteNonQuery()
' Normal flow also falls through to this label, so an empty Err.Description is what tells success
' apart from failure.
Err1:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    ' If the error came before BeginTransaction, SkTrans is still Nothing and no
                    ' rollback is attempted.
                    If SkTrans IsNot Nothing Then SkTrans.Rollback()
                    CboActive.Focus()
                Else
                    SkTrans.Commit()
                    MsgBox("Saved", vbInformation + vbMsgBoxSetForeground, "LantaLor Message")
                    ' After the commit the grid is reloaded and the form goes back to add mode.
                    Call CmdView_Click(CmdView, SKClick)
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
                If SkCon IsNot Nothing Then SkCon.Close()
            ElseIf EntMode = 2 Then

                ' The update sets party, material and Active and clears Transfered, which the add
                ' path never sets.
                StrColumn = "update PurRateMaster set CusCode="
                StrColumn = StrColumn & "" & Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "SubCode="
                StrColumn = StrColumn & "" & Val(Trim(Mid(CboMeterial.Text, InStr(Trim(CboMeterial.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "Active="
                StrColumn = StrColumn & "'" & Replace(Trim(Mid(Trim(CboActive.Text), 1, 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Transfered='',"
                Dim da As New SqlDataAdapter
                Dim cb As New SqlCommandBuilder
                Dim dt As New DataTable
                Dim Mycon As New SqlConnection
                Dim t As String
                Mycon.ConnectionString = MainStr
                Mycon.Open()
                t = ""
                dt = New DataTable
                da = New SqlDataAdapter("Select * from branch Order by BranchCode", Mycon)
                cb = New SqlCommandBuilder(da)
                da.Fill(dt)
                Mycon.Close()
                ' Adds a cleared BRn column for every branch with a non-zero code. Branches 1 and
                ' 3 give "BR1='',BR3='',", which needs a matching column in PurRateMaster for each
                ' branch.
                For R = 0 To dt.Rows.Count - 1
                    If (Val(dt.Rows(R)("BranchCode") & "")) <> 0 Then
                        t = t & "BR" & Val(dt.Rows(R)("BranchCode") & "") & "='',"
                    End If
                Next
                StrColumn = StrColumn & "" & t
                StrColumn = StrColumn & "Rate="
                StrColumn = StrColumn & "" & Format(Val(TxtRate.Text), "0.00") & ","
                ' Edits are marked with Edi='Y' plus the edit date, the unpadded time and the
                ' staff name, separate from the updated/uptime/upstaff columns set on insert.
                StrColumn = StrColumn & "Edi='Y',Edidated="
                StrColumn = StrColumn & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Editime="
                StrColumn = StrColumn & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "Edistaff="
                StrColumn = StrColumn & "'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "'"

                ' Errors in the edit path jump to Err2, which uses the same Err.Description test
                ' as Err1.
                On Error GoTo Err2

                Dim SkCon As New SqlConnection(MainStr)
                SkCon.Open()
                Dim SkCmd As New SqlCommand("Select * from sysobjects", SkCon)
                Dim HDSR1 As SqlDataReader = SkCmd.ExecuteReader
                If HDSR1.IsClosed = False Then
                    HDSR1.Close()
                End If
                Dim SkTrans As SqlTransaction = SkCon.BeginTransaction
                SkCmd.Transaction = SkTrans
                ' RateCode comes from Txtcode, which only Msf_KeyDown fills in edit mode.
                StrColumn = StrColumn & " where RateCode=" & Val(Txtcode.Text)
                SkCmd.CommandText = StrColumn
                SkCmd.ExecuteNonQuery()
Err2:
                ' On failure the transaction is rolled back and the method returns, leaving the
                ' form in edit mode with the entered values kept.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If SkTrans IsNot Nothing Then SkTrans.Rollback()
                    SkCon.Close()
                    Exit Sub
                Else
                    SkTrans.Commit()
                    SkCon.Close()
                    MsgBox("Edit Sucessfully", vbInformation + vbMsgBoxSetForeground, "LantaLor Message")
                    Call CmdView_Click(CmdView, SKClick)
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
            End If

        End If
    End Sub

    Private Sub Txtcode_Enter(sender As Object, e As System.EventArgs) Handles Txtcode.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub Txtcode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Txtcode.KeyDown
        ' Every key is swallowed, so Txtcode only changes when code sets it.
        e.Handled = True
    End Sub

    Private Sub Txtcode_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Txtcode.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txtcode_Leave(sender As Object, e As System.EventArgs) Handles Txtcode.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Txtcode_TextChanged(sender As System.Object, e As System.EventArgs) Handles Txtcode.TextChanged
    End Sub

    ''' <summary>
    ''' Exit only minimises the form and restores MainForm's picture, so FormClosed and its flag
    ''' reset do not run here.
    ''' </summary>
    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Loads the grid from a UNION of two selects. The first gives one row per active rate; the
    ''' second gives one summary row per material with only Meterials and SubCode filled in.
    ''' </summary>
    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim Mycon As New SqlConnection
        Dim S As String
        Dim R As Integer

        Mycon.ConnectionString = MainStr
        Mycon.Open()
        ' PurRate joins the material's total active rate, cast to char(20) and padded, with the
        ' SubCode and the material name; for example rates 10 and 15 on material 7 give "25"
        ' padded, then "7", then the name.
        S = "Select Null PitName,(Select Top 1 SubProName from SubProduct where SubCode=P.SubCode) Meterials,cast((select sum(Rate) from PurRateMaster where isnull(active,'')<>'N' and SubCode=p.SubCode) as char(20)) + cast(SubCode as varchar(20)) + (Select Top 1 SubProName from SubProduct where SubCode=P.SubCode) PurRate,(Select Top 1 CusName from Customer where CusCode=P.CusCode) PartyName,Null Trip,Rate,Null BillRate,Active,RateCode,Rno,Null PitCode,CusCode,SubCode from PurRateMaster P where isnull(active,'')<>'N' "
        ' The material filter is added to each half separately, so the rate rows and the summary
        ' rows stay in step.
        If ChkFilter.Checked = True Then
            If Trim(CboMeterial.Text) <> "" Then
                S = S & " AND P.subcode =" & Val(Mid(Trim(CboMeterial.Text), InStr(Trim(CboMeterial.Text), "`") + 1)) & " "
            End If
        End If
        S = S & " union all Select Null PitName,(Select Top 1 SubProName from SubProduct where SubCode=P.SubCode) Meterials,Null PurRate,Null PartyName,Null Trip,Null Rate,Null BillRate,Null Active,Null RateCode,Null Rno,Null PitCode,Null CusCode,SubCode from PurRateMaster P where isnull(active,'')<>'N' "
        If ChkFilter.Checked = True Then
            If Trim(CboMeterial.Text) <> "" Then
                S = S & " AND P.subcode =" & Val(Mid(Trim(CboMeterial.Text), InStr(Trim(CboMeterial.Text), "`") + 1)) & " "
            End If
        End If
        ' The GROUP BY belongs only to the second select, which collapses that half to one row per
        ' SubCode.
        S = S & " group by SubCode "
        ' SQL Server sorts NULL lowest, so with PartyName descending each material's summary row
        ' comes after its rate rows.
        S = S & " order by Meterials,SubCode asc, PartyName desc"

        da = New SqlDataAdapter(S, Mycon)
        ds = New DataSet
        ' The table is named with Node_Id appended, and the grid is bound to that same name.
        da.Fill(ds, "SKPurRateMaster" & Node_Id)
        Mycon.Close()

        ' Fixed column positions: 0 PitName hidden, 1 Meterials, 2 PurRate, 3 PartyName, 4 Trip
        ' hidden, 5 Rate, 6 BillRate hidden, 7 Active. Columns 8 onward (RateCode, Rno, PitCode,
        ' CusCode, SubCode) stay bound but hidden for Msf_KeyDown to read.
        With Msf
            .Cols.Fixed = 0
            .DataSource = Nothing
            .DataSource = ds.Tables("SKPurRateMaster" & Node_Id)
            .Cols(0).Visible = False
            .Cols(1).Width = 250
            .Cols(2).Width = 100
            .Cols(3).Width = 400
            .Cols(4).Visible = False
            .Cols(5).Width = 100
            .Cols(6).Visible = False
            .Cols(7).Width = 100
            For R = 8 To .Cols.Count - 1
                .Cols(R).Visible = False
            Next
            ' Free merging on the material and PurRate columns joins adjacent cells with equal
            ' values, grouping a material's rows visually.
            Msf.AllowMerging = AllowMergingEnum.Free
            Msf.Cols(1).AllowMerging = True
            Msf.Cols(1).TextAlign = TextAlignEnum.LeftCenter
            Msf.Cols(2).AllowMerging = True
            Msf.Cols(2).TextAlign = TextAlignEnum.LeftCenter
            .Refresh()
        End With
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub CboMeterial_Enter(sender As Object, e As System.EventArgs) Handles CboMeterial.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboMeterial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMeterial.KeyDown
        Dim HDsr As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' The check runs when Enter is pressed on the material. If the party field does not
            ' yet hold a valid code, CusCode becomes 0 in the duplicate query.
            If Val(Mid(Trim(CboMeterial.Text), InStr(Trim(CboMeterial.Text), "`") + 1)) <= 0 Then
                MsgBox("Invalid Meterial")
                Exit Sub
            Else
                ' Rejects a second active rate for the same party and material; in edit mode the
                ' row being edited is excluded by its RateCode.
                If EntMode = 1 Then
                    HDsr = SKDATA("Select * from PurRateMaster where SubCode=" & Val(Mid(Trim(CboMeterial.Text), InStr(Trim(CboMeterial.Text), "`") + 1)) & " and CusCode=" & Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & " and isnull(Active,'')<>'N' ", MainCon)
                Else
                    HDsr = SKDATA("Select * from PurRateMaster where SubCode=" & Val(Mid(Trim(CboMeterial.Text), InStr(Trim(CboMeterial.Text), "`") + 1)) & " and CusCode=" & Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & " and isnull(Active,'')<>'N' and RateCode<>" & Val(Txtcode.Text), MainCon)
                End If
                If HDsr.Read Then
                    MsgBox("Already Found this Party and Meteril Name in the Rate Master")
                    HDsr.Close()
                    CboMeterial.Focus()
                Else
                    HDsr.Close()
                    TxtRate.Focus()
                End If
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            CboMeterial = FillComboBox(CboMeterial, "Select SubProName Name, SubCode Code from SubProduct where isnull(active,'')<>'N' and isnull(PurchaseReturn,'')='Y' order by Name", MainCon, "")
        Else
        End If
    End Sub

    Private Sub CboActive_Leave(sender As Object, e As System.EventArgs) Handles CboActive.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboActive_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboActive.SelectedIndexChanged
    End Sub

    Private Sub CboBit_Leave(sender As Object, e As System.EventArgs) Handles CboBit.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboBit.SelectedIndexChanged
    End Sub

    Private Sub TxtBillRate_Enter(sender As Object, e As System.EventArgs) Handles TxtBillRate.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBillRate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtBillRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same rule as TxtRate: only a positive bill rate moves focus on; save does not read
            ' TxtBillRate.
            If Val(TxtBillRate.Text) > 0 Then
                CboActive.Focus()
            End If
        End If
    End Sub

    Private Sub CboMeterial_Leave(sender As Object, e As System.EventArgs) Handles CboMeterial.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillRate_Leave(sender As Object, e As System.EventArgs) Handles TxtBillRate.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Colours a control: 1 aqua on focus, 2 light peach, any other value white. The property is
    ''' set late-bound, so the argument must expose a BackColor property.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim Row As Integer
        If e.KeyCode = Keys.Escape Then
            ' Escape switches to add mode but keeps whatever the editors hold, so the next save
            ' inserts those values as a new row.
            EntMode = 1
        ElseIf e.KeyCode = Keys.Enter Then
            With Msf
                Row = .Row
                ' Rebuilds the "name`code" text so the existing backtick parsing recovers the
                ' codes from the row.
                CmbParty.Text = Trim(.Item(Row, "PartyName") & "") & "`" & Val(.Item(Row, "CusCode") & "")
                ' On a summary row RateCode is NULL, so Txtcode becomes 0 and save in edit mode
                ' stops with "Invalid Input".
                Txtcode.Text = Val(Trim((.Item(Row, "RateCode") & "")))
                TxtRate.Text = Val(Trim(.Item(Row, "Rate") & ""))
                CboMeterial.Text = Trim(.Item(Row, "Meterials") & "") & "`" & Val(.Item(Row, "SubCode"))
                CboActive.Text = CboActive.Items(0)
                ' Active defaults to YES and switches to NO only when the stored flag is N.
                If UCase(Trim(.Item(Row, "Active") & "")) = "N" Then
                    CboActive.Text = CboActive.Items(1)
                End If

                EntMode = 2
                CmbParty.Focus()
            End With
        End If
    End Sub

    Private Sub TxtTrip_Enter(sender As Object, e As System.EventArgs) Handles TxtTrip.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the trip field moves straight to the rate; save does not read TxtTrip.
    ''' </summary>
    Private Sub TxtTrip_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTrip.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRate.Focus()
        End If
    End Sub

    Private Sub TxtTrip_Leave(sender As Object, e As System.EventArgs) Handles TxtTrip.Leave
        Call BackColorSk(sender, 0)
    End Sub
   
    ''' <summary>
    ''' A click on the grid does nothing; rows are selected with Enter in Msf_KeyDown.
    ''' </summary>
    Private Sub Msf_Click(sender As System.Object, e As System.EventArgs) Handles Msf.Click
      
    End Sub
End Class
