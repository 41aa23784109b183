' A form that sets the next working date by adding a row to DateSession. DateFill loads the latest
' stored date into the picker on load. cmdSave_Click checks the picked date against that latest
' date, then calls Save, which inserts the row in a transaction and sets Saved. The project code
' comes from the same company-code test in all three queries, so the branches must stay in step.
Imports System.Data.SqlClient
Public Class FrmDateChange

    ''' <summary>
    ''' Resizing and minimizing other forms on every activation keeps this small dialog in front
    ''' whenever it regains focus.
    ''' </summary>
    Private Sub FrmDateChange_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 220
        Me.Height = 145
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub FrmDateChange_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmDateChange_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any route restores the main form's picture and view, so cleanup stays here
        ' rather than in the buttons.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDateChange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 220
        Me.Height = 145
        DtpDate.Visible = True
        Call DateFill()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The MDI parent is set before the main form is shown so that this form opens as its
        ' child.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Dim StrColumn, StrInsert As String
    Dim HoCon As Boolean
    ''' <summary>
    ''' Save sets this only after a commit, and cmdSave_Click reads it to decide whether to refresh
    ''' and close.
    ''' </summary>
    Dim Saved As Boolean

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Saved = False
        Dim SqlReader As SqlDataReader
        ' Dates after the financial year's end are refused before any database work.
        If DtpDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Date Not Allow Greater then Financial Year Date")
        Else

            Dim SqlStr As String

            If UCase(Trim(compcode)) = "LANVALIO69" Then
                SqlStr = "Select datediff(d,MAX(CurDate),'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "') as Re from DateSession where ProjectCode=1"
            Else
                If UCase(Trim(compcode)) = "LANVALIO61" Or UCase(Trim(compcode)) = "LANVALIO62" Or UCase(Trim(compcode)) = "LANVALIO63" Then
                    SqlStr = "Select datediff(d,MAX(CurDate),'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "') as Re from DateSession where ProjectCode=13"
                Else
                    SqlStr = "Select datediff(d,MAX(CurDate),'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "') as Re from DateSession where ProjectCode=1"
                End If
            End If

            SqlReader = SKDATA(SqlStr, TranCon)
            If SqlReader.Read = True Then
                ' Only a gap of exactly one day from the latest session passes. If the latest is
                ' the 10th, picking the 11th gives 1 and saves, the 10th gives 0 and reports an
                ' existing session, and the 12th (2) or any earlier day (negative) reports an
                ' excess date.
                If Val(SqlReader("Re") & "") = 1 Then
                Else
                    If Val(SqlReader("Re") & "") = 0 Then
                        SqlReader.Close()
                        MsgBox("This Date Session Already Exist")
                        Exit Sub
                    Else
                        SqlReader.Close()
                        MsgBox("Date Session Not Allowed Excess Date")
                        Exit Sub
                    End If
                End If
            Else
                SqlReader.Close()
                MsgBox("Invalid Date Session")
                Exit Sub
            End If
            SqlReader.Close()

            ' Save shows its own error or success message, so only the Saved flag is checked here.
            Call Save()

            If Saved = True Then
                Call DateFill()
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the picker with the latest stored session date, or with the financial year's start
    ''' date when no date is stored. The picker then shows the last session, and the user moves it
    ''' forward one day.
    ''' </summary>
    Private Sub DateFill()
        Dim SqlReader As SqlDataReader
        Dim SqlStr As String

        If UCase(Trim(compcode)) = "LANVALIO69" Then
            SqlStr = "Select max(CurDate) Dates from DateSession where ProjectCode=1"
        Else
            If UCase(Trim(compcode)) = "LANVALIO61" Or UCase(Trim(compcode)) = "LANVALIO62" Or UCase(Trim(compcode)) = "LANVALIO63" Then
                SqlStr = "Select max(CurDate) Dates from DateSession where ProjectCode=13"
            Else
                SqlStr = "Select max(CurDate) Dates from DateSession where ProjectCode=1"
            End If
        End If

        SqlReader = SKDATA(SqlStr, TranCon)
        If SqlReader.Read = True Then
            If Trim(SqlReader("Dates") & "") <> "" Then
                DtpDate.Value = Format(SqlReader("Dates"), "dd/MMM/yyyy")
            Else
                DtpDate.Value = Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy")
            End If
        Else
            DtpDate.Value = Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy")
        End If
        SqlReader.Close()
    End Sub

    Private Sub Save()
        ' On success, execution falls through into ErrSave with an empty error description and
        ' commits. Any runtime error jumps there with a description and rolls back instead.
        On Error GoTo ErrSave

        Dim Errcount As Integer


        Dim SqlCnsSave As New SqlConnection(TranStr)
        SqlCnsSave.Open()

        Dim SqlCmd As New SqlCommand("Select * from sysobjects", SqlCnsSave)
        Dim SqlRead As SqlDataReader
        SqlRead = SqlCmd.ExecuteReader
        If SqlRead.IsClosed = False Then SqlRead.Close()
        ' The insert runs inside this transaction, so a failure leaves DateSession unchanged.
        Dim SqlTrans As SqlTransaction = SqlCnsSave.BeginTransaction

        SqlCmd.Transaction = SqlTrans

        StrColumn = "CurDate,"
        StrInsert = "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "ServerDate,"
        StrInsert = StrInsert & "'" & Format(ServerDate, "dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "ProjectCode,"
        If UCase(Trim(compcode)) = "LANVALIO69" Then
            StrInsert = StrInsert & "1,"
        Else
            If UCase(Trim(compcode)) = "LANVALIO61" Or UCase(Trim(compcode)) = "LANVALIO62" Or UCase(Trim(compcode)) = "LANVALIO63" Then
                StrInsert = StrInsert & "13,"
            Else
                StrInsert = StrInsert & "1,"
            End If
        End If

        StrColumn = StrColumn & "upstaff,"
        ' Only the user name is passed as a parameter; the other values are written into the SQL
        ' text.
        StrInsert = StrInsert & "@upstaff,"
        SqlCmd.Parameters.AddWithValue("@upstaff", UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text)))

        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "uptime"
        ' The parts are not zero-padded, so 9:05:07 is stored as 9:5:7.
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

        SqlCmd.CommandText = "insert into DateSession (" & StrColumn & ") values (" & StrInsert & ")"
        SqlCmd.ExecuteNonQuery()

ErrSave:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            If SqlTrans IsNot Nothing Then SqlTrans.Rollback()
            If SqlCnsSave IsNot Nothing Then SqlCnsSave.Close()
            Exit Sub
        Else
            ' Saved becomes True only on this path, which is what lets the form close.
            SqlTrans.Commit()
            SqlCnsSave.Close()
            MsgBox("Date Changed")
            Saved = True
        End If
    End Sub

    Private Sub VisibleSep()
        For Each FrmMDI As Form In Application.OpenForms
            ' Every open form except the one tagged "mainform" and this form itself is minimized.
            If Trim(FrmMDI.Tag) <> "mainform" And Trim(FrmMDI.Name) <> Me.Name Then
                FrmMDI.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub
End Class
