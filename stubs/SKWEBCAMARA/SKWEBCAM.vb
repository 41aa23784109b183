' Stand-in for the maker's SKWEBCAMARA COM component (class SKWEBCAM), which saved a webcam frame to a file.
' Written from what FrmDeliverySalesFile and FrmFinanceLoanMaster.FormLoad.vb call: SKWeb(hCap, msg, wParam, path).
' A webcam is a device not to be had here: the "snapshot" is a blank placeholder JPEG written at the path asked for.
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace Global.SKWEBCAMARA

    Public Class SKWEBCAM

        ''' <summary>Writes a blank 320x240 picture as JPEG to FileName (a Windows path: its backslashes are taken as
        ''' folder separators). hCap, Msg and wParam name the capture window and message; no device stands behind them.</summary>
        Public Sub SKWeb(ByVal hCap As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal FileName As String)
            Dim path As String = FileName.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
            Using bmp As New Bitmap(320, 240)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                End Using
                bmp.Save(path, ImageFormat.Jpeg)
            End Using
        End Sub

    End Class

End Namespace
