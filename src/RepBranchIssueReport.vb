''' <summary>
''' The report form FrmPurchase's RecPrint opens for a receipt (its source is missing): only what the caller uses.
''' The caller fills the table SKPrint (TranCon's database), sets BranchIssueFilter = "CASHRECEIPT", the heading
''' labels and Text, then runs CmdReport_Click, which shows the table's rows under the headings.
''' </summary>
Public Class RepBranchIssueReport
    Inherits System.Windows.Forms.Form

    Public LblHead, LblReportName, LblSite, LblMeterial, LblVehicle, LblDate, LblTrans As Label
    Public WithEvents CmdReport As Button
    Public Report As DataGridView

    Public Sub New()
        Dim y As Integer = 5
        For Each l As Label In New Label() {New Label, New Label, New Label, New Label, New Label, New Label, New Label}
            l.SetBounds(5, y, 900, 18) : Controls.Add(l) : y += 20
        Next
        LblHead = Controls(0) : LblReportName = Controls(1) : LblSite = Controls(2) : LblMeterial = Controls(3) : LblVehicle = Controls(4) : LblDate = Controls(5) : LblTrans = Controls(6)
        CmdReport = New Button With {.Text = "&Report"} : CmdReport.SetBounds(5, y, 90, 26) : Controls.Add(CmdReport)
        Report = New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False} : Report.SetBounds(5, y + 30, 900, 420) : Controls.Add(Report)
        ClientSize = New Size(910, y + 455)
        Name = "RepBranchIssueReport"
    End Sub

    ''' <summary>Shows the rows of the table the filter names.</summary>
    Public Sub CmdReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdReport.Click
        If BranchIssueFilter <> "CASHRECEIPT" Then Exit Sub
        Dim t As New DataTable
        Using a As New SqlClient.SqlDataAdapter("select * from SKPrint", TranStr)
            a.Fill(t)
        End Using
        Report.DataSource = t
    End Sub
End Class
