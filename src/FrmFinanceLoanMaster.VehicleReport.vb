' Builds a vehicle report from FinanceLoanMaster, shows it in the Msf grid, and lets the user
' print or export it. Clicking LblReport rebuilds a per-node SQL view and reads it back through
' one union query that mixes heading, detail and spacer rows. The result is bound to Msf and the
' heading rows are coloured. Msf_KeyDown then works on whatever that click loaded: Escape hides
' the grid, P prints it, and F4 saves it as .xls and opens it in Excel. The view name and the
' DataSet table name both include Node_Id, so each Node_Id value gets its own view.
Imports System.Data.SqlClient

Partial Public Class FrmFinanceLoanMaster
    Inherits System.Windows.Forms.Form

    Private Sub LblReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblReport.Click

        With Msf
            .Visible = True
            .Width = 1005
            .Height = 619
        End With


        Dim adp As SqlDataAdapter
        Dim ds As DataSet
        Dim ssql As String

        Dim Con As New SqlClient.SqlConnection
        Con.ConnectionString = MainStr
        Con.Open()

        ' Create View fails if a view with this name already exists, so the name is handed to
        ' SKCLEAR before the view is rebuilt on each click.
        SKCLEAR("SKVehRepV" & Trim(Node_Id), MainCon)

        ssql = "Create View SKVehRepV" & Trim(Node_Id) & " as "
        ' The category code is mapped to a heading. 'Trans' becomes TRANSPORT VEHICLE and 'Loads'
        ' becomes MACHINARY DETAILS. Any other code, or a SubCode with no SubProduct row, becomes
        ' an empty string, and those vehicles form one group that sorts ahead of the named ones.
        ssql = ssql & " Select (case when isnull((select top 1 Category from SubProduct where SubCode=D.SubCode),'') ='Trans' then 'TRANSPORT VEHICLE' when isnull((select top 1 Category from SubProduct where SubCode=D.SubCode),'') ='Loads' then 'MACHINARY DETAILS' else '' end) Category,(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) VehicleNo,"
        ssql = ssql & " (select top 1 CusName from Customer where CusCode=D.OwnerCode) OwnerName,EngineNo,ChasisNo,Model YearOfMf,"
        ssql = ssql & " (Select Top 1 ProName from Product where ProCode=D.ProCode) Model,"
        ssql = ssql & " InsurenceDate Insur,FCDate FC,PermitDate Permit,RoadTaxDate Tax,SalSurScrab,SalSurScrabDate SalSurScrabDate,SalSurScrabRemarks"
        ' Rows with de set to 'Y' are left out. A null de counts as not 'Y', so those rows are
        ' kept.
        ssql = ssql & " from FinanceLoanMaster D where ISNULL(de,'')<>'Y'"

        ' The connection is closed before leaving, so a failed create does not leave it open.
        If Not SKCREATE(ssql, MainCon) Then
            MsgBox("Create Error Kindly ReTry")
            Con.Close()
            Exit Sub
        End If

        ' Sno 1 rows are vehicles with a null or empty SalSurScrabDate, labelled Running.
        ' VehicleNo is copied into VehicleNo1 so they sort by vehicle number.
        ssql = "select 1 Sno,Category,VehicleNo VehicleNo1,VehicleNo,OwnerName,EngineNo,ChasisNo,YearOfMf,Model,Insur,FC,Permit,Tax,'Running' SalSurScrab,SalSurScrabDate,SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "   where ISNULL(SalSurScrabDate,'')='' "
        ssql = ssql & " union all"
        ' Sno 0 gives one row per category, with the category text in the VehicleNo column as a
        ' heading.
        ssql = ssql & " select 0 Sno,Category,Null VehicleNo1,Category VehicleNo,Null OwnerName,Null EngineNo,Null ChasisNo,Null YearOfMf,Null Model,Null Insur,Null FC,Null Permit,Null Tax,Null SalSurScrab,Null SalSurScrabDate,Null SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "  where ISNULL(SalSurScrabDate,'')=''  group by Category"
        ssql = ssql & " union all"
        ' Sno 2 and Sno 3 add two empty rows after each category's running vehicles. Like the Sno
        ' 0 heading, they only appear for categories that have at least one running vehicle.
        ssql = ssql & " select 2 Sno,Category,Null VehicleNo1,Null VehicleNo,Null OwnerName,Null EngineNo,Null ChasisNo,Null YearOfMf,Null Model,Null Insur,Null FC,Null Permit,Null Tax,Null SalSurScrab,Null SalSurScrabDate,Null SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "  where ISNULL(SalSurScrabDate,'')=''  group by Category"
        ssql = ssql & " union all"
        ssql = ssql & " select 3 Sno,Category,Null VehicleNo1,Null VehicleNo,Null OwnerName,Null EngineNo,Null ChasisNo,Null YearOfMf,Null Model,Null Insur,Null FC,Null Permit,Null Tax,Null SalSurScrab,Null SalSurScrabDate,Null SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "  where ISNULL(SalSurScrabDate,'')=''  group by Category"
        ssql = ssql & " union all"
        ' This is the heading for each SalSurScrab value. The leading space makes it sort before
        ' detail rows in the same group whose vehicle numbers start with a letter or digit.
        ssql = ssql & " select 4 Sno,Category,SalSurScrab VehicleNo1,' ' + SalSurScrab VehicleNo,Null OwnerName,Null EngineNo,Null ChasisNo,Null YearOfMf,Null Model,Null Insur,Null FC,Null Permit,Null Tax,Null SalSurScrab,Null SalSurScrabDate,Null SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "  where ISNULL(SalSurScrabDate,'')<>'' group by Category,SalSurScrab "
        ssql = ssql & " union all"
        ssql = ssql & " select 4 Sno,Category,SalSurScrab VehicleNo1,VehicleNo,OwnerName,EngineNo,ChasisNo,YearOfMf,Model,Insur,FC,Permit,Tax,SalSurScrab,SalSurScrabDate,SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "   where ISNULL(SalSurScrabDate,'')<>'' "
        ssql = ssql & " union all"
        ' This blank row carries its group's SalSurScrab in VehicleNo1 and a null VehicleNo, which
        ' SQL Server sorts first within the group, so it separates each disposal group from the rows above it.
        ssql = ssql & " select 4 Sno,Category,SalSurScrab VehicleNo1,Null VehicleNo,Null OwnerName,Null EngineNo,Null ChasisNo,Null YearOfMf,Null Model,Null Insur,Null FC,Null Permit,Null Tax,Null SalSurScrab,Null SalSurScrabDate,Null SalSurScrabRemarks from SKVehRepV" & Trim(Node_Id) & "   where ISNULL(SalSurScrabDate,'')<>'' group by Category,SalSurScrab "
        ' For example, a category with two running vehicles and two vehicles dated under value X
        ' comes out as: heading 0, two Sno 1 rows, spacers 2 and 3, then for X a blank row, the '
        ' X' heading and the two detail rows.
        ssql = ssql & " Order by Category,Sno,VehicleNo1,VehicleNo"

        adp = New SqlClient.SqlDataAdapter(ssql, Con)
        ds = New DataSet
        ' The table name must match the one read back when binding the grid below.
        adp.Fill(ds, "SKVehRep" & Node_Id)
        Con.Close()

        With Msf
            .DataSource = Nothing
            .DataSource = ds.Tables("SKVehRep" & Node_Id)
            .Refresh()
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 85
            .Cols(9).Width = 80
            .Cols(10).Width = 75
            .Cols(11).Width = 100

            Dim sty2 As C1.Win.C1FlexGrid.CellStyle
            sty2 = Nothing
            sty2 = .Styles.Add("Yellow")
            sty2.BackColor = Color.Yellow

            Dim sty As C1.Win.C1FlexGrid.CellStyle
            sty = Nothing
            sty = .Styles.Add("Cyan")
            sty.BackColor = Color.Cyan

            Dim sty1 As C1.Win.C1FlexGrid.CellStyle
            sty1 = Nothing
            sty1 = .Styles.Add("Green")
            sty1.BackColor = Color.LimeGreen

            ' Row 0 is the grid's header row, so styling starts at row 1. Sno 0 headings are
            ' painted yellow and Sno 2 spacers cyan; every other row keeps the default style.
            For i As Integer = 1 To .Rows.Count - 1
                For j As Integer = 0 To .Cols.Count - 1
                    If Val(.Item(i, "Sno")) = 0 Then
                        .SetCellStyle(i, j, sty2)
                    ElseIf Val(.Item(i, "Sno")) = 2 Then
                        .SetCellStyle(i, j, sty)
                    End If
                Next
            Next

        End With


    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown

        If e.KeyCode = Keys.Escape Then
            Msf.Visible = False

        ElseIf e.KeyCode = Keys.P Then
            ' The print title carries today's date in dd/MMM/yyyy form. The flags fit the grid to
            ' the page width and show a preview first.
            Msf.PrintGrid("VEHICLE REPORT - " & Now.ToString("dd/MMM/yyyy"), C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog)

        ElseIf e.KeyCode = Keys.F4 Then

            'GETTING FILE PATH
            Dim sfd As New SaveFileDialog
            Dim sfilename As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                sfilename = sfd.FileName
            End If
            sfd.Dispose()
            ' Cancelling the dialog leaves the name empty, which ends up here.
            If Trim(sfilename) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' The file is written before Excel is checked, so it stays on disk even when Excel
            ' cannot be started.
            Msf.SaveExcel(sfilename, "VehicleReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim oExcel As Object

            oExcel = NewExcel()

            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            oExcel.Workbooks.Open(sfilename)

            oExcel.Visible = True
        End If

    End Sub

    Private Sub FrmFinanceLoanMaster_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Every resize of the form is passed to resizes, which receives the whole form.
        Me.resizes.ResizeAllControls(Me)
    End Sub
End Class
