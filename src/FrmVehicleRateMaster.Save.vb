' Saves vehicle rate entries and drives this form's scheme combo. Save reads numeric codes from
' combo text after a backtick and validates them. It then builds matching column and value lists
' in StrColumn and StrInsert and picks a RateCode. In one transaction it marks older matching rows
' deleted and inserts the new row. CboScheme_KeyDown enables the rate fields that suit the chosen
' scheme on Enter, refills the combo on F1, and on F2 lists active rates in DataProduct with a
' Places column built per row.
Imports System.Data.SqlClient

Partial Public Class FrmVehicleRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the form, asks for confirmation and writes one VehicleRateMaster row; on success
    ''' it refreshes the view and resets the form through the CmdView and CmdAdd click handlers.
    ''' </summary>
    Private Sub Save()
        ' The code is whatever follows the first backtick: for "Local`3", InStr gives 6, Mid
        ' starts at 7 and Val yields 3. With no backtick InStr returns 0, Mid starts at 1, and
        ' text such as "Local" gives 0 and is rejected.
        If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Scheme")
            CboScheme.Focus()
            Exit Sub
        End If
        ' Scheme code 4 must not carry a driver bata amount, so any non-zero value stops the save.
        If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 4 And Val(Me.TxtDriverBata.Text) <> 0 Then
            MsgBox("Not Allow Driver Bata in This Scheme")
            Me.TxtDriverBata.Focus()
            Exit Sub
        End If

        If Val(Mid(Trim(Me.CboProduct.Text), InStr(Trim(Me.CboProduct.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Vehicle Name")
            Me.CboProduct.Focus()
            Exit Sub
        End If
        Dim Sqlconn As SqlConnection, Trans As SqlTransaction, SqlCmd As SqlCommand, SqlRd As SqlDataReader, I As Integer
        Dim Msg As String

        ' When EntMode is neither 1 nor 2 no prompt is shown, Msg stays unset, the Yes test below
        ' fails and nothing is saved.
        If EntMode = 1 Then Msg = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fabrikam Question?")
        If EntMode = 2 Then Msg = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fabrikam Question?")
        If Msg = vbYes Then
            ' Each column name is appended together with its value, so the two lists must stay in
            ' the same order. RateCode is last and has no trailing comma because its value is
            ' appended only after the code is chosen.
            StrColumn = "Procode,"
            StrInsert = Val(Trim(Mid(CboProduct.Text, InStr(Trim(Me.CboProduct.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Subcode,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Passengers,"
            StrInsert = StrInsert & Format(Val(Me.TxtPassengers.Text), "0.0") & ","
            StrColumn = StrColumn & "KM,"
            StrInsert = StrInsert & Format(Val(Me.TxtToKM.Text), "0.00") & ","
            StrColumn = StrColumn & "FreeHours,"
            ' For scheme 2 the TxtFreeHours box holds the start amount (KeyDown relabels it "Start
            ' Amt"), so its value goes to StartAmt and FreeHours gets 0. Every other scheme does
            ' the reverse.
            If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                StrInsert = StrInsert & "0,"
            Else
                StrInsert = StrInsert & Format(Val(Me.TxtFreeHours.Text), "0.00") & ","
            End If
            StrColumn = StrColumn & "StartAmt,"
            If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                StrInsert = StrInsert & Format(Val(Me.TxtFreeHours.Text), "0.00") & ","
            Else
                StrInsert = StrInsert & "0,"
            End If
            StrColumn = StrColumn & "RatePerKMAc,"
            StrInsert = StrInsert & Format(Val(Me.TxtRateKMAc.Text), "0.00") & ","
            StrColumn = StrColumn & "RatePerKMNonAc,"
            StrInsert = StrInsert & Format(Val(Me.TxtRateKMNonAc.Text), "0.00") & ","
            StrColumn = StrColumn & "AmountAC,"
            StrInsert = StrInsert & Format(Val(Me.TxtAmountAc.Text), "0.00") & ","
            StrColumn = StrColumn & "AmountNonAC,"
            StrInsert = StrInsert & Format(Val(Me.TxtAmountNonAc.Text), "0.00") & ","
            StrColumn = StrColumn & "ExAmtAcPerKM,"
            StrInsert = StrInsert & Format(Val(Me.TxtExcessAmtKMAc.Text), "0.00") & ","
            StrColumn = StrColumn & "ExAmtNonAcPerKM,"
            StrInsert = StrInsert & Format(Val(Me.TxtExcessAmtKMNonAc.Text), "0.00") & ","
            StrColumn = StrColumn & "ExAmtAcPerHrs,"
            StrInsert = StrInsert & Format(Val(Me.TxtExcessAmtHrsAc.Text), "0.00") & ","
            StrColumn = StrColumn & "ExAmtNonAcPerHrs,"
            StrInsert = StrInsert & Format(Val(Me.TxtExcessAmtHrsNonAc.Text), "0.00") & ","
            StrColumn = StrColumn & "OilKM,"
            StrInsert = StrInsert & Format(Val(Me.TxtOilKM.Text), "0.00") & ","
            StrColumn = StrColumn & "DriverBata,"
            StrInsert = StrInsert & Format(Val(Me.TxtDriverBata.Text), "0.00") & ","
            StrColumn = StrColumn & "WaitingAmtPerHrs,"
            StrInsert = StrInsert & Format(Val(Me.TxtWaitHrs.Text), "0.00") & ","
            StrColumn = StrColumn & "ProjectCode,"
            ' ProjectCode is fixed at 9, the same value the F2 listing filters on, so rows saved
            ' here show up there.
            StrInsert = StrInsert & "9,"
            StrColumn = StrColumn & "Active,"
            StrInsert = StrInsert & "'Y',"
            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & Val(conset.upstaff) & ","
            StrColumn = StrColumn & "updated,"
            ' The date is written as quoted dd/MMM/yyyy text, and the time is built from unpadded
            ' parts, so 9:05:03 is stored as '9:5:3'.
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "SchemeCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RateSchemeCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CboPlace.Text, InStr(Trim(CboPlace.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RateCode"
            ' A new record takes the lowest RateCode with no row at all, deleted rows included. If
            ' codes 1, 2 and 4 exist, the loop stops at 3.
            If EntMode = 1 Then
                I = 1
                Do
                    SqlRd = SKDATA("Select * from VehicleRateMaster where RateCode=" & I & "", MainCon)
                    If SqlRd.Read = False Then Exit Do
                    I = I + 1
                    If SqlRd.IsClosed = False Then SqlRd.Close()
                Loop
                ' After Exit Do the reader from the last failed lookup is still open, so it is
                ' closed here.
                If SqlRd.IsClosed = False Then SqlRd.Close()
            Else
                ' Edit mode keeps the code of the record being edited and refuses to continue
                ' without one.
                I = Val(lblSubcode.Text)
                If Val(I) = 0 Then MsgBox("Invalid Rate Code") : Exit Sub
            End If

            ' Any failure from here jumps to Herr. Success also falls through to Herr, so the
            ' blank or non-blank Err.Description decides between commit and rollback.
            On Error GoTo Herr
            Sqlconn = New SqlConnection(MainStr)
            Sqlconn.Open()
            ' SqlCmd is bound to this connection and reused for every statement below. Its first
            ' reader is closed before BeginTransaction so the connection is free for the
            ' transaction.
            SqlCmd = New SqlCommand("Select * from sysobjects", Sqlconn)
            SqlRd = SqlCmd.ExecuteReader
            If SqlRd.IsClosed = False Then SqlRd.Close()
            Trans = Sqlconn.BeginTransaction
            ' SqlClient requires each command on a connection with a pending transaction to be
            ' enlisted in it, so all later statements run inside Trans.
            SqlCmd.Transaction = Trans
            StrInsert = StrInsert & Val(I)
            ' When editing, the existing active row with this RateCode is soft-deleted. The insert
            ' below reuses the same code, so the old row stays as history marked De='Y'.
            If EntMode = 2 Then
                SqlCmd.CommandText = "Update VehicleRateMaster set De='Y',DeStaff=" & Val(conset.upstaff) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where  isnull(de,'')<>'Y' and RateCode=" & Val(I) & ""
                SqlCmd.ExecuteNonQuery()
            End If
            ' Any row with the same vehicle, scheme and KM is stamped deleted, so the insert
            ' replaces the active rate for that combination instead of duplicating it. Rows that
            ' are already deleted are restamped too, because this filter does not check De.
            SqlCmd.CommandText = "Update VehicleRateMaster set De='Y',DeStaff=" & Val(conset.upstaff) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(Me.CboProduct.Text), "`") + 1))) & " and Schemecode=" & Val(Trim(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))) & " and KM=" & Val(Me.TxtToKM.Text) & ""
            SqlCmd.ExecuteNonQuery()
            SqlCmd.CommandText = "insert into VehicleRateMaster(" & StrColumn & ") values (" & StrInsert & ")"
            SqlCmd.ExecuteNonQuery()
Herr:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' Trans is still Nothing if the error happened before BeginTransaction, for
                ' example while opening the connection.
                If Not Trans Is Nothing Then Trans.Rollback()
            Else
                Trans.Commit()
                MsgBox("VEHICLE RATE MASTER SAVED ", vbInformation + vbMsgBoxSetForeground, "J.Doe")
                CmdView_Click(Me.CmdView, SKClick)
                CmdAdd_Click(Me.CmdAdd, SKClick)
            End If
            ' Reached on both success and failure, so the connection is closed either way.
            If Not Sqlconn Is Nothing Then Sqlconn.Close()
        End If
    End Sub


    Private Sub TxtCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCode.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Marks each key as handled. With the KeyPress handler below also handling characters, typed
    ''' input does not reach TxtCode.
    ''' </summary>
    Private Sub TxtCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCode.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCode.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter applies the chosen scheme's layout and moves to the vehicle combo, F1 reloads the
    ''' scheme list, and F2 fills the DataProduct grid with saved rates.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        Dim SqlCn As SqlConnection, Sqldt As SqlDataAdapter, sqlds As DataSet, STrSq As String, I As Integer
        If e.KeyCode = Keys.Enter Then
            If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 0 Then MsgBox("Invalid Scheme") : Exit Sub
            ' Scheme 2 uses start amount, per-KM and waiting rates, so the fixed-amount and excess
            ' fields are cleared and disabled. Label7 becomes "Start Amt" to match how Save stores
            ' TxtFreeHours for this scheme.
            If Val(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                Label7.Text = "Start Amt"
                TxtExcessAmtHrsAc.Text = "" : TxtExcessAmtHrsAc.Enabled = False : TxtExcessAmtHrsAc.BackColor = Color.LightGray
                TxtExcessAmtKMAc.Text = "" : TxtExcessAmtKMAc.Enabled = False : TxtExcessAmtKMAc.BackColor = Color.LightGray
                TxtExcessAmtHrsNonAc.Text = "" : TxtExcessAmtHrsNonAc.Enabled = False : TxtExcessAmtHrsNonAc.BackColor = Color.LightGray
                TxtExcessAmtKMNonAc.Text = "" : TxtExcessAmtKMNonAc.Enabled = False : TxtExcessAmtKMNonAc.BackColor = Color.LightGray
                TxtAmountAc.Text = "" : TxtAmountAc.Enabled = False : TxtAmountAc.BackColor = Color.LightGray
                TxtAmountNonAc.Text = "" : TxtAmountNonAc.Enabled = False : TxtAmountNonAc.BackColor = Color.LightGray
                TxtToKM.Enabled = True : TxtToKM.BackColor = Color.White
                TxtRateKMAc.Enabled = True : TxtRateKMAc.BackColor = Color.White
                TxtRateKMNonAc.Enabled = True : TxtRateKMNonAc.BackColor = Color.White
                TxtWaitHrs.Enabled = True : TxtWaitHrs.BackColor = Color.White
            Else
                ' All other schemes use free hours with fixed and excess amounts, so the per-KM
                ' and waiting fields are cleared and disabled instead.
                Label7.Text = "Free Hours"
                TxtToKM.Enabled = True : TxtToKM.BackColor = Color.White
                TxtExcessAmtHrsAc.Enabled = True : TxtExcessAmtHrsAc.BackColor = Color.White
                TxtExcessAmtKMAc.Enabled = True : TxtExcessAmtKMAc.BackColor = Color.White
                TxtExcessAmtHrsNonAc.Enabled = True : TxtExcessAmtHrsNonAc.BackColor = Color.White
                TxtExcessAmtKMNonAc.Enabled = True : TxtExcessAmtKMNonAc.BackColor = Color.White
                TxtAmountAc.Enabled = True : TxtAmountAc.BackColor = Color.White
                TxtAmountNonAc.Enabled = True : TxtAmountNonAc.BackColor = Color.White
                TxtRateKMAc.Text = "" : TxtRateKMAc.Enabled = False : TxtRateKMAc.BackColor = Color.LightGray
                TxtRateKMNonAc.Text = "" : TxtRateKMNonAc.Enabled = False : TxtRateKMNonAc.BackColor = Color.LightGray
                TxtWaitHrs.Text = "" : TxtWaitHrs.Enabled = False : TxtWaitHrs.BackColor = Color.LightGray

                ' Only schemes 3 and 4 use a place list. Its code is what Save stores as
                ' RateSchemeCode.
                If Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) = 3 Or Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) = 4 Then
                    CboPlace.Enabled = True : CboPlace.BackColor = Color.White
                Else
                    CboPlace.Enabled = False : CboPlace.BackColor = Color.LightGray
                End If
            End If
            CboProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only schemes whose Active flag is not 'N' are loaded, in SchemeOrder sequence, and
            ' the returned combo is assigned back to CboScheme.
            CboScheme = conset.FillComboBox1(CboScheme, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.F2 Then
            SqlCn = New SqlConnection()
            SqlCn.ConnectionString = MainStr
            SqlCn.Open()

            ' Lists active rates of project 9 only. Places is an empty placeholder column that the
            ' loop below fills in.
            STrSq = "Select (select top 1 ProName from Product where procode=s.procode) VehicleName,(select top 1 SchemeName from VehicleScheme where schemecode=s.schemecode) SchemeName,'' Places,FreeHours,KM,AmountNonAc,AmountAC,ExAmtNonAcPerKM,ExAmtAcPerKM,ExAmtNonAcPerHrs,ExAmtAcPerHrs,OilKM,DriverBata,RatePerKMNonAc,RatePerKMAc,Passengers,ProCode VehicleCode,SchemeCode,RateCode,WaitingAmtPerHrs,StartAmt,RateSchemeCode from VehicleRateMaster S where isnull(projectcode,0)=9 and isnull(de,'')<>'Y' "
            ' When a scheme is chosen, the list is narrowed to that scheme; with no code every
            ' scheme is shown.
            If Val(Trim(Mid(CboScheme.Text, InStr(CboScheme.Text, "`") + 1))) > 0 Then
                STrSq = STrSq & " and s.schemecode=" & Val(Trim(Mid(CboScheme.Text, InStr(CboScheme.Text, "`") + 1))) & ""
            End If
            STrSq = STrSq & " order by VehicleName,Km,FreeHours "
            Sqldt = New SqlDataAdapter(STrSq, SqlCn)
            sqlds = New DataSet
            ' The table name carries Node_Id, and the same name is used when binding below.
            Sqldt.Fill(sqlds, "SKVehRateMaster" & Node_Id)
            SqlCn.Close()
            With DataProduct
                .DataSource = Nothing
                ' Setting ColumnCount to 0 after unbinding clears the previous columns before the
                ' new table is bound.
                .ColumnCount = 0
                .DataSource = sqlds.Tables("SKVehRateMaster" & Node_Id)
                ' Widths for the first three columns: vehicle name, scheme name and places.
                .Columns(0).Width = 300 : .Columns(1).Width = 150 : .Columns(2).Width = 150
                Dim SqlRd As SqlDataReader
                ' Each row runs its own RatePlaces query on its RateSchemeCode and joins the
                ' upper-cased place names with commas. For example, "Airport" and "station" become
                ' "AIRPORT,STATION".
                For I = 0 To .RowCount - 1
                    STrSq = ""
                    SqlRd = SKDATA("Select * from RatePlaces where isnull(De,'')<>'Y' and Schemecode=" & Val(Trim(.Item("RateSchemeCode", I).Value & "")) & "", MainCon)
                    Do While SqlRd.Read
                        If Trim(STrSq) <> "" Then STrSq = STrSq & ","
                        STrSq = STrSq & UCase(Trim(SqlRd!places & ""))
                    Loop : SqlRd.Close()
                    .Item("Places", I).Value = Trim(STrSq)
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub

    Private Sub TxtRateKMAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateKMAc.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
