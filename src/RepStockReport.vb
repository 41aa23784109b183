Imports System.Data.SqlClient
''' <summary>
''' Report viewer for the stock reports (own code, written from its caller FrmSalesCompareReport: it replaces the
''' missing form RepStockReport). CmdReport shows the rows of the work table the caller built (SKSalPurComp on
''' TranCon for StockFilter "VENDORWISEPURSALCOMPARE") in the order ReportOrder gives.
''' </summary>
Public Class RepStockReport
    Inherits System.Windows.Forms.Form
    Friend WithEvents LblHead As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleCenter}
    Friend WithEvents LblReportName As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleCenter}
    Friend WithEvents CmdReport As New Button With {.Dock = DockStyle.Bottom, .Text = "&Report"}
    Friend WithEvents Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

    Public Sub New()
        Text = "Report" : Width = 800 : Height = 600
        Controls.AddRange(New Control() {Grid, CmdReport, LblReportName, LblHead})
    End Sub

    Public Sub CmdReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdReport.Click
        If UCase(Trim(StockFilter)) <> "VENDORWISEPURSALCOMPARE" Then Exit Sub
        Dim table As New DataTable
        Using cn As New SqlConnection(TranStr)
            Call New SqlDataAdapter("select * from SKSalPurComp " & ReportOrder, cn).Fill(table)
        End Using
        Grid.DataSource = table
    End Sub
End Class
