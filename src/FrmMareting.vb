' Sets up a window whose grid, Msf, lists parties under nine captioned columns: party name, mobile
' number, location, business, last sales, last collection, remarks and representative, with a
' serial number first. Load and the View button both run the same code to rebuild the grid down to
' its header row. Closing the window by any route hands control back to MainForm by showing its
' picture, clearing the VFrmMareting flag and refreshing its view.
Imports System.Data
Imports System.Data.SqlClient

Public Class FrmMareting

    Dim PrjCode As Integer
    Dim DtpOrderDates As Date
    Dim addressShow As Boolean
    Dim EntMode As Integer
    Dim AddressMode As Integer
    Dim Ecuscode As Double
    Dim CusCode As Double
    Dim ViewDate As Boolean
    Dim BulkRateRandom As Boolean
    Dim EIntLineSet As Integer
    Dim AddLessFlag As String
    Dim SearchStr As String = ""
    Dim AddLessCode As Double
    Dim IntLineSet As Integer
    Dim CreditBalAllow As Boolean
    Dim ActRate As Double
    Dim BottomPrint As String
    Dim PurRate As Double
    Dim AgentCode As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim YearNo As String
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsc As New DataTable
    Dim WholeSale1 As Double
    Dim WholeSale2 As Double
    Dim WholeSale3 As Double
    Dim WholeSale4 As Double
    Dim WholeSale5 As Double
    Dim TxtOrderNo As String
    Dim OrderRecIssNo As Long
    Private Sub FrmMareting_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated


    End Sub

    ''' <summary>
    ''' The flag is cleared before MainForm.ViewSet runs, so the refresh already sees this window as
    ''' closed.
    ''' </summary>
    Private Sub FrmMareting_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmMareting = False
        MainForm.ViewSet()
    End Sub


    ''' <summary>
    ''' Each caption is written together with its column width, so a column added here needs both a
    ''' caption and a width.
    ''' </summary>
    Private Sub FrmMareting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Msf
            .Clear()


            .Cols.Count = 9
            ' Cutting Rows.Count to 1 drops every data row, so .Row becomes 0 and the captions
            ' below go into the header row.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.NO"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "PARTY NAME"
            .Cols(1).Width = 250
            .Item(.Row, 2) = "MOBILE NO"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "LOCATION"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "BUSINESS"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "LAST SALES"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "LAST COLLECTION"
            .Cols(6).Width = 150
            .Item(.Row, 7) = "REMARKS"
            .Cols(7).Width = 200
            .Item(.Row, 8) = "REPRESENTATIVE"
            .Cols(8).Width = 140

        End With

    End Sub

    ''' <summary>
    ''' Me.Close raises FormClosed, which restores the main form before ViewSet is called again
    ''' here.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' The layout matches Load step for step, so a click leaves only the header row; a change to
    ''' the columns has to be made in both places.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With Msf
            .Clear()


            .Cols.Count = 9
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.NO"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "PARTY NAME"
            .Cols(1).Width = 250
            .Item(.Row, 2) = "MOBILE NO"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "LOCATION"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "BUSINESS"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "LAST SALES"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "LAST COLLECTION"
            .Cols(6).Width = 150
            .Item(.Row, 7) = "REMARKS"
            .Cols(7).Width = 200
            .Item(.Row, 8) = "REPRESENTATIVE"
            .Cols(8).Width = 140

        End With

    End Sub



End Class
