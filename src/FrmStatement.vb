' Builds a party statement: the user picks a customer, an optional material and a date range, and
' CmdView_Click fills the MsfReport grid. The grid gets an address header, an opening balance, one
' row per bill, a running balance and closing TOTAL and BALANCE rows. The opening balance is
' summed into a per-node SKOP table before the period query runs. Hidden grid columns 12 to 21
' carry each row's keys and audit text. Row changes read these columns to show who billed and
' scanned the bill and its slip image, and a double-click reads them to open the matching sales
' bill. ViewShowTF is cleared at the start of a view and set at the end, so row changes are
' ignored while the grid is being rebuilt.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid
Public Class FrmStatement
    Dim PrjCode, StartI, R As Integer
    Dim DtpOrderDates As Date
    Dim SearchStr As String = ""
    ''' <summary>
    ''' ViewShowTF is False from the start of CmdView_Click until the grid is fully built.
    ''' MsfReport_RowColChange exits while it is False, so the label and picture lookups never run
    ''' against a half-filled grid.
    ''' </summary>
    Dim addressShow, ViewShowTF As Boolean
    Dim EntMode, AddressMode As Integer
    Dim Ecuscode, CusCode As Double
    Dim ViewDate As Boolean
    Dim BulkRateRandom As Boolean
    Dim EIntLineSet As Integer
    Dim AddLessFlag, StrBut As String
    Dim AddLessCode, ActRate, PurRate, AgentCode As Double
    Dim IntLineSet As Integer
    Dim CreditBalAllow As Boolean
    Dim BottomPrint As String
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlTransaction
    Dim YearNo As String
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsc As New DataTable
    Dim WholeSale1, WholeSale2, WholeSale3, WholeSale4, WholeSale5 As Double
    Dim TxtOrderNo As String
    Dim OrderRecIssNo As Long
    Private Sub FrmStatement_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Restores the main window when this form closes. If ReturnSet names the screen that opened
    ''' this statement, that screen's menu handler is invoked again and ReturnSet is cleared, so the
    ''' return happens only once.
    ''' </summary>
    Private Sub FrmStatement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmStatement = False
        MainForm.ViewSet()
        If ReturnSet = "SALESREGISTER" Then
            MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, SKClick)
            ReturnSet = ""
        ElseIf ReturnSet = "SALES" Then
            MainForm.MnuSuperSales_Click(MainForm.MnuSuperSales, SKClick)
            ReturnSet = ""
        End If
    End Sub

    ''' <summary>
    ''' Prepares the form. It shows the placeholder image, reads the slip-image folder and fills
    ''' both combo boxes. CmdView_Click later relies on the party combo text carrying a backtick
    ''' followed by the customer code.
    ''' </summary>
    Private Sub FrmStatement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
        ' The picture folder comes from a stored parameter. A blank value makes the slip lookup in
        ' MsfReport_RowColChange impossible, so the form warns and closes.
        Me.TxtPictPath.Text = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Invalid Picture Path")
            Me.Close()
        End If
        ' Slip images are looked up in the DS subfolder of the configured path. For example, a
        ' configured path of P:\Scan becomes P:\Scan\DS.
        TxtPictPath.Text = IO.Path.Combine(TxtPictPath.Text, "DS")
        ' Only customers in the CUSTOMER category that are not flagged deleted (de = 'Y') are
        ' offered. The first one is preselected so that View has a party to work with.
        Me.CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & _
                       " and Category in('CUSTOMER')  Order by Name", MainCon, "", 1)
        If CmbParty.Items.Count > 0 Then
            CmbParty.Text = CmbParty.Items(0)
        End If
        ' Lists active materials that are marked for sale. CmdView_Click treats an ALL or blank
        ' selection as no material filter.
        Me.CboMeterial = FillComboBoxNormal(CboMeterial, "Select SubProName Name from Subproduct S where isnull(Active,'')<>'N' " & _
                        " and isnull(Sales,'')='Y' Order by Name", MainCon, "ALL")
    End Sub

    ''' <summary>
    ''' Rebuilds the whole statement for the selected party and date range. The steps run in order:
    ''' opening balance into a temp table, the period query text, the address and title header rows,
    ''' the column caption row, the opening balance row, one row per bill, the running balance
    ''' column, and finally the TOTAL and BALANCE rows.
    ''' </summary>
    Public Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ViewShowTF = False
        ' The customer code is the text after the first backtick in the combo text. For "PARTY
        ' A`25", InStr returns 8, Mid from position 9 gives "25", and Val gives 25. With no
        ' backtick, InStr gives 0 and Mid returns the whole name, which Val normally turns into 0,
        ' so the view stops here.
        If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Select Party Name")
            Exit Sub
        End If
        With MsfReport
            ViewDate = False

            Dim CellStyle, CellStyle1, CellStyle3, CellStyle4, CellStyle6 As CellStyle
            Dim CellStyle8, CellStyle9, CellStyle10, CellStyle11, CellStyle12 As CellStyle
            Dim SqlCon As SqlConnection

            ' Named styles used later: Yellow marks the TOTAL row and Cyan, with a bold 12-point
            ' font, marks the BALANCE row. The other colours are registered here but are not
            ' applied anywhere in this method.
            CellStyle1 = .Styles.Add("Yellow")
            CellStyle1.BackColor = System.Drawing.Color.Yellow

            CellStyle9 = .Styles.Add("Cyan")
            CellStyle9.BackColor = Color.Cyan
            CellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

            CellStyle12 = .Styles.Add("White")
            CellStyle12.BackColor = Color.White

            CellStyle3 = .Styles.Add("Blue")
            CellStyle3.BackColor = Color.MediumPurple

            CellStyle8 = .Styles.Add("Green")
            CellStyle8.BackColor = Color.LightGreen

            CellStyle10 = .Styles.Add("Rose")
            CellStyle10.BackColor = Color.DeepPink

            CellStyle11 = .Styles.Add("Gray")
            CellStyle11.BackColor = Color.LightGray

            CellStyle6 = .Styles.Add("Orange")
            CellStyle6.BackColor = Color.Orange

            CellStyle4 = .Styles.Add("Red")
            CellStyle4.BackColor = Color.LightPink

            SqlCon = New SqlConnection
            Dim SqlStr As String = ""
            Dim Sno, RI, RRO, RIndex, ListPost As Integer
            Dim SqlDrP, SqlDrP1 As SqlDataReader
            Dim MNo, TotDiffAmt, BillNo1 As String

            SqlCon.ConnectionString = TranStr
            SqlCon.Open()
            .Visible = True

            Dim Opamt As Double = 0

            ' SKCLEAR is called with the same per-node table name before the SELECT … INTO below
            ' runs. SELECT INTO fails if its target table already exists.
            Call SKCLEAR("SKOP" & Trim(Node_Id), TranCon)

            ' The opening balance is gathered from three sources into SKOP<Node_Id>: DPurchase
            ' before the From date, every OpeningBal row regardless of date, and Collection before
            ' the From date. Each union branch produces one summed row. For a blank ConvertString
            ' and for WC, receipts (R) count as plus and issues as minus. For WR the sign is
            ' reversed.
            MNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                  "when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," & _
                  "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) " & _
                  "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight into SKOP" & Trim(Node_Id) & _
                  " from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) & _
                  " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            MNo = MNo & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
                  "when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," & _
                  "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) " & _
                  "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight  from OpeningBal  with (nolock) where " & _
                  "isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) & " "
            MNo = MNo & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where " & _
                  "isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) & _
                  " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            ' SKCREATE receives the SELECT … INTO text built above. The INTO sits in the first
            ' union branch, so all three branch totals land as rows in the node's SKOP table.
            SKCREATE(MNo, TranCon)

            ' The opening balance is the negated sum of the three branch amounts, rounded to 2
            ' decimals. For example, a single earlier DPurchase issue of 2000 sums to -2000, which
            ' gives an Opamt of 2000 and later shows as an opening debit.
            SqlDrP = SKDATA("select Sum(isnull(Amount,0)) Amount,Sum(isnull(weight,0)) Weight " & _
                            " from SKOP" & Trim(Node_Id) & "  with (nolock) ", TranCon)
            If SqlDrP.Read = True Then
                Opamt = CDbl(Format(Val(SqlDrP("Amount") & "") * -1, "0.00"))
            End If
            ' Sales branch of the period query. It groups Sales lines per bill and material and
            ' returns the bill total in Amount with Debit and Credit null. Because of this, sales
            ' rows fill the hidden Value column but add nothing to the Debit, Credit or
            ' running-balance columns. Sno1 is 0 here and 1 in every other branch, so on the same
            ' date and bill number the sales row sorts first.
            SqlStr = "select DelReason,MethodDetails,'SALES' Det,D.UpTime,(Select top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=(Select Top 1 AuditStaff from MemoTrans where isnull(de,'')<>'Y' " & _
                     "and BillNo=D.BillNo)) ScanedBy,(Select top 1 OperName From " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,VehicleNo,BillNo,RDate,RecIssNo BillNos," & _
                     "Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            SqlStr = SqlStr & " where CusCode=D.TCusCode) Partyname,VehicleNo,"
            SqlStr = SqlStr & " (Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) MeterialName,sum(Pieces) Qty,MRP Rate,sum(Total) Amount,Null Debit,Null Credit,"
            SqlStr = SqlStr & " Tcuscode,RefNo,YearControl,0 Sno,0 Sno1,'I' RecIss"
            SqlStr = SqlStr & " from Sales D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                SqlStr = SqlStr & " and isnull(D.TCusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
            End If
            ' The material filter is matched by name to the first SubProduct with that name.
            ' Quotes in the name are doubled so they stay inside the SQL string literal.
            If Trim(Me.CboMeterial.Text) <> "" And UCase(Trim(Me.CboMeterial.Text)) <> "ALL" Then
                SqlStr = SqlStr & " and isnull(D.SubCode,0)=(Select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(Me.CboMeterial.Text), "'", "''") & "') "
            End If
            SqlStr = SqlStr & " group by DelReason,MethodDetails,UpTime,UpStaff,VehicleNo,MRP,SubCode,(case when isnull(Hold,'')='C' then 'CRUSHER SALES' else 'DELIVERY SALES' end),BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode,VehicleNo  "
            SqlStr = SqlStr & " Union All "
            ' Collection branch. RecIss 'I' fills Debit and 'R' fills Credit, while EntryPoint
            ' fills the material column. The party filter is applied only when the code is above
            ' zero, and CmdView_Click has already exited for zero.
            SqlStr = SqlStr & " select Null DelReason,Null MethodDetails,'COLLECTION' Det,D.UpTime,Null ScanedBy,(Select top 1 OperName From " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,Null VehicleNo,BillNo,RDate,RecIssNo BillNos," & _
                                "Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            SqlStr = SqlStr & " where CusCode=D.CusCode) Partyname,Null VehicleNo,EntryPoint MeterialName,Null Qty,Null Rate,Null Amount," & _
                            "(case when ISNULL(RecIss,'')='I' then isnull(Amount,0) End) Debit,(case when ISNULL(RecIss,'')='R' then isnull(Amount,0) End) Credit,"
            SqlStr = SqlStr & " cuscode,RefNo,YearControl,0 Sno,1 Sno1,RecIss"
            SqlStr = SqlStr & " from Collection D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                SqlStr = SqlStr & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
            End If
            'Purchase
            SqlStr = SqlStr & " Union All "
            ' DPurchase rows come in three mutually exclusive groups split by EntryPoint:
            ' PURCHASE, EXPLOSIVE DISTRIPUTION, and everything else. This group prefixes the
            ' material name with "PURCHASE " and posts the amount to Debit or Credit by RecIss.
            SqlStr = SqlStr & " select Null DelReason,Null MethodDetails,'DPURCHASE' Det,D.UpTime,Null ScanedBy,(Select top 1 OperName From " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,Null VehicleNo,BillNo,RDate,RecIssNo BillNos," & _
                                "Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            SqlStr = SqlStr & " where CusCode=D.CusCode) Partyname,Null VehicleNo,'PURCHASE ' + isnull((Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode),'') MeterialName,Null Qty,Null Rate,Null Amount," & _
                            "(case when ISNULL(RecIss,'')='I' then isnull(Amount,0) End) Debit,(case when ISNULL(RecIss,'')='R' then isnull(Amount,0) End) Credit,"
            SqlStr = SqlStr & " cuscode,RefNo,YearControl,0 Sno,1 Sno1,RecIss"
            SqlStr = SqlStr & " from DPurchase D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SqlStr = SqlStr & " and isnull(EntryPoint,'') in('PURCHASE') "
            If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                SqlStr = SqlStr & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
            End If
            SqlStr = SqlStr & " Union All "
            ' For this group the grid's bill key is BillNo followed by Rno, so lines sharing a
            ' BillNo but differing in Rno stay on separate grid rows. Qty for SubCode 13 is Pieces
            ' divided by 200, so 1000 pieces shows as 5. Rate is returned as well.
            SqlStr = SqlStr & " select Null DelReason,Null MethodDetails,'DPURCHASE' Det,D.UpTime,Null ScanedBy,(Select top 1 OperName From " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,Null VehicleNo,cast(isnull(BillNo,'') as varchar(100)) + cast(isnull(Rno,0) as varchar(100)) BillNo,RDate,RecIssNo BillNos," & _
                                "Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            SqlStr = SqlStr & " where CusCode=D.CusCode) Partyname,Null VehicleNo,isnull((Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode),'') MeterialName,(case when isnull(SubCode,0)=13 then isnull(Pieces,0)/200 else Pieces end) Qty," & _
                            "Rate,Null Amount," & _
                            "(case when ISNULL(RecIss,'')='I' then isnull(Amount,0) End) Debit,(case when ISNULL(RecIss,'')='R' then isnull(Amount,0) End) Credit,"
            SqlStr = SqlStr & " cuscode,RefNo,YearControl,0 Sno,1 Sno1,RecIss"
            SqlStr = SqlStr & " from DPurchase D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SqlStr = SqlStr & " and isnull(EntryPoint,'') in('EXPLOSIVE DISTRIPUTION') "
            If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                SqlStr = SqlStr & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
            End If
            SqlStr = SqlStr & " Union All "
            SqlStr = SqlStr & " select Null DelReason,Null MethodDetails,'DPURCHASE' Det,D.UpTime,Null ScanedBy,(Select top 1 OperName From " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,Null VehicleNo,BillNo,RDate,RecIssNo BillNos," & _
                                "Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            ' Catch-all DPurchase group. The material column shows the name of the customer in
            ' AgainstCusCode instead of a product.
            SqlStr = SqlStr & " where CusCode=D.CusCode) Partyname,Null VehicleNo,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer  where CusCode=D.AgainstCusCode) MeterialName,Null Qty,Null Rate,Null Amount," & _
                            "(case when ISNULL(RecIss,'')='I' then isnull(Amount,0) End) Debit,(case when ISNULL(RecIss,'')='R' then isnull(Amount,0) End) Credit,"
            SqlStr = SqlStr & " cuscode,RefNo,YearControl,0 Sno,1 Sno1,RecIss"
            SqlStr = SqlStr & " from DPurchase D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SqlStr = SqlStr & " and isnull(EntryPoint,'') not in('PURCHASE','EXPLOSIVE DISTRIPUTION') "
            If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                SqlStr = SqlStr & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
            End If

            ' Every branch returns Sno 0, so the effective order is date, then bill key, then
            ' branch (sales first), then RecIssNo and RecIss. Grouping rows by bill below depends
            ' on rows for the same BillNo arriving next to each other.
            SqlStr = SqlStr & " order by Sno,RDate,BillNo,Sno1,RecIssNo,RecIss"
            .Clear()
            .Rows.Count = 0
            ' 22 columns: 1 to 11 are the visible statement, 0 and 8 are hidden, and 12 to 21 are
            ' hidden carriers read by RowColChange and DoubleClick.
            .Cols.Count = 22

            CellStyle = .Styles.Add("bigFont")
            CellStyle.Font = Label73.Font
            CellStyle.ForeColor = Label1.ForeColor

            ' Header rows come from the party's Customer record. Every column of a header row gets
            ' the same text and the row is allowed to merge, so the text shows as one band across
            ' the grid. If no record is found, only the statement title row is added.
            SqlDrP1 = SKDATA("Select * from Customer where CusCode=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))), MainCon)
            If SqlDrP1.Read = True Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                For ListPost = 0 To .Cols.Count - 1
                    .Item(.Row, ListPost) = Trim(SqlDrP1.Item("CusName") & "")
                    .SetCellStyle(.Row, ListPost, CellStyle)
                Next
                .AllowMerging = 1
                .Rows(.Row).AllowMerging = True
                .Cols(1).TextAlign = 4
                .Rows(.Row).HeightDisplay = 30
                MNo = Trim(SqlDrP1.Item("DoorNo") & "")
                ' Door number and Add1 share one line joined by ", ". A blank door number leaves
                ' just Add1, and a line that ends up blank is skipped.
                If Trim(MNo) <> "" Then MNo = MNo & ", "
                MNo = MNo & Trim(SqlDrP1.Item("Add1") & "")
                If Trim(MNo) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    For ListPost = 0 To .Cols.Count - 1
                        .Item(.Row, ListPost) = Trim(MNo)
                    Next
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Cols(1).TextAlign = 4
                End If
                MNo = Trim(SqlDrP1.Item("Add2") & "")
                If Trim(MNo) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    For ListPost = 0 To .Cols.Count - 1
                        .Item(.Row, ListPost) = Trim(MNo)
                    Next
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Cols(1).TextAlign = 4
                End If
                MNo = Trim(SqlDrP1.Item("Add3") & "")
                If Trim(MNo) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    For ListPost = 0 To .Cols.Count - 1
                        .Item(.Row, ListPost) = Trim(MNo)
                    Next
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Cols(1).TextAlign = 4
                End If
                MNo = Trim(SqlDrP1.Item("Area") & "")
                If Trim(MNo) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    For ListPost = 0 To .Cols.Count - 1
                        .Item(.Row, ListPost) = Trim(MNo)
                    Next
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Cols(1).TextAlign = 4
                End If


            ' Because of the " - " separator this text is never blank, so the city line is always
            ' added for a found party.
            MNo = Trim(SqlDrP1.Item("City") & "") & " - " & Trim(SqlDrP1.Item("PinCode") & "")
            If Trim(MNo) <> "" Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                For ListPost = 0 To .Cols.Count - 1
                    .Item(.Row, ListPost) = Trim(MNo)
                Next
                .AllowMerging = 1
                .Rows(.Row).AllowMerging = True
                .Cols(1).TextAlign = 4
            End If


            ' The GST line is added only when GstNos is non-blank, and it gets a "GST No : "
            ' prefix.
            MNo = Trim(SqlDrP1.Item("GstNos") & "")
            If Trim(MNo) <> "" Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                For ListPost = 0 To .Cols.Count - 1
                    .Item(.Row, ListPost) = "GST No : " & Trim(MNo)
                Next
                .AllowMerging = 1
                .Rows(.Row).AllowMerging = True
                .Cols(1).TextAlign = 4
            End If
            End If
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            For ListPost = 0 To .Cols.Count - 1
                ' The title row always appears, even when the party record is missing. It uses the
                ' same big font as the party name row.
                .Item(.Row, ListPost) = "STATEMENT   FROM   " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "   To   " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                .SetCellStyle(.Row, ListPost, CellStyle)
            Next
            .AllowMerging = 1
            .Rows(.Row).AllowMerging = True
            .Cols(1).TextAlign = 4
            .Rows(.Row).HeightDisplay = 30



            ' The period query runs here, after the header rows exist. Its rows are appended below
            ' the caption row added next.
            SqlDrP = SKDATA(SqlStr, TranCon)
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Caption row. Column 0 (Sno) and column 8 (Value) are hidden, and columns 12 to 21
            ' are hidden by the loop that follows. Their captions only label data that other
            ' handlers read by index.
            .Item(.Row, 0) = "Sno"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "Date"
            .Cols(1).Width = 75
            .Item(.Row, 2) = "UpTime"
            .Cols(2).Width = 75
            .Item(.Row, 3) = "BillNo"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "VehicleNo"
            .Cols(4).Width = 125
            .Item(.Row, 5) = "Meterial Name"
            .Cols(5).Width = 200
            .Item(.Row, 6) = "Qty"
            .Cols(6).Width = 60
            .Item(.Row, 7) = "Rate"
            .Cols(7).Width = 60
            .Item(.Row, 8) = "Value"
            .Cols(8).Visible = False
            .Item(.Row, 9) = "Debit"
            .Cols(9).Width = 125
            .Item(.Row, 10) = "Credit"
            .Cols(10).Width = 125
            .Item(.Row, 11) = "Balance"
            .Cols(11).Width = 125
            .Item(.Row, 12) = "BillNo"
            .Item(.Row, 13) = "UserName"
            .Item(.Row, 14) = "ScanedBy"
            .Item(.Row, 15) = "RDate"
            .Item(.Row, 16) = "Branch"
            .Item(.Row, 17) = "YearControl"
            .Item(.Row, 18) = "RefNo"
            .Item(.Row, 19) = "Det"
            .Item(.Row, 20) = "DelReason"
            .Item(.Row, 21) = "ManualBill"
            For ListPost = 12 To .Cols.Count - 1
                .Cols(ListPost).Visible = False
            Next
            Dim BalAmt, CreditAmount, TotCredit, Rvamt, TotalQty, TPBal, DaQ As Double
            Sno = 0
            RI = 0
            RRO = 0
            ListPost = 0
            BalAmt = 0
            CreditAmount = 0
            ' TotDiffAmt holds the bill key of the current grid row. The starting placeholder
            ' cannot equal a trimmed BillNo of this form, so the first data row always opens a new
            ' grid row. BalAmt and CreditAmount hold the debit and credit of the current bill,
            ' while TPBal and TotCredit hold grand totals.
            TotDiffAmt = "xxxxxxxxxxx"
            BillNo1 = ""
            TotalQty = 0
            TPBal = 0
            TotCredit = 0
            DaQ = 0
            Rvamt = 0
            ' A positive opening balance goes to Debit and counts toward TPBal, and a negative one
            ' goes to Credit as its absolute value and counts toward TotCredit. A zero balance
            ' adds no row. For example, an Opamt of -750 shows 750.00 under Credit.
            If Val(Opamt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 5) = "Opening Balance"
                If Val(Opamt) > 0 Then
                    TPBal = Val(TPBal) + Val(Opamt)
                    .Item(.Row, 9) = Format(Val(Opamt & ""), "0.00")
                Else
                    .Item(.Row, 10) = Format(Val(Opamt & "") * -1, "0.00")
                    TotCredit = Val(TotCredit) + Val(Val(Opamt) * -1)
                End If
            End If
            Do While SqlDrP.Read
                ' Bill keys are compared trimmed and case-insensitive. A new key closes the
                ' previous bill row and opens a new one, and a repeated key merges into the
                ' current row.
                If UCase(Trim(TotDiffAmt)) <> UCase(Trim(SqlDrP.Item("BillNo") & "")) Then
                    ' Before opening the next row, the previous bill's accumulated debit and
                    ' credit are written back to that row (RI), but only when they are nonzero.
                    If Sno > 0 Then
                        If Val(BalAmt) <> 0 Then .Item(RI, 9) = Format(Val(BalAmt), "0.00")
                        If Val(CreditAmount) <> 0 Then .Item(RI, 10) = Format(Val(CreditAmount), "0.00")
                    End If
                    BalAmt = 0
                    CreditAmount = 0
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    RI = .Row
                    Sno = Sno + 1
                    .Item(.Row, 0) = Sno
                    ' Column 1 shows the date as dd/MM/yyyy for display. Column 15 keeps the raw
                    ' RDate value, which MsfReport_DoubleClick formats into its single-day range.
                    .Item(.Row, 1) = Format(SqlDrP.Item("RDate"), "dd/MM/yyyy")
                    .Item(.Row, 3) = Trim(SqlDrP.Item("BillNos") & "")
                    ' UpTime can be null for some rows. The time is formatted only when the value
                    ' is present, to avoid formatting an empty value.
                    If Trim(SqlDrP.Item("UpTime") & "") <> "" Then
                        .Item(.Row, 2) = Format(SqlDrP.Item("UpTime"), "hh:mm tt")
                    End If
                    .Item(.Row, 4) = Trim(SqlDrP.Item("VehicleNo") & "")
                    .Item(.Row, 5) = Trim(SqlDrP.Item("MeterialName") & "")
                    If Val(SqlDrP.Item("Qty") & "") <> 0 Then
                        .Item(.Row, 6) = Val(SqlDrP.Item("Qty") & "")
                    End If
                    If Val(SqlDrP.Item("Rate") & "") <> 0 Then
                        .Item(.Row, 7) = Format(Val(SqlDrP.Item("Rate") & ""), "0.00")
                    End If
                    If Val(SqlDrP.Item("Amount") & "") <> 0 Then
                        .Item(.Row, 8) = Format(Val(SqlDrP.Item("Amount") & ""), "0.00")
                    End If
                    If Val(SqlDrP.Item("Debit") & "") <> 0 Then
                        .Item(.Row, 9) = Format(Val(SqlDrP.Item("Debit") & ""), "0.00")
                    End If
                    If Val(SqlDrP.Item("Credit") & "") <> 0 Then
                        .Item(.Row, 10) = Format(Val(SqlDrP.Item("Credit") & ""), "0.00")
                    End If
                    ' The bill's running debit and credit start from what was just written to
                    ' columns 9 and 10. A blank cell gives Val 0.
                    Rvamt = Val(Rvamt) + Val(.Item(.Row, 10) & "")
                    CreditAmount = Val(CreditAmount) + Val(.Item(.Row, 10) & "")
                    BalAmt = Val(BalAmt) + Val(.Item(.Row, 9) & "")
                    .Item(.Row, 12) = Trim(SqlDrP.Item("BillNo") & "")
                    .Item(.Row, 13) = Trim(SqlDrP.Item("UserName") & "")
                    .Item(.Row, 14) = Trim(SqlDrP.Item("ScanedBy") & "")
                    .Item(.Row, 15) = SqlDrP.Item("RDate")
                    .Item(.Row, 16) = ""
                    .Item(.Row, 17) = Trim(SqlDrP.Item("YearControl") & "")
                    ' These hidden cells hold the keys MsfReport_DoubleClick needs to find the
                    ' sales bill: RefNo (18), YearControl (17), the raw bill number (12) and the
                    ' date (15). Det (19) tells it whether the row is a sale.
                    .Item(.Row, 18) = Val(SqlDrP.Item("RefNo") & "")
                    .Item(.Row, 19) = Trim(SqlDrP.Item("Det") & "")
                    .Item(.Row, 20) = Trim(SqlDrP.Item("DelReason") & "")
                    .Item(.Row, 21) = Trim(SqlDrP.Item("MethodDetails") & "")
                    TotDiffAmt = UCase(Trim(SqlDrP.Item("BillNo") & ""))
                Else
                    ' Merging a repeated bill: Qty is added, Rate and Amount are replaced by the
                    ' latest line's values, and Debit and Credit are added to the cells. For
                    ' example, two lines of the same bill with credits 300 and 200 end with 500.00
                    ' in column 10.
                    If Val(SqlDrP.Item("Qty") & "") <> 0 Then
                        .Item(.Row, 6) = Val(.Item(.Row, 6) & "") + Val(SqlDrP.Item("Qty") & "")
                    End If
                    If Val(SqlDrP.Item("Rate") & "") <> 0 Then
                        .Item(.Row, 7) = Format(Val(SqlDrP.Item("Rate") & ""), "0.00")
                    End If
                    If Val(SqlDrP.Item("Amount") & "") <> 0 Then
                        .Item(.Row, 8) = Format(Val(SqlDrP.Item("Amount") & ""), "0.00")
                    End If
                    If Val(SqlDrP.Item("Debit") & "") <> 0 Then
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 9) & "") + Val(SqlDrP.Item("Debit") & ""), "0.00")
                    End If
                    If Val(SqlDrP.Item("Credit") & "") <> 0 Then
                        .Item(.Row, 10) = Format(Val(.Item(.Row, 10) & "") + Val(SqlDrP.Item("Credit") & ""), "0.00")
                    End If
                    CreditAmount = Val(CreditAmount) + Val(SqlDrP.Item("Credit") & "")
                    BalAmt = Val(BalAmt) + Val(SqlDrP.Item("Debit") & "")
                End If
                ' Grand totals and total quantity are added for every data row, whether it opened
                ' a new bill row or merged. Quantity is rounded to 3 decimals before it is added.
                TPBal = Val(TPBal) + Val(SqlDrP.Item("Debit") & "")
                TotCredit = Val(TotCredit) + Val(SqlDrP.Item("Credit") & "")
                DaQ = Val(DaQ) + Val(Format(Val(SqlDrP.Item("Qty") & ""), "0.000"))
            Loop
            Dim ChqBal As Double = 0
            ' Running balance: the walk starts at grid row 1 and carries Debit minus Credit down
            ' through every later row, writing column 11 only when the carried value is nonzero.
            ' Text cells in the header rows go through Val. For example, an opening debit of 1500
            ' followed by a credit of 500 shows 1500.00 and then 1000.00.
            ChqBal = Val(.Item(1, 9) & "") - Val(.Item(1, 10) & "")
            If ChqBal <> 0 Then .Item(1, 11) = Format(ChqBal, "0.00")
            For RRO = 2 To .Rows.Count - 1
                ChqBal = Val(ChqBal) + Val(Val(.Item(RRO, 9) & "") - Val(.Item(RRO, 10) & ""))
                If ChqBal <> 0 Then .Item(RRO, 11) = Format(ChqBal, "0.00")
            Next
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            Sno = Sno + 1
            ' The TOTAL row shows the summed quantity and the grand debit and credit, opening
            ' balance included, and is styled yellow.
            .Item(.Row, 5) = "TOTAL"
            DaQ = Val(Format(Val(DaQ), "0.000"))
            .Item(.Row, 6) = Val(DaQ)
            .Item(.Row, 10) = Format(Val(TotCredit), "0.00")
            .Item(.Row, 9) = Format(Val(TPBal), "0.00")
            RI = .Row
            For RIndex = 0 To .Cols.Count - 1
                .SetCellStyle(RI, RIndex, CellStyle1)
            Next
            ' BALANCE shows the net of the grand totals in whichever column it favours. For
            ' example, a TPBal of 1500 and a TotCredit of 500 give -1000, which shows 1000.00
            ' under Debit. If the two totals are equal, no BALANCE row is added.
            If (Val(TotCredit) - Val(TPBal)) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                Sno = Sno + 1
                .Item(.Row, 5) = "BALANCE"
                If (Val(TotCredit) - Val(TPBal)) > 0 Then
                    .Item(.Row, 10) = Format(Val(TotCredit) - Val(TPBal), "0.00")
                Else
                    .Item(.Row, 9) = Format(((Val(TotCredit) - Val(TPBal)) * -1), "0.00")
                End If
                RI = .Row
                .Rows(RI).Height = 25
                For RIndex = 0 To .Cols.Count - 1
                    .SetCellStyle(RI, RIndex, CellStyle9)
                Next
            End If
            .Visible = True
            SqlCon.Close()
            ' Row-change handling is enabled only once the grid is complete.
            ViewShowTF = True
        End With
    End Sub


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
        MainForm.ViewSet()
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub


    ''' <summary>
    ''' Double-clicking the bill number cell (column 3) of a SALES row opens the sales screen and
    ''' loads that single bill into its view grid. ReturnSet is set first so that FormClosed on this
    ''' form can return to the party statement.
    ''' </summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        With MsfReport
            If .Col = 3 And UCase(Trim(.Item(.Row, 19) & "")) = "SALES" Then
                ReturnSet = "PARTYSTATEMENT"
                MainForm.MnuSuperSales_Click(MainForm.MnuSuperSales, SKClick)
                FrmCrusherSales.ViewDate = False

                Dim SqlCon As SqlConnection
                SqlCon = New SqlConnection
                Dim SqlStr As String = ""
                SqlCon.ConnectionString = TranStr
                SqlCon.Open()
                ' The bill is matched on RefNo, RecIssNo (the displayed column-3 number), the raw
                ' BillNo and YearControl. The date range is the row's own date on both ends, so
                ' the match covers that one day only.
                SqlStr = "select BillNo,RecIssNo BillNos,RDate,Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Customername,(Select top 1 Cell From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,Tcuscode," & _
                        "sum(Total) Total,RefNo,YearControl from Sales D where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 18) & "") & " and RecIssNo=" & Val(.Item(.Row, 3) & "") & _
                        " and BillNo='" & Replace(Trim(.Item(.Row, 12) & ""), "'", "''") & "' and YearControl='" & Replace(Trim(.Item(.Row, 17) & ""), "'", "''") & _
                        "' and Rdate between '" & Format(.Item(.Row, 15), "dd/MMM/yyyy") & "' and '" & Format(.Item(.Row, 15), "dd/MMM/yyyy") & "'" & _
                        " group by BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode  order by RDate,RecIssNo"
                Dim Ada As New SqlDataAdapter(SqlStr, SqlCon)
                Dim Ds As New DataSet
                Ada.Fill(Ds, "SKOrdV" & Node_Id)
                SqlCon.Close()

                ' ViewDate on the sales form is False while the grid is rebound and set to True
                ' before FillDatas is called. Any order-dependent behaviour on that form depends
                ' on this sequence.
                With FrmCrusherSales.MsfView
                    .DataSource = Nothing
                    .DataSource = Ds.Tables("SKOrdV" & Node_Id)
                    .Refresh()
                    .Height = 515
                    .Width = 565
                    .Cols(0).Visible = False
                    .Cols(1).Width = 75
                    .Cols(2).Visible = False
                    .Cols(3).Width = 75
                    .Cols(4).Width = 200
                    .Cols(5).Width = 90
                    .Cols(6).Visible = False
                    .Cols(7).Width = 100
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    FrmCrusherSales.ViewDate = True
                    .Focus()
                    FrmCrusherSales.FillDatas()
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid with an empty header and a "Page x of y" footer. F4 saves the grid as
    ''' an .xls file and then opens it in Excel. Escape does nothing.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then Exit Sub
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Code As String = ""
            Dim Header As String = ""
            Header = "STATEMENT " & Code & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Header = ""
            MsfReport.PrintGrid("SALESREPORT", 29, Header, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SFD As New SaveFileDialog
            Dim Spath As String
            Spath = ""

            SFD.Filter = "(*.xls)|*.xls"

            If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                Spath = SFD.FileName
            End If
            SFD.Dispose()
            If Trim(Spath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If


            ' The file is written before Excel is looked up, so it remains on disk even when
            ' NewExcel returns Nothing.
            MsfReport.SaveExcel(Spath, "SALESREPORT", 1)

            Dim xls As Object
            xls = NewExcel()

            If xls Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If


            xls.Workbooks.Open(Spath)
            xls.Visible = True
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus along party, material, From date and To date. Enter on the To date runs
    ''' the view, and F1 reloads the combo list.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboMeterial.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Me.CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & _
            " and Category in('CUSTOMER')  Order by Name", MainCon, "", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor works. Pattern 1 gives an aqua focus
    ''' colour and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub CboMeterial_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMeterial.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMeterial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMeterial.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Me.CboMeterial = FillComboBoxNormal(CboMeterial, "Select SubProName Name from Subproduct S where isnull(Active,'')<>'N' " & _
            " and isnull(Sales,'')='Y' Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboMeterial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMeterial.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    ''' <summary>
    ''' Shows the audit details for the selected row from its hidden columns, then finds a slip
    ''' image. It first tries the PictImage stored in MemoTrans for the bill, then a
    ''' &lt;BillNo&gt;.jpg file in the DS folder, and otherwise falls back to the placeholder.
    ''' </summary>
    Private Sub MsfReport_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        If ViewShowTF = False Then Exit Sub
        LblStaffName.Text = "Billed    By : " & Trim(MsfReport.Item(MsfReport.Row, 13) & "")
        LblScanedBy.Text = "Scaned By  : " & Trim(MsfReport.Item(MsfReport.Row, 14) & "")
        LblEditReason.Text = Trim(MsfReport.Item(MsfReport.Row, 20) & "")
        LblManualBill.Text = Trim(MsfReport.Item(MsfReport.Row, 21) & "")
        Dim SqlDrP As SqlDataReader
        Dim TxtFileName As String = ""
        ' The picture is reset to the placeholder first. The check after the MemoTrans lookup
        ' compares ImageLocation with the placeholder path to tell whether a stored image was
        ' found.
        Me.PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
        ' Which database holds the scanned slips depends on compcode: these four codes read from
        ' the LANVALIO80P database, and all others read from SRRF0P.
        If UCase(Trim(compcode)) = "LANVALIO80" Or UCase(Trim(compcode)) = "LANVALIO81" Or UCase(Trim(compcode)) = "LANVALIO82" Or UCase(Trim(compcode)) = "SRRAP" Then
            ' The database name is a fixed prefix followed by the last four characters of TRANDB,
            ' since Mid from Len - 3 takes the final four. The bill number comes from hidden
            ' column 12, with quotes doubled.
            SqlDrP = SKDATA("Select * from LANVALIO80P" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.MemoTrans where BillNo='" & Replace(Trim(MsfReport.Item(MsfReport.Row, 12) & ""), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
        Else
            SqlDrP = SKDATA("Select * from SRRF0P" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.MemoTrans where BillNo='" & Replace(Trim(MsfReport.Item(MsfReport.Row, 12) & ""), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
        End If
        If SqlDrP.Read = True Then
            If SqlDrP.Item("PictImage") IsNot DBNull.Value Then
                ' The stored bytes are decoded and rewritten as a JPEG named by node in the
                ' working folder, then loaded from there. ImageLocation then points to a different
                ' path from the placeholder.
                Dim Img As Byte() = CType(SqlDrP.Item("PictImage"), Byte())

                Dim ms As New MemoryStream(Img, False)
                Dim bmp As Image = Image.FromStream(ms)
                bmp.Save(IO.Path.Combine(SKCurDir, Node_Id & "OpDr.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
                bmp.Dispose()
                Me.PhotoPicture.Load(IO.Path.Combine(SKCurDir, Node_Id & "OpDr.jpg"))
            End If
        End If
        If UCase(Trim(PhotoPicture.ImageLocation)) = UCase(Trim(IO.Path.Combine(SKCurDir, "sksun.jpg"))) Then
            If Trim(MsfReport.Item(MsfReport.Row, 12) & "") <> "" Then
                TxtFileName = Trim(MsfReport.Item(MsfReport.Row, 12) & "") & ".jpg"
                ' The file fallback is tried only when the row has a bill number. Header, TOTAL
                ' and BALANCE rows have none, so they keep the placeholder.
                If Dir(Trim(TxtPictPath.Text) & "\" & TxtFileName) <> "" Then
                    Me.PhotoPicture.Load(IO.Path.Combine(Trim(TxtPictPath.Text), TxtFileName))
                Else
                    Me.PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
                End If
            Else
                Me.PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Prints only when a real slip is shown, which is tested by comparing ImageLocation with the
    ''' placeholder path. The printer comes from the dialog and one copy is printed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(IO.Path.Combine(SKCurDir, "sksun.jpg"))) Then
            If SKPrintDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.Print()
        End If
    End Sub

    ''' <summary>
    ''' Draws the current picture scaled into a 750 by 500 box at x = 50, y = 10. HasMorePages is
    ''' left False, so one page is printed.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Linecount As Integer = 10
        Dim LeftMargin As Integer = 45
        Dim RightMargin As Integer = 10
        e.Graphics.DrawImage(PhotoPicture.Image, LeftMargin + 5, 10, 750, 500)
    End Sub

    Private Sub PhotoPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhotoPicture.Click

    End Sub

    ''' <summary>
    ''' Zoom enlarges the picture box to 979 by 573 at the form's top-left. CmdNormal_Click restores
    ''' the smaller 423 by 161 box at left 562.
    ''' </summary>
    Private Sub cmdZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoom.Click
        With PhotoPicture
            .Left = 6
            .Top = 9
            .Width = 979
            .Height = 573
            .Refresh()
        End With
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    End Sub
    ''' <summary>
    ''' Paints the Zoom and Normal buttons with the yellow gradient style (pattern 0).
    ''' </summary>
    Private Sub but()
        ButtonGradient(cmdZoom, 0)
        ButtonGradient(CmdNormal, 0)
    End Sub
    ''' <summary>
    ''' Paints directly on the control's surface with CreateGraphics. Pattern 1 fills a
    ''' white-to-blue gradient with white text, and any other value fills white-to-yellow with blue
    ''' text. The text is right-aligned, and its top is (Height - font size) / 4. For example, a
    ''' height of 30 and a font size of 8.25 put it at about 5.4. Any drawing error is shown in a
    ''' message box.
    ''' </summary>
    Private Sub ButtonGradient(ByVal Str As Object, ByVal Pattern As Integer)
        Try
            Dim G As Graphics = Str.CreateGraphics
            Dim rect As New Rectangle(0, 0, Str.Width, Str.Height)
            Dim GradientBrush As LinearGradientBrush
            Dim GradientColor As Color
            Dim mystringF As StringFormat
            Dim Myfont As Font
            Dim MySolidBrush As SolidBrush
            Dim StrText As String
            Dim BackTitleCenter, BackTitleMiddle As Single
            Dim GradientBrush1 As LinearGradientBrush
            Dim mystringF1 As StringFormat
            Dim Myfont1 As Font
            Dim MySolidBrush1 As SolidBrush
            Dim StrText1 As String
            Dim BackTitleCenter1, BackTitleMiddle1 As Single
            Dim GradientRect As New RectangleF(rect.Location, New SizeF(Str.Height, Str.Height))
            If Pattern = 1 Then
                GradientColor = Color.Blue
                GradientBrush = New LinearGradientBrush(rect, Color.White, GradientColor, LinearGradientMode.Horizontal)
                BackTitleCenter = Str.Width / 2
                BackTitleMiddle = Str.Height / 4
                MySolidBrush = New SolidBrush(Color.White)
                Myfont = Str.Font
                StrText = Str.Text
                mystringF = New StringFormat()
                mystringF.Alignment = StringAlignment.Far
                G.FillRectangle(GradientBrush, rect)
                G.DrawString(StrText, Myfont, MySolidBrush, New RectangleF(0, (Str.Height - Myfont.Size) / 4, Str.Width, Str.Height), mystringF)
                GradientBrush.Dispose()
            Else
                GradientColor = Color.Yellow
                GradientBrush1 = New LinearGradientBrush(rect, Color.White, GradientColor, LinearGradientMode.Horizontal)
                BackTitleCenter1 = Str.Width / 2
                BackTitleMiddle1 = Str.Height / 4
                MySolidBrush1 = New SolidBrush(Color.Blue)
                Myfont1 = Str.Font
                StrText1 = Str.Text
                mystringF1 = New StringFormat()
                mystringF1.Alignment = StringAlignment.Far
                G.FillRectangle(GradientBrush1, rect)
                G.DrawString(StrText1, Myfont1, MySolidBrush1, New RectangleF(0, (Str.Height - Myfont1.Size) / 4, Str.Width, Str.Height), mystringF1)
                GradientBrush1.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Hover styling for buttons. Pattern 1 removes the background image and uses a solid blue
    ''' background with white text. Any other value restores the resource image with blue text. On
    ''' Error Resume Next lets the late-bound calls pass over controls that lack a property.
    ''' </summary>
    Private Sub BackColorButton(ByVal Str As Object, ByVal Pattern As Integer)
        On Error Resume Next
        With Str
            If Pattern = 1 Then
                .BackgroundImage = Nothing
                .BackColor = Color.Blue
                .ForeColor = Color.White
            Else
                .BackgroundImage = My.Resources.Resources.index
                .ForeColor = Color.Blue
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each button switches to the hover style on MouseHover and back to the image style on
    ''' MouseLeave.
    ''' </summary>
    Private Sub cmdZoom_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoom.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub cmdZoom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoom.MouseLeave
        BackColorButton(sender, 0)
    End Sub

    Private Sub CmdNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNormal.Click
        With PhotoPicture
            .Left = 562
            .Top = 9
            .Width = 423
            .Height = 161
            .Refresh()
        End With
    End Sub
    Private Sub CmdNormal_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNormal.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub CmdNormal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNormal.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        BackColorButton(sender, 1)
    End Sub
    Private Sub Button1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        BackColorButton(sender, 0)
    End Sub
    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        BackColorButton(sender, 0)
    End Sub
End Class
