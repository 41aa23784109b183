Imports ADODB
Imports System.IO
Imports System.Management
Imports System.Net.NetworkInformation
Imports C1.Win.C1FlexGrid

Partial Public Class frmSKSUNMAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Installs a newer AlnoZa.Exe and SKDATASETUP.Exe from a shared folder into the program
    ''' folder. It then ends the program so the operator logs in again with the new files.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim DFrom As String, DFrom1 As String, SPath As String, BatPath As String

        Try
            LblProcess.Visible = True
            LblProcess.Text = "Processing Please Wait..."
            LblProcess.Refresh()
            ' The source folder comes from ParamControl DOWNLOADFROM, with DOWNLOADFROM1 as the
            ' fallback. A folder counts as valid only if it holds Jewellers.Txt.
            DFrom = Trim(SKPARAMCONTROL("DOWNLOADFROM", "ParamText"))
            DFrom1 = Trim(SKPARAMCONTROL("DOWNLOADFROM1", "ParamText"))
            If Trim(DFrom) = "" And Trim(DFrom1) = "" Then
                MsgBox("Param Control Not Set for DownLoadFrom")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            ' If the first folder lacks the marker file, the second is tried. If there is no
            ' second folder, or it also lacks the marker, nothing is changed.
            If File.Exists(DFrom & "\Jewellers.Txt") = False Then
                If Trim(DFrom1) = "" Then
                    MsgBox("File Not Found " & DFrom & "\Jewellers.Txt")
                    LblProcess.Visible = False
                    LblProcess.Text = ""
                    LblProcess.Refresh()
                    Exit Sub
                End If
                If File.Exists(DFrom1 & "\Jewellers.Txt") = False Then
                    MsgBox("File Not Found " & DFrom1 & "\Jewellers.Txt")
                    LblProcess.Visible = False
                    LblProcess.Text = ""
                    LblProcess.Refresh()
                    Exit Sub
                Else
                    DFrom = DFrom1
                End If
            End If
            ' BatPath keeps the verified folder, because DFrom is overwritten with a full file
            ' path below.
            BatPath = DFrom
            SPath = "SKDATASETUP.rar"

            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing AlnoZa Copy..."
            LblProcess.Refresh()
            Dim Source As String
            Dim TempCopy As String
            Dim DestNew As String
            Dim DesFina As String
            Source = SKCurDir & "\OldAlnoZa.Exe"
            TempCopy = SKCurDir & "\AlnoZa.Exe"
            DestNew = SKCurDir & "\AlnoZa1.Exe"
            DesFina = SKCurDir & "\AlnoZa2.Exe"
            DFrom = DFrom & "\AlnoZa.Exe"
            If File.Exists(DFrom) = False Then
                MsgBox("No File Found " & DFrom & "\AlnoZa.Exe")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If

            ' Leftovers from an earlier update are deleted so the copy and move below cannot fail
            ' on an existing target.
            If File.Exists(Source) = True Then
                File.Delete(Source)
            End If
            If File.Exists(DestNew) = True Then
                File.Delete(DestNew)
            End If
            If File.Exists(DesFina) = True Then
                File.Delete(DesFina)
            End If

            ' The order matters. The current exe is backed up as OldAlnoZa.Exe and the new one
            ' staged as AlnoZa1.Exe. The current one is then renamed aside to AlnoZa2.Exe to free
            ' its name, and the staged copy is placed under the original name. Windows allows a
            ' running executable to be renamed, but not overwritten.
            File.Copy(TempCopy, Source, True)
            File.Copy(DFrom, DestNew, True)
            File.Move(TempCopy, DesFina)
            File.Copy(DestNew, TempCopy)
            SPath = "SKDATASETUP.rar"

            ' DFrom now ends with the AlnoZa file name, so it is reset to the verified folder
            ' before the second path is built.
            DFrom = BatPath

            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing SKDataSetUP Copy..."
            LblProcess.Refresh()
            ' The same four-step swap is done for SKDATASETUP.Exe, with OldSKDATASETUP,
            ' SKDATASETUP1 and SKDATASETUP2 as the backup, staging and set-aside names.
            Source = SKCurDir & "\OldSKDATASETUP.Exe"
            TempCopy = SKCurDir & "\SKDATASETUP.Exe"
            DestNew = SKCurDir & "\SKDATASETUP1.Exe"
            DesFina = SKCurDir & "\SKDATASETUP2.Exe"
            DFrom = DFrom & "\SKDATASETUP.Exe"


            If File.Exists(DFrom) = False Then
                MsgBox("No File Found")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub

            End If

            If File.Exists(Source) = True Then
                File.Delete(Source)
            End If
            If File.Exists(DestNew) = True Then
                File.Delete(DestNew)
            End If
            If File.Exists(DesFina) = True Then
                File.Delete(DesFina)
            End If

            File.Copy(TempCopy, Source, True)
            File.Copy(DFrom, DestNew, True)
            File.Move(TempCopy, DesFina)
            File.Copy(DestNew, TempCopy)

            ' End stops the program at once, so the replaced files take effect on the next start.
            MsgBox("UpDate Success Kindly Re Login")
            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()
            End


        Catch ex As Exception
            ' Any error shows the full exception and leaves the files in whatever state the swap
            ' had reached; the program keeps running.
            MsgBox(ex.ToString)
            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Works like the previous handler, but first downloads both files as RAR archives into the
    ''' source folder and unpacks them with the WinRAR.exe stored there before swapping.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim DFrom As String, DFrom1 As String, SPath As String, BatPath As String, FileName As String

        Try
            LblProcess.Visible = True
            LblProcess.Text = "Processing Please Wait..."
            LblProcess.Refresh()
            DFrom = Trim(SKPARAMCONTROL("DOWNLOADFROM", "ParamText"))
            DFrom1 = Trim(SKPARAMCONTROL("DOWNLOADFROM1", "ParamText"))
            If Trim(DFrom) = "" And Trim(DFrom1) = "" Then
                MsgBox("Param Control Not Set for DownLoadFrom")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            If File.Exists(DFrom & "\Jewellers.Txt") = False Then
                If Trim(DFrom1) = "" Then
                    MsgBox("File Not Found " & DFrom & "\Jewellers.Txt")
                    LblProcess.Visible = False
                    LblProcess.Text = ""
                    LblProcess.Refresh()
                    Exit Sub
                End If
                If File.Exists(DFrom1 & "\Jewellers.Txt") = False Then
                    MsgBox("File Not Found " & DFrom1 & "\Jewellers.Txt")
                    LblProcess.Visible = False
                    LblProcess.Text = ""
                    LblProcess.Refresh()
                    Exit Sub
                Else
                    DFrom = DFrom1
                End If
            End If
            BatPath = DFrom
            ' WinRAR.exe must sit in the source folder itself, because both extractions run it
            ' from there.
            If File.Exists(DFrom & "\WinRAR.exe") = False Then
                MsgBox(DFrom & "\WinRAR.exe File Not Found")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            ' Old archives are removed first because DownloadFile, called without its overwrite
            ' argument, throws when the target file already exists.
            If File.Exists(DFrom & "\SKDataSetUp.rar") = True Then
                File.Delete(DFrom & "\SKDataSetUp.rar")
            End If
            If File.Exists(DFrom & "\AlnoZa.rar") = True Then
                File.Delete(DFrom & "\AlnoZa.rar")
            End If


            SPath = "https://downloads.example/img/" & "SKDATASETUP.rar"

            FileName = "SKDATASETUP.rar"
            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing SKDataSetUP DownLoad..."
            LblProcess.Refresh()
            ' Each download blocks the UI thread until it finishes, which is why the label is
            ' refreshed by hand just before it.
            My.Computer.Network.DownloadFile(SPath, DFrom & "\" & FileName)


            SPath = "https://downloads.example/img/" & "AlnoZa.rar"
            FileName = "AlnoZa.rar"
            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing AlnoZa DownLoad..."
            LblProcess.Refresh()
            My.Computer.Network.DownloadFile(SPath, DFrom & "\" & FileName)

            ' Extracts the AlnoZa archive, since FileName now holds AlnoZa.rar. The "x" command
            ' keeps the archive's folder paths, and Wait True with timeout -1 blocks until WinRAR
            ' exits, so the exe exists before it is checked.
            Shell(Chr(34) & DFrom & "\WinRaR.exe" & Chr(34) & " x " & Chr(34) & DFrom & "\" & FileName & Chr(34) & " " & Chr(34) & DFrom & "\" & Chr(34), AppWinStyle.NormalFocus, True, -1)
            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing AlnoZa Copy..."
            LblProcess.Refresh()
            Dim Source As String
            Dim TempCopy As String
            Dim DestNew As String
            Dim DesFina As String
            Source = SKCurDir & "\OldAlnoZa.Exe"
            TempCopy = SKCurDir & "\AlnoZa.Exe"
            DestNew = SKCurDir & "\AlnoZa1.Exe"
            DesFina = SKCurDir & "\AlnoZa2.Exe"
            DFrom = DFrom & "\AlnoZa.Exe"
            If File.Exists(DFrom) = False Then
                MsgBox("No File Found " & DFrom & "\AlnoZa.Exe")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If

            If File.Exists(Source) = True Then
                File.Delete(Source)
            End If
            If File.Exists(DestNew) = True Then
                File.Delete(DestNew)
            End If
            If File.Exists(DesFina) = True Then
                File.Delete(DesFina)
            End If

            ' Uses the same backup, stage, rename-aside and copy-in order as the first handler.
            File.Copy(TempCopy, Source, True)
            File.Copy(DFrom, DestNew, True)
            File.Move(TempCopy, DesFina)
            File.Copy(DestNew, TempCopy)

            FileName = "SKDATASETUP.rar"
            DFrom = BatPath
            ' The second archive is named explicitly here rather than through FileName. This
            ' extraction also unpacks into the source folder and waits for WinRAR to finish.
            Shell(Chr(34) & DFrom & "\WinRaR.exe" & Chr(34) & " x " & Chr(34) & DFrom & "\SKDATASETUP.rar" & Chr(34) & " " & Chr(34) & DFrom & "\" & Chr(34), AppWinStyle.NormalFocus, True, -1)
            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing SKDataSetUP Copy..."
            LblProcess.Refresh()
            Source = SKCurDir & "\OldSKDATASETUP.Exe"
            TempCopy = SKCurDir & "\SKDATASETUP.Exe"
            DestNew = SKCurDir & "\SKDATASETUP1.Exe"
            DesFina = SKCurDir & "\SKDATASETUP2.Exe"
            DFrom = DFrom & "\SKDATASETUP.Exe"
            If File.Exists(DFrom) = False Then
                MsgBox("No File Found")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub

            End If

            If File.Exists(Source) = True Then
                File.Delete(Source)
            End If
            If File.Exists(DestNew) = True Then
                File.Delete(DestNew)
            End If
            If File.Exists(DesFina) = True Then
                File.Delete(DesFina)
            End If

            File.Copy(TempCopy, Source, True)
            File.Copy(DFrom, DestNew, True)
            File.Move(TempCopy, DesFina)
            File.Copy(DestNew, TempCopy)

            ' As in the first handler, End closes the program so the next login runs the new
            ' builds.
            MsgBox("UpDate Success Kindly Re Login")
            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()
            End


        Catch ex As Exception
            ' Download, extraction and copy errors all land here. Archives downloaded or extracted
            ' before the error stay in the source folder.
            MsgBox(ex.ToString)
            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()
            Exit Sub
        End Try

    End Sub


End Class
