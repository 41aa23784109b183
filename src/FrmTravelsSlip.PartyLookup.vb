' Handles key presses in the party combo box. F1 fills the box with customers not marked as
' deleted, each entry shown as the name and code joined by a backtick. Enter takes the number
' after the backtick as the customer code and looks that customer up. It then fills LstAddress
' with the name as the column header and each non-blank detail as a row, and shows the customer's
' photo or a fallback image. The lookup shares the command and reader on MainForm, the connection
' MainCon, and the row counter R.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports ALNOZA.FrmLorryWeighment
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backtick; for "RAVI TRADERS`125" the backtick
            ' is at 13, so Mid from 14 gives "125". Text with no backtick makes InStr return 0, so
            ' the whole text is passed to Val, which a plain name turns into 0.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            Dim I As Double
            ' PICTPATH is the folder that the stored picture file names are joined to below.
            PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
            I = 1
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            ' The shared connection is closed if already open, so Open below does not throw on a
            ' connection left open by earlier code.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            With LstAddress
                .Items.Clear()
                ' Clear on the list view drops its columns as well as its items, so the previous
                ' customer's header goes too.
                .Clear()

                R = 0
                Do While MainForm.RSS.Read
                    ' The list is cleared again for every row read, so if the code matched several
                    ' rows, only the last one stays shown.
                    .Clear()

                    ' The customer name becomes the single 500-pixel column header, and the detail
                    ' lines below are its rows.
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)


                    Dim CustDet As String = ""
                    ' Each field is read the same way: a null or empty value becomes "", and blank
                    ' or all-space values add no row.
                    CustDet = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))


                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    ' City and pincode share one row, joined by three spaces; if both are blank,
                    ' Trim leaves "" and the row is skipped.
                    CustDet = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " _
                     & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    CustDet = ""
                    CustDet = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Trim(CustDet) <> "" Then .Items.Add((Trim(CustDet)))

                    PictSavname = ""
                    If MainForm.RSS("pictpath") Is DBNull.Value = False Then
                        PictSavname = MainForm.RSS("pictpath")

                        ' Dir returns "" when the file is missing, so a stored name with no file
                        ' behind it falls back to the default image.
                        If Trim(PictSavname) <> "" AndAlso Dir(PICTPATH + "\" & PictSavname) <> "" Then
                            PhotoPictur2.Load(PICTPATH + "\" & PictSavname)
                        Else
                            PhotoPictur2.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                        End If
                    Else
                        PhotoPictur2.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                    End If
                    R = R + 1
                Loop
                ' R stays 0 when no customer has that code; focus then stays on the combo box.
                If R = 0 Then
                    MsgBox("Party Name Invalid")
                    Exit Sub
                End If
            End With
            TxtDriverMsg1.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                MainForm.StrSql = New SqlClient.SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' A blank name adds an empty entry. Any other name is stored as "name`code",
                    ' the form that the Enter branch parses.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                    R = R + 1
                Loop
                If R > 0 Then
                    ' The first customer in name order is preselected, so pressing Enter right
                    ' away looks that customer up.
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If

            End With
        End If


    End Sub


End Class
