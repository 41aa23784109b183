-- Group F (issue 11): tables and columns that the sales reports and registers use, with the least seed their jobs need.
-- FrmDaySummary, FrmDayRep, FrmMonthlyReport, FrmMonthlyRegister, FrmSalesCompareReport, FrmSalesRegisterQ,
-- FrmSalesOTPAdjt, FrmDeliverySalesFile, FrmCellActivationReport, RepStockReport.
-- Cross-database names the code hard-codes: SRR82<yyyy of TRANDB> (FrmSalesRegisterQ delete), SRR80P<yyyy> and SRR82Main (FrmDeliverySalesFile).
CREATE DATABASE SRR822627
GO
CREATE DATABASE SRR80P2627
GO
CREATE DATABASE SRR82Main
GO
USE ALNOZAMAIN
GO
CREATE TABLE Project (ProjectCode float, ProjectName varchar(100), Active varchar(1))
GO
CREATE TABLE Branch (BranchCode float, Branch varchar(100), compcode varchar(20), Active varchar(1))
GO
CREATE TABLE Customer (CusCode float, CusName varchar(100), Category varchar(50), City varchar(50), Area varchar(50), Cell varchar(20), BadDebts varchar(1), de varchar(1))
GO
CREATE TABLE SubProduct (SubCode float, SubProName varchar(100), SOrder float, Active varchar(1), Sales varchar(1))
GO
CREATE TABLE Flag (Flag varchar(10), FlagDetail varchar(100))
GO
CREATE TABLE Operator (Oper_Code float, OperName varchar(50))
GO
CREATE TABLE AgentMaster (AgentCode float, AgentName varchar(100), de varchar(1))
GO
CREATE TABLE SMSTable (Rno int identity(1,1), Mobile varchar(20), Message varchar(500), InsertDate datetime, InsertTime datetime, Send varchar(1), PortNo varchar(50))
GO
CREATE TABLE ParamControl (ParamCode varchar(50), ParamText varchar(200), ParamLong float)
GO
INSERT INTO Project VALUES (1, 'CRUSHER', 'Y')
INSERT INTO Branch VALUES (1, 'MAIN BRANCH', 'ALNOZA', 'Y')
INSERT INTO Customer VALUES (10, 'CASH', 'CASH', 'SALEM', '', '', '', '')
INSERT INTO Customer VALUES (20, 'RAVI TRADERS', 'CUSTOMER', 'SALEM', '', '9000000020', '', '')
INSERT INTO Customer VALUES (21, 'SIVA BUILDERS', 'CUSTOMER', 'ERODE', '', '9000000021', '', '')
INSERT INTO Customer VALUES (30, 'MD ACCOUNT', 'OWNER', '', '', '', '', '')
INSERT INTO SubProduct VALUES (1, '20MM JELLY', 1, 'Y', 'Y')
INSERT INTO SubProduct VALUES (2, 'M SAND', 2, 'Y', 'Y')
INSERT INTO SubProduct VALUES (12, 'ED', 12, 'Y', 'N')
INSERT INTO SubProduct VALUES (13, 'THOTTA', 13, 'Y', 'N')
INSERT INTO SubProduct VALUES (24, 'DIESEL', 24, 'Y', 'N')
INSERT INTO Flag VALUES ('C', 'CASH')
INSERT INTO Operator VALUES (1, 'ADMIN')
INSERT INTO AgentMaster VALUES (1, 'DSE ONE', '')
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('CASHCODE', 10)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('MDCODE', 30)
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('MULTYBRANCHCODE', '')
GO
USE ALNOZATRAN2627
GO
CREATE TABLE OutStanding (CusCode float, Amount float, RecIss varchar(1), Rdate datetime, projectcode float, Branch float, de varchar(1))
GO
CREATE TABLE DPurchase (RDate datetime, RecIssNo float, CusCode float, AgainstCusCode float, Amount float, PureWeight float, RecIss varchar(1), ConvertString varchar(5), Flag varchar(10), EntryPoint varchar(100), Remarks varchar(200), projectcode float, Branch float, de varchar(1))
GO
CREATE TABLE OpeningBal (CusCode float, Amount float, PureWeight float, RecIss varchar(1), ConvertString varchar(5), projectcode float, Branch float, de varchar(1))
GO
CREATE TABLE Collection (RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, CusCode float, TCusCode float, Amount float, RecIss varchar(1), Flag varchar(10), EntryPoint varchar(100), Remarks varchar(200), CashCounterReport varchar(1), projectcode float, Branch float, de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
CREATE TABLE BControl (Rno int)
GO
CREATE TABLE Sales (RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, TCusCode float, SubCode float, VehCode float, VehicleNo varchar(30), Pieces float, MRP float, Total float, RecIss varchar(1), Hold varchar(1), PONO varchar(30), UpTime datetime, UpStaff float, projectcode float, Branch float, de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
CREATE TABLE InventoryTrans (TranDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, CusCode float, SubCode float, Pieces float, MRP float, RecIss varchar(1), BType varchar(5), OrderNo varchar(30), Branch float, RDate datetime, de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
CREATE TABLE MemoTrans (Rno int identity(1,1), RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, CusCode float, AuditDate varchar(20), AuditStaff float, AuditTime varchar(30), PictImage varbinary(max), de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
CREATE TABLE TravelsBill (RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, FrKM float, ToKM float, KM float, de varchar(1))
GO
CREATE TABLE CardTrans (Rno int)
GO
CREATE TABLE AcHeadMaster (CusCode float, de varchar(1))
GO
CREATE TABLE CellActivation (Rno int identity(1,1), RefNo float, RecIssNo float, Branch float, YearControl float, CustomerMobile varchar(20), RetailerMobile varchar(20), RetailerName varchar(100), Area float, CustomerName varchar(100), ActivationDate datetime, LcsDate datetime, EndDate datetime, de varchar(1))
GO
INSERT INTO BControl VALUES (1)
-- Two days of sales: crusher (Hold '') and delivery (Hold 'D'), a credit bill paid in part
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('10/Apr/2026', 'C1', 1, '2627', 1, 20, 1, 'TN30A1111', 10, 500, 5000, 'I', '', '', '01/Jan/1900 09:00', 1, 1, 1, '')
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('10/Apr/2026', 'D1', 2, '2627', 2, 21, 2, 'TN30A2222', 5, 800, 4000, 'I', 'D', '', '01/Jan/1900 15:00', 1, 1, 1, '')
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('11/Apr/2026', 'C2', 3, '2627', 3, 20, 2, 'TN30A1111', 3, 800, 2400, 'I', '', '', '01/Jan/1900 10:00', 1, 1, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('10/Apr/2026', 'C1', 1, '2627', 1, 20, 20, 5000, 'I', '', 'SALES', '', 1, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('10/Apr/2026', 'C1', 1, '2627', 1, 20, 20, 3000, 'R', '', 'SALES', '', 1, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('10/Apr/2026', 'C1', 1, '2627', 1, 10, 20, 3000, 'I', 'C', 'RECEIPT', '', 1, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('10/Apr/2026', 'D1', 2, '2627', 2, 21, 21, 4000, 'I', '', 'SALES', '', 1, 1, '')
INSERT INTO DPurchase (RDate, RecIssNo, CusCode, AgainstCusCode, Amount, PureWeight, RecIss, ConvertString, Flag, EntryPoint, Remarks, projectcode, Branch, de) VALUES ('11/Apr/2026', 1, 10, 30, 1000, 0, 'R', '', 'C', 'CASH TO MD', 'TO MD', 1, 1, '')
INSERT INTO OpeningBal (CusCode, Amount, PureWeight, RecIss, ConvertString, projectcode, Branch, de) VALUES (10, 1500, 0, 'R', '', 1, 1, '')
INSERT INTO OpeningBal (CusCode, Amount, PureWeight, RecIss, ConvertString, projectcode, Branch, de) VALUES (21, 700, 0, 'I', '', 1, 1, '')
INSERT INTO OutStanding (CusCode, Amount, RecIss, Rdate, projectcode, Branch, de) VALUES (20, 2000, 'R', '10/Apr/2026', 1, 1, '')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, MRP, RecIss, BType, OrderNo, Branch, de) VALUES ('01/Apr/2026', 'PU1', 1, '2627', 1, 0, 12, 100, 0, 'R', 'PU', '', 1, '')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, MRP, RecIss, BType, OrderNo, Branch, de) VALUES ('10/Apr/2026', 'BL1', 2, '2627', 2, 0, 12, 40, 0, 'I', 'BL', '', 1, '')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, MRP, RecIss, BType, OrderNo, Branch, de) VALUES ('10/Apr/2026', 'DP1', 3, '2627', 3, 0, 24, 500, 0, 'R', 'PU', '', 1, '')
INSERT INTO MemoTrans (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, AuditDate, de) VALUES ('10/Apr/2026', 'D1', 2, '2627', 2, 21, '', '')
INSERT INTO CellActivation (RefNo, RecIssNo, Branch, YearControl, CustomerMobile, RetailerMobile, RetailerName, Area, CustomerName, ActivationDate, de) VALUES (1, 1, 1, 2627, '9000000031', '9000000032', 'SHOP ONE', 1, 'KUMAR', '10/Apr/2026', '')
GO
USE ALNOZABACK
GO
CREATE TABLE SMSTableChk (Rno int identity(1,1), Mobile varchar(20), Message varchar(500), InsertDate datetime, InsertTime datetime, RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, CusCode float, ErrMsg varchar(50), Adjt varchar(1), de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20), EdiSTAFF float, Edidated datetime, Editime varchar(20))
GO
INSERT INTO SMSTableChk (Mobile, Message, InsertDate, InsertTime, RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, ErrMsg, Adjt, de) VALUES ('9000000020', 'RATE ADJUSTMENT BILL C2', '11/Apr/2026', '01/Jan/1900 10:30', '11/Apr/2026', 'C2', 3, '2627', 3, 20, '4711', '', '')
GO
USE SRR822627
GO
CREATE TABLE Sales (RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
CREATE TABLE TravelsBill (RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
CREATE TABLE Collection (RDate datetime, BillNo varchar(30), RefNo float, YearControl varchar(10), RecIssNo float, de varchar(1), DelReason varchar(200), Transfered varchar(1), DESTAFF float, dedated datetime, DEtime varchar(20))
GO
USE SRR80P2627
GO
CREATE TABLE MemoTrans (BillNo varchar(30), PictImage varbinary(max), AuditDate varchar(20), AuditStaff float, AuditTime varchar(30), Transfered varchar(1))
GO
USE SRR82Main
GO
CREATE TABLE SubProduct (SubCode float, SubProName varchar(100))
GO
