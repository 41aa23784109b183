' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (assembly Microsoft.VisualBasic.Compatibility), which Mono lacks.
' Only what the forms call: PixelsToTwipsX / PixelsToTwipsY (FrmDeliverySalesFile as VB6.*, FrmFinanceLoanMaster.FormLoad.vb as
' VB6.Support.*). A twip is 1/1440 inch, so one pixel is 1440 / (screen dots per inch) twips.
Imports System.Drawing

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        Private _dpiX As Single = 0
        Private _dpiY As Single = 0

        Private Sub ReadDpi()
            If _dpiX > 0 Then Exit Sub
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    _dpiX = g.DpiX : _dpiY = g.DpiY
                End Using
            Catch
            End Try
            If _dpiX <= 0 Then _dpiX = 96
            If _dpiY <= 0 Then _dpiY = 96
        End Sub

        Private Function TwipsPerPixelX() As Single
            ReadDpi()
            Return 1440.0F / _dpiX
        End Function

        Private Function TwipsPerPixelY() As Single
            ReadDpi()
            Return 1440.0F / _dpiY
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

    End Module

End Namespace
