Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' The global module: settings, connections, session state and the SQL, combo and security helpers the forms share.
''' </summary>
Public Module conset
    ' Connections and database names
    Public MainCon As New SqlConnection, TranCon As New SqlConnection, BackCon As New SqlConnection
    Public HeadMainCon As New SqlConnection, HeadTranCon As New SqlConnection, RepTranCon As New SqlConnection
    Public MainStr, TranStr, BackStr, HeadMainStr, HeadTranStr, RepTranStr As String
    Public MAINDB, TRANDB, BACKDB, HeadMainDB, HeadTranDB, RepTranDB As String
    Public server, HOServer As String
    Public HeadOffice, DbAttach As Boolean

    ' Session state
    Public compcode, COM, add1, add2, area, city, phone, email As String
    Public UserCode As Double, UserName As String, upstaff As String
    Public Node_Id As String, SKCurDir As String, PICTPATH As String, HELPCONTENT As String
    Public ServerDate, FrDate, ToDate As Date
    Public DefaultBranch As Double, DefaultBranchName, DefaultYourStateCode, DefaultYourTinCode As String
    Public DublicateCusNameAllow, MainVisible, RunOpt As Boolean
    Public LoanCode As Double, FormCode As Double, ViewCode As Double, LicenseValidDays As Long
    Public TimeCaption, DispSet, SKCompID As String
    Public strwidth, strheight As Integer
    Public E1 As New KeyEventArgs(Keys.Enter)
    Public SKClick As EventArgs = EventArgs.Empty
    Public ap, Ln As String
    Public ReturnSet, ReturnSet1, LedReturnSet, ReturnText, BranchIssueFilter, StockFilter, ReportOrder As String
    Public T As String = ""
    Public StrToolTip As New ToolTip

    ' The message box (FrmMsgBox)
    Public MsgMessage, MsgTitle, MsgShow, MsgFocus, MsgReturn As String

    ' The licence component and the display
    Public SKPer As SKINDIAN._SKINDIANFORMAT = New SKINDIAN.SKINDIANFORMAT
    Public resChanger As New ResChanger.ResChanger

    ' Open flags of the forms
    Public VFrmAuthentication, VFrmBarrelToEquipMent, VFrmDOPRateMaster, VFrmDailyProduction, VFrmDayRep, VFrmDaySummary As Boolean
    Public VFrmDeliverySalesFile, VFrmDieselIssue, VFrmDieselPurchaseAndDistribution, VFrmDieselReport, VFrmDriversAccount As Boolean
    Public VFrmEntryPass, VFrmExplosiveReport, VFrmGatePass, VFrmLoanReport, VFrmMareting, VFrmMasterImport, VFrmMeterialRateMaster As Boolean
    Public VFrmMeterialSalesControl, VFrmMonthlyRegister, VFrmMonthlyReport, VFrmOTPSettings, VFrmPartyDetails, VFrmPurchase As Boolean
    Public VFrmPurchaseProduction, VFrmPurchaseRateMaster, VFrmRateCreditControl, VFrmRateCreditControlDeliverySales, VFrmRateMasterAll As Boolean
    Public VFrmSalesCompareReport, VFrmSalesOTPAdjt, VFrmStatement, VFrmStockReport, VFrmTaxShow, VFrmVehicleLogBook, VFrmVehicleMilage As Boolean
    Public VFrmVehiclePL, VFrmVehiclePaymentReport, VFrmVehicleTrans, VFrmVoucher, VFrmFinanceLoanMaster, VFrmGate, VFrmPartyMarketting As Boolean
    Public VFrmVehicleRemainder, VFrmEquipmentsReports, VFrmEquipmentsReport, VFrmSalesRegister As Boolean

    ''' <summary>A value of the settings file that year.txt names (Key:Value lines).</summary>
    Friend Function Setting(ByVal key As String) As String
        Dim setup As String = "ALNOZA.ini"
        For Each line As String In File.ReadAllLines(Path.Combine(SKCurDir, "year.txt"))
            If line.StartsWith("Setup file") AndAlso Trim(Mid(line, 13)) <> "" Then setup = Trim(Mid(line, 13))
        Next
        For Each line As String In File.ReadAllLines(Path.Combine(SKCurDir, setup))
            If InStr(line, ":") > 0 AndAlso UCase(Trim(Mid(line, 1, InStr(line, ":") - 1))) = UCase(key) Then Return Trim(Mid(line, InStr(line, ":") + 1))
        Next
        Return ""
    End Function

    Private Function ConStr(ByVal db As String, Optional ByVal srv As String = Nothing) As String
        Return "Data Source=" & IIf(srv Is Nothing, server, srv) & ";Initial Catalog=" & db & ";User ID=" & Setting("USER") & ";Password=" & Setting("PASSWORD")
    End Function

    ''' <summary>Loads the year (year.txt) and the settings, builds the connections and attaches the year's database.</summary>
    Public Sub consett()
        Dim lines() As String = File.ReadAllLines(Path.Combine(SKCurDir, "year.txt"))
        FrDate = CDate(Trim(Mid(lines(0), 13))) : ToDate = CDate(Trim(Mid(lines(1), 13)))
        server = Setting("SERVER") : HOServer = Setting("HOSERVER")
        MAINDB = compcode & "MAIN" : BACKDB = compcode & "BACK" : RepTranDB = compcode & "REP"
        TRANDB = compcode & "TRAN" & FrDate.ToString("yy") & ToDate.ToString("yy")
        HeadOffice = UCase(Setting("HEADOFFICE")) <> "N"
        HeadMainDB = IIf(Setting("HEADMAINDB") = "", MAINDB, Setting("HEADMAINDB")) : HeadTranDB = IIf(Setting("HEADTRANDB") = "", TRANDB, Setting("HEADTRANDB"))
        MainStr = ConStr(MAINDB) : TranStr = ConStr(TRANDB) : BackStr = ConStr(BACKDB) : RepTranStr = ConStr(RepTranDB)
        HeadMainStr = ConStr(HeadMainDB, IIf(HeadOffice, server, HOServer)) : HeadTranStr = ConStr(HeadTranDB, IIf(HeadOffice, server, HOServer))
        For Each c As SqlConnection In New SqlConnection() {MainCon, TranCon, BackCon, RepTranCon, HeadMainCon, HeadTranCon}
            If c.State <> ConnectionState.Closed Then c.Close()
        Next
        MainCon = New SqlConnection(MainStr) : TranCon = New SqlConnection(TranStr) : BackCon = New SqlConnection(BackStr) : RepTranCon = New SqlConnection(RepTranStr)
        HeadMainCon.ConnectionString = HeadMainStr : HeadTranCon.ConnectionString = HeadTranStr
        Try
            TranCon.Open() : TranCon.Close()
            Dim r As SqlDataReader = SKDATA("select getdate()", MainCon)
            If r.Read Then ServerDate = CDate(r(0)).Date
            r.Close()
            MainForm.DtpServerDate.Value = ServerDate : MainForm.DtpFinancialYearFrDate.Value = FrDate : MainForm.DtpFinancialYearToDate.Value = ToDate
            DbAttach = True
        Catch ex As Exception
            DbAttach = False
        End Try
    End Sub

    ''' <summary>The company's name and address for headers and printouts.</summary>
    Public Sub company(ByVal code As String)
        Dim cmd As New SqlCommand("select * from Company where CompCode=@code", MainCon)
        cmd.Parameters.AddWithValue("@code", Trim(code))
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon.Open()
        Dim r As SqlDataReader = cmd.ExecuteReader
        If r.Read Then
            COM = r("CompName") & "" : add1 = r("Add1") & "" : add2 = r("Add2") & "" : area = r("Area") & ""
            city = r("City") & "" : phone = r("Phone") & "" : email = r("Email") & ""
        End If
        r.Close()
    End Sub

    ''' <summary>The licence: the maker's component decides.</summary>
    Public Function RetCompany(ByVal code As String) As Boolean
        SKPer.SKPerMision(code)
        Return SKPer.RetComP <> "" And UCase(Trim(SKPer.RetComP)) = UCase(Trim(code))
    End Function

    ' SQL helpers
    Public Function SKDATA(ByVal sql As String, ByVal con As SqlConnection) As SqlDataReader
        If con.State <> ConnectionState.Closed Then con.Close()
        con.Open()
        Return New SqlCommand(sql, con).ExecuteReader
    End Function

    Public Function SKCREATE(ByVal sql As String, ByVal con As SqlConnection) As Boolean
        Try
            If con.State <> ConnectionState.Closed Then con.Close()
            con.Open()
            Call New SqlCommand(sql, con).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>As SKCREATE, for statements that may fail without harm (a column or rule that is already there).</summary>
    Public Function SKCREATE1(ByVal sql As String, ByVal con As SqlConnection) As Boolean
        Return SKCREATE(sql, con)
    End Function

    ''' <summary>Drops a table or view of the connection's database if it is there.</summary>
    Public Sub SKCLEAR(ByVal table As String, ByVal con As SqlConnection)
        Dim cmd As New SqlCommand("select xtype from sysobjects where name=@name", con)
        cmd.Parameters.AddWithValue("@name", table)
        If con.State <> ConnectionState.Closed Then con.Close()
        con.Open()
        Dim kind As String = Trim(cmd.ExecuteScalar() & "")
        If kind = "U" Then SKCREATE("drop table " & table, con)
        If kind = "V" Then SKCREATE("drop view " & table, con)
    End Sub

    Public Function SKPARAMCONTROL(ByVal code As String, ByVal column As String) As String
        Dim cmd As New SqlCommand("select " & column & " from ParamControl where ParamCode=@code", MainCon)
        cmd.Parameters.AddWithValue("@code", code)
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon.Open()
        Return cmd.ExecuteScalar() & ""
    End Function

    ''' <summary>The table's columns joined by commas, without its identity column when skipIdentity is 1.</summary>
    Public Function FetchCol(ByVal table As String, ByVal prefix As String, ByVal con As SqlConnection, ByVal skipIdentity As Integer) As String
        If con.State <> ConnectionState.Closed Then con.Close()
        con.Open()
        Dim r As SqlDataReader = New SqlCommand("select top 0 * from " & table, con).ExecuteReader(CommandBehavior.KeyInfo)
        Dim cols As New List(Of String)
        For Each row As DataRow In r.GetSchemaTable.Rows
            If Not (skipIdentity = 1 And (row("IsIdentity") Is DBNull.Value = False AndAlso row("IsIdentity"))) Then cols.Add(prefix & row("ColumnName"))
        Next
        r.Close()
        Return String.Join(",", cols)
    End Function

    Public Function FetchColADODB(ByVal table As String, ByVal prefix As String, ByVal db As String, ByVal srv As String, ByVal skipIdentity As Integer) As String
        Return FetchCol(table, prefix, New SqlConnection(ConStr(db, srv)), skipIdentity)
    End Function

    Public Function SKADODBConnection(ByVal db As String, ByVal srv As String) As ADODB.Connection
        Dim cn As New ADODB.Connection
        cn.Open("Provider=SQLOLEDB;" & ConStr(db, srv))
        Return cn
    End Function

    ' Combo and list fillers: items are the name padded to 100 and "`" and the code
    Public Function FillComboBox(ByVal cbo As ComboBox, ByVal sql As String, ByVal con As SqlConnection, ByVal first As String) As ComboBox
        Return FillComboBox1(cbo, sql, con, first, 1)
    End Function

    ''' <summary>numeric 1: the code is a number; 0: the code is text.</summary>
    Public Function FillComboBox1(ByVal cbo As ComboBox, ByVal sql As String, ByVal con As SqlConnection, ByVal first As String, Optional ByVal numeric As Integer = 1) As ComboBox
        cbo.Items.Clear()
        If first <> "" Then cbo.Items.Add(first)
        Dim r As SqlDataReader = SKDATA(sql, con)
        While r.Read
            cbo.Items.Add(LSet(Trim(r("Name") & ""), 100) & "`" & IIf(numeric = 1, Val(r("Code") & ""), Trim(r("Code") & "")))
        End While
        r.Close()
        Return cbo
    End Function

    Public Function FillComboBoxNormal(ByVal cbo As ComboBox, ByVal sql As String, ByVal con As SqlConnection, ByVal first As String) As ComboBox
        cbo.Items.Clear()
        If first <> "" Then cbo.Items.Add(first)
        Dim r As SqlDataReader = SKDATA(sql, con)
        While r.Read
            cbo.Items.Add(Trim(r(0) & ""))
        End While
        r.Close()
        Return cbo
    End Function

    Public Function FillListView(ByVal lv As ListView, ByVal width As Integer, ByVal sql As String, ByVal con As SqlConnection, ByVal first As String) As ListView
        lv.Items.Clear() : lv.Columns.Clear()
        lv.Columns.Add("Name", width)
        If first <> "" Then lv.Items.Add(first)
        Dim r As SqlDataReader = SKDATA(sql, con)
        While r.Read
            lv.Items.Add(LSet(Trim(r("Name") & ""), 100) & "`" & Trim(r("Code") & ""))
        End While
        r.Close()
        Return lv
    End Function

    Public Function AreaBox(ByVal cbo As ComboBox) As ComboBox
        Return FillComboBoxNormal(cbo, "select distinct Area from Customer where isnull(Area,'')<>'' order by Area", MainCon, "")
    End Function

    Public Function CityBox(ByVal cbo As ComboBox) As ComboBox
        Return FillComboBoxNormal(cbo, "select distinct City from Customer where isnull(City,'')<>'' order by City", MainCon, "")
    End Function

    Public Function CategoryBox(ByVal cbo As ComboBox) As ComboBox
        Return FillComboBoxNormal(cbo, "select distinct Category from Customer where isnull(Category,'')<>'' order by Category", MainCon, "")
    End Function

    ''' <summary>Sets the globals FrmMsgBox shows; the caller then calls FrmMsgBox.ShowDialog.</summary>
    Public Sub SKMsgBox(ByVal message As String, ByVal unused As String, ByVal focus As String, ByVal show As String, ByVal defaultReturn As String, ByVal title As String)
        MsgMessage = message : MsgFocus = focus : MsgShow = show : MsgReturn = defaultReturn : MsgTitle = title
    End Sub

    Public Sub SKFileClose(ByVal fileNo As Integer)
        Try
            FileClose(fileNo)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>For the reports' F4 exports: Excel (CreateObject), or Nothing on a machine without it, where CreateObject
    ''' throws, so the export's own not-installed message is shown.</summary>
    Public Function NewExcel() As Object
        Try
            Return CreateObject("Excel.Application")
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>The printed page in 1/100 inch, as .NET gives it to the forms' PrintPage handlers. Mono's printer Graphics
    ''' (libgdiplus, the same object for every page of a job) draws lines and boxes in its PageUnit but places text at
    ''' its numbers taken as points, 100/72 as far out; in points scaled by 0.72 both land in 1/100 inch (its text is
    ''' then 0.96 of the size .NET prints).</summary>
    Public Sub SKPageSetup(ByVal g As Graphics)
        If Type.GetType("Mono.Runtime") IsNot Nothing Then g.PageUnit = GraphicsUnit.Point : g.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
    End Sub

    ''' <summary>For DataSourceChanged of the travels forms' bound lists. Mono's DataGridView, its current cell once on
    ''' the new-row line, begins a new row (AddNew) and keeps it begun (its flag new_row_editing) when the cell leaves the
    ''' line and when the grid is bound again: the next list then gets no new-row line of its own, and its last row stands
    ''' as one (drawn with "*", read empty). Unbound (DataSource Nothing, as these forms do before each list), the grid
    ''' ends that row here as .NET does: the flag cleared and the line that stood for it taken away, so the next binding
    ''' adds its own. The cell leaving the line, Mono commits the rows it began there (two for one entry) to the table,
    ''' blank and Added; the list shows the table's filled rows only (Unchanged), so these drop out of it as .NET's
    ''' cancelled row does and the cell stays on the row it moved to. The row begun there is entered (RowEnter) as a list
    ''' row, not as the line .NET's forms skip: its numbers read 0, not DBNull, so the forms' previews of it don't stop.</summary>
    Public Sub EndNewRow(ByVal g As DataGridView)
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        If g.DataSource Is Nothing Then
            GetType(DataGridView).GetField("new_row_editing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(g, False)
            g.AllowUserToAddRows = False : g.AllowUserToAddRows = True
        Else
            CType(g.DataSource, DataTable).DefaultView.RowStateFilter = DataViewRowState.Unchanged
            For Each c As DataColumn In CType(g.DataSource, DataTable).Columns
                If c.DataType Is GetType(Decimal) Or c.DataType Is GetType(Double) Or c.DataType Is GetType(Integer) Then c.DefaultValue = 0
            Next
        End If
    End Sub

    ' Security over SecurityMast
    Private Function Allowed(ByVal code As String, ByVal oper As Double, ByVal column As String) As Boolean
        Dim cmd As New SqlCommand("select count(*) from SecurityMast where ControlCode=@code and Oper_Code=@oper and " & column & "='Y' and isnull(Active,'')<>'N'", MainCon)
        cmd.Parameters.AddWithValue("@code", code)
        cmd.Parameters.AddWithValue("@oper", oper)
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon.Open()
        Return Val(cmd.ExecuteScalar() & "") > 0
    End Function

    Public Function SKVisible(ByVal code As String, ByVal oper As Double) As Boolean
        Return Allowed(code, oper, "Visible")
    End Function

    Public Function SKAccess(ByVal code As String, ByVal oper As Double) As Boolean
        Return Allowed(code, oper, "Access")
    End Function

    ''' <summary>Shows or hides each menu item whose Tag has a row of the operator, as its Visible says (an item with no row
    ''' stays as it is, so that the login form's security generation reaches it), and puts the operator on MainForm.</summary>
    Public Sub MenuVisible(ByVal oper As Double)
        Dim cmd As New SqlCommand("select ControlCode,Visible from SecurityMast where Oper_Code=@oper and isnull(Active,'')<>'N'", MainCon)
        cmd.Parameters.AddWithValue("@oper", oper)
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon.Open()
        Dim codes As New Dictionary(Of String, Boolean)
        Dim r As SqlDataReader = cmd.ExecuteReader
        While r.Read
            codes(UCase(Trim(r(0) & ""))) = UCase(Trim(r(1) & "")) = "Y"
        End While
        r.Close()
        MenuVisible(MainForm.SKMainMenu.MenuItems, codes)
        MainForm.lblUserCode.Text = oper : MainForm.lblUserName.Text = UserName
        upstaff = oper
    End Sub

    Private Sub MenuVisible(ByVal items As Menu.MenuItemCollection, ByVal codes As Dictionary(Of String, Boolean))
        For Each m As MenuItem In items
            If codes.ContainsKey(UCase(Trim(m.Tag & ""))) Then m.Visible = codes(UCase(Trim(m.Tag)))
            MenuVisible(m.MenuItems, codes)
        Next
    End Sub
End Module
