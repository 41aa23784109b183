' Controls a barrier gate over a serial line and opens it only for sales bills scanned for the
' first time. Scanned text arrives on the serial port and is gathered in TxtDetails until an "@@"
' marker. The bill number before the marker is looked up in the Sales table. A bill not yet
' stamped gets its date and time stamped and the gate is opened; otherwise the gate is closed.
' GateSet and GateSetTF are shared with the timer, which closes an opened gate after enough ticks.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports WeighmentLink
Imports System.IO.Ports
Imports System.Text

Public Class FrmGate
    ''' <summary>
    ''' Ticks counted since the gate last opened; each open command resets it to zero, and
    ''' Timer1_Tick reads it.
    ''' </summary>
    Dim GateSet As Integer
    ''' <summary>
    ''' True while the gate is taken as open; only then does the timer's count lead to an automatic
    ''' close.
    ''' </summary>
    Dim GateSetTF As Boolean

    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        ' Feeds a fixed bill number in place of a scan, so CheckBill can be run from a button.
        TxtDetails.Text = "SASYS012500-20181"
        CheckBill()
    End Sub

    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click

        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TxtPortNo.Text
                .BaudRate = 9600
                .Open()
            End If
            ' The open command, ended by a carriage return, is written twice in a row; resetting
            ' GateSet restarts the auto-close count.
            .Write("#OPN-GATE*" & vbCr)
            .Write("#OPN-GATE*" & vbCr)
            GateSet = 0
            GateSetTF = True
        End With
    End Sub

    ''' <summary>
    ''' Does the same as cmdOpen_Click but also reports the state in TxtCheck; it is called after a
    ''' bill is accepted.
    ''' </summary>
    Private Sub OpenGate()
        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TxtPortNo.Text
                .BaudRate = 9600
                .Open()
            End If
            .Write("#OPN-GATE*" & vbCr)
            .Write("#OPN-GATE*" & vbCr)
            GateSet = 0
            GateSetTF = True
            TxtCheck.Text = "GATE OPEN"
        End With

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TxtPortNo.Text
                .BaudRate = 9600
                .Open()
            End If
            .Write("#CLS-GATE*" & vbCr)
            GateSetTF = False
        End With
    End Sub

    ''' <summary>
    ''' Clearing GateSetTF stops the timer from counting toward another close; called by the timer,
    ''' on form close and for rejected bills.
    ''' </summary>
    Private Sub CloseGate()
        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TxtPortNo.Text
                .BaudRate = 9600
                .Open()
            End If
            .Write("#CLS-GATE*" & vbCr)
            GateSetTF = False
            TxtCheck.Text = "GATE CLOSE"
        End With

    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Each tick resets the interval to 6000 ms, so from then on GateSet rises every six
        ' seconds; with the limit of 10, the gate closes about a minute after opening.
        Timer1.Interval = 6000
        GateSet = GateSet + 1
        If GateSetTF = True Then
            If GateSet >= 10 Then
                CloseGate()
            End If
        End If
    End Sub

    Private Sub FrmGate_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Shuts the gate first, then hands control back to the main form by showing its picture
        ' and clearing the VFrmGate flag before ViewSet.
        CloseGate()
        MainForm.Picture1.Visible = True

        conset.VFrmGate = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmGate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the full line settings once: 9600 baud, 8 data bits, no parity, one stop bit,
        ' ASCII, no handshake and a 1 s read timeout. Later opens set only the name and baud rate.
        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TxtPortNo.Text
                .BaudRate = 9600
                .Parity = Parity.None
                .StopBits = System.IO.Ports.StopBits.One
                .DataBits = 8
                .DtrEnable = True
                .RtsEnable = True
                .Encoding = System.Text.Encoding.ASCII
                .Handshake = Handshake.None
                .ReadTimeout = 1000
                .Open()
            End If
        End With

    End Sub

    Private Sub SKSerialPort_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SKSerialPort.DataReceived
        ' DataReceived fires on a worker thread, so the handler posts itself back to the UI thread
        ' before it touches the text boxes.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SerialDataReceivedEventHandler(AddressOf SKSerialPort_DataReceived), sender, e)
            Return
        End If
        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TxtPortNo.Text
                .BaudRate = 9600
                .Open()
            End If
            ' Chunks are appended, so a bill number split across several events is built up until
            ' the "@@" terminator arrives.
            TxtDetails.AppendText(SKSerialPort.ReadExisting())
            If InStr(Trim(TxtDetails.Text), "@@") > 0 Then
                ' Keeps only the text before the first "@@"; for "AB123@@" TxtDetails becomes
                ' "AB123", and anything after the marker is dropped.
                TxtDetails.Text = Trim(Mid(Trim(TxtDetails.Text), 1, InStr(Trim(TxtDetails.Text), "@@") - 1))
                Dim SQLTRANDB As String = ""
                ' The database name is a prefix plus the four characters at positions 6 to 9 of
                ' the trimmed TRANDB value.
                SQLTRANDB = "SRR80" & Mid(Trim(conset.TRANDB), 6, 4)
                Dim rs As SqlDataReader
                ' A bill qualifies when its de flag is not 'Y' and AdjtDated is still empty, so a
                ' bill opens the gate only once; quotes in the scan are doubled for the SQL
                ' literal.
                rs = conset.SKDATA("Select * from " & SQLTRANDB & ".Dbo.Sales where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(TxtDetails.Text), "'", "''") & "' and isnull(AdjtDated,'')=''", conset.BackCon)
                If rs.Read Then
                    ' Stamps AdjtDated with the server date and AdjtUpDated/AdjtUpTime with the
                    ' local clock; the time parts are not padded, so 9:05:03 is written as 9:5:3.
                    ' TxtDetails is cleared before opening, so the next scan starts empty.
                    If conset.SKCREATE1("update " & SQLTRANDB & ".Dbo.Sales Set" & " AdjtDated='" & Format(conset.ServerDate, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo='" & Replace(Trim(TxtDetails.Text), "'", "''") & "'", conset.BackCon) Then
                        TxtDetails.Text = ""
                        OpenGate()
                    Else
                        TxtDetails.Text = ""
                        MsgBox("Open Error Kindly Read Barcode and Check ReTry")
                    End If
                Else
                    ' With no match in the first database, the same lookup and stamp are tried in
                    ' the database with the other prefix and the same four characters.
                    SQLTRANDB = "SRR81" & Mid(Trim(conset.TRANDB), 6, 4)
                    rs = conset.SKDATA("Select * from " & SQLTRANDB & ".Dbo.Sales where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(TxtDetails.Text), "'", "''") & "' and isnull(AdjtDated,'')=''", conset.BackCon)
                    If rs.Read Then
                        If conset.SKCREATE1("update " & SQLTRANDB & ".Dbo.Sales Set" & " AdjtDated='" & Format(conset.ServerDate, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo='" & Replace(Trim(TxtDetails.Text), "'", "''") & "'", conset.BackCon) Then
                            TxtDetails.Text = ""
                            OpenGate()
                        Else
                            TxtDetails.Text = ""
                            MsgBox("Open Error Kindly Read Barcode and Check ReTry")
                        End If
                    Else
                        ' Unknown or already-used bills close the gate.
                        TxtCheck.Text = "Invalid Details"
                        TxtDetails.Text = ""
                        CloseGate()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs the same check as the serial handler, but against the Sales table on TranCon, and
    ''' records the main form's user code as AdjtStaff (Val gives 0 for non-numeric text). TxtCheck
    ''' gets numbered step markers, so it ends on the last one reached, e.g. "9" after a successful
    ''' open.
    ''' </summary>
    Private Sub CheckBill()
        TxtCheck.Text = "4"
        Dim rs As SqlDataReader
        rs = conset.SKDATA("Select * from Sales where isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(TxtDetails.Text), "'", "''") & "' and isnull(AdjtDated,'')=''", conset.TranCon)
        TxtCheck.Text = "5"
        If rs.Read Then
            TxtCheck.Text = "6"
            MsgBox("update Sales Set" & " AdjtDated='" & Format(conset.ServerDate, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & " where BillNo='" & Trim(TxtDetails.Text) & "'")
            If conset.SKCREATE1("update Sales Set" & " AdjtDated='" & Format(conset.ServerDate, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & " where BillNo='" & Replace(Trim(TxtDetails.Text), "'", "''") & "'", conset.TranCon) Then
                TxtCheck.Text = "7"
                TxtDetails.Text = ""

                TxtCheck.Text = "8"
                OpenGate()
                TxtCheck.Text = "9"
            Else
                TxtCheck.Text = "10"
                TxtDetails.Text = ""
                TxtCheck.Text = "11"
                MsgBox("Open Error Kindly Read Barcode and Check ReTry")
                TxtCheck.Text = "12"
            End If
        Else
            TxtCheck.Text = "13"
            TxtCheck.Text = "Invalid Details"
            TxtCheck.Text = "14"
            TxtDetails.Text = ""
            TxtCheck.Text = "15"
            CloseGate()
            TxtCheck.Text = "16"
        End If

    End Sub

    ''' <summary>
    ''' Reads a weight on demand from the port named in TextBox1, not the gate port setting.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TxtDetails.Text = ""

        With Me.SKSerialPort
            If Not .IsOpen Then
                .PortName = TextBox1.Text
                .BaudRate = 9600
                .Open()
            End If
            TxtDetails.AppendText(SKSerialPort.ReadExisting())
            If InStr(UCase(Trim(TxtDetails.Text)), "KG") > 0 And InStr(UCase(Trim(TxtDetails.Text)), "WN") > 0 Then
                MsgBox(InStr(UCase(Trim(TxtDetails.Text)), "WN"))
                MsgBox(InStr(UCase(Trim(TxtDetails.Text)), "KG"))
                MsgBox(Mid(Trim(TxtDetails.Text), InStr(UCase(Trim(TxtDetails.Text)), "WN"), InStr(UCase(Trim(TxtDetails.Text)), "KG")))
                ' Takes the text after "WN", with a length of KG's position minus 3; for
                ' "WN123KG", WN is at 1 and KG at 6, so Mid(text, 3, 3) gives "123", which Val
                ' then turns into a number.
                TxtDetails.Text = Mid(Trim(TxtDetails.Text), InStr(UCase(Trim(TxtDetails.Text)), "WN") + 2, InStr(UCase(Trim(TxtDetails.Text)), "KG") - 3)
                MsgBox(Val(TxtDetails.Text))
            End If
        End With

    End Sub
End Class
