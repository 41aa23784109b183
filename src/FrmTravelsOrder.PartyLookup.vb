' Handles keys pressed in the party combo box of the travel order form. Enter reads the customer
' code after the backtick in the combo text, looks that customer up, and fills LstAddress: the
' name becomes the column header and each non-blank address or contact field becomes an item. It
' also sets CustomerMobile and the photo. F1 reloads the combo with customers whose de flag is not
' 'Y', in the name-backtick-code form that Enter parses back.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging

Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = 13 Then
            CustomerMobile = ""
            ' The code is the number after the first backtick: for "ABC`42" InStr gives 4, Mid
            ' from 5 yields "42", so 42. Without a backtick Val reads the whole text, so a name
            ' not starting with digits gives 0 and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
            Dim K As Double = 1
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            With LstAddress
                .Items.Clear()
                .Clear()
                R = 0
                Do While MainForm.RSS.Read
                    ' Clearing inside the loop drops the previous row's column and items, so if
                    ' several rows share the code only the last one stays shown.
                    .Clear()
                    .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                    Dim Vaddr As String = ""
                    Vaddr = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    ' City and pincode share one item separated by three spaces; when both are
                    ' blank the trimmed text is empty and nothing is added.
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    ' Vaddr still holds the cell value here, so CustomerMobile gets the trimmed
                    ' cell number, or stays empty when it is blank.
                    CustomerMobile = Trim(Vaddr)
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    Vaddr = "" : Vaddr = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo) : If Trim(Vaddr) <> "" Then .Items.Add(Trim(Vaddr))
                    PictSavname = ""
                    If Not MainForm.RSS!pictpath Is DBNull.Value Then
                        PictSavname = MainForm.RSS!pictpath
                        ' The stored picture is used only when its name is non-blank and Dir finds
                        ' the file under PICTPATH; otherwise sksun.jpg from SKCurDir is shown.
                        If Trim(PictSavname) <> "" AndAlso Not Dir(PICTPATH & "\" & PictSavname) = "" Then
                            PhotoPictur2.Load(PICTPATH & "\" & PictSavname)
                        Else
                            PhotoPictur2.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                        End If
                    Else
                        PhotoPictur2.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                    End If
                    R += 1
                Loop
                ' With no matching row, focus stays in the combo; otherwise it moves on to the
                ' driver box.
                If R = 0 Then MsgBox("Party Name Invalid") : Exit Sub
                CboDriver.Focus()
            End With
        ElseIf e.KeyCode = 112 Then
            With CmbParty
                .Items.Clear()
                MainForm.StrSql = New SqlClient.SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' A blank name adds an empty item, so that entry holds no code for the Enter
                    ' branch to find.
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "") & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode & "")))
                    R += 1
                Loop
                ' Preselecting the first customer lets a following Enter look it up at once.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

End Class
