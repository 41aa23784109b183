' Stand-in for the Windows video-capture calls the forms make undeclared (avicap32 capCreateCaptureWindowA, user32
' SendMessage and DestroyWindow, and the vfw.h / winuser.h constants). Compiled into the program (namespace ALNOZA, module
' Win32Declarations, as FrmTravelsOrder.ReceiptPrint.vb's Imports names it), so FrmDeliverySalesFile and FrmFinanceLoanMaster.FormLoad.vb reach
' it unqualified. A webcam is a device not to be had here: a capture window is only a handle number, and the messages
' sent to it are answered as a driver that is there would answer (1 = done), without a picture; the snapshot itself is
' SKWEBCAMARA's (stubs/SKWEBCAMARA).
Namespace Global.ALNOZA

    Public Module Win32Declarations

        Public Const WS_CHILD As Integer = &H40000000
        Public Const WS_VISIBLE As Integer = &H10000000

        Public Const WM_USER As Integer = &H400
        Public Const WM_CAP_DRIVER_CONNECT As Integer = WM_USER + 10        ' 1034
        Public Const WM_CAP_DRIVER_DISCONNECT As Integer = WM_USER + 11     ' 1035
        Public Const WM_CAP_SAVEDIB As Integer = WM_USER + 25               ' 1049
        Public Const WM_CAP_SET_PREVIEW As Integer = WM_USER + 50           ' 1074
        Public Const WM_CAP_SET_PREVIEWRATE As Integer = WM_USER + 52       ' 1076

        Private ReadOnly CaptureWindows As New System.Collections.Generic.HashSet(Of Integer)
        Private NextCaptureWindow As Integer = &H1000

        ''' <summary>Makes a capture window: returns its handle number (never 0).</summary>
        Public Function capCreateCaptureWindow(ByVal lpszWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, ByVal nID As Integer) As Integer
            NextCaptureWindow += 4
            CaptureWindows.Add(NextCaptureWindow)
            Return NextCaptureWindow
        End Function

        ''' <summary>A message to a capture window made by capCreateCaptureWindow is answered 1 (done); to any other
        ''' handle (0: no window) 0.</summary>
        Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
            If Not CaptureWindows.Contains(hWnd) Then Return 0
            Return 1
        End Function

        ''' <summary>Destroys a capture window made by capCreateCaptureWindow: 1 (done), or 0 for any other handle.</summary>
        Public Function DestroyWindow(ByVal hWnd As Integer) As Integer
            Return If(CaptureWindows.Remove(hWnd), 1, 0)
        End Function

    End Module

End Namespace
