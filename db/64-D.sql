-- Group D (issue 10): FrmPurchase, FrmPurchaseProduction, FrmDailyProduction, FrmPurchaseRateMaster, FrmStockReport,
-- FrmMasterImport, FrmAcHeadMaster, RepBranchIssueReport. Tables and columns their SQL uses, and the least seed their jobs need.
USE ALNOZAMAIN
GO
CREATE TABLE Branch (BranchCode numeric(18,0), Branch varchar(100), CompCode varchar(20), Active varchar(1))
GO
CREATE TABLE CashCounter (CashCounterCode varchar(20), CashCounter varchar(100), Node_Id varchar(30), Active varchar(1))
GO
CREATE TABLE Project (ProjectCode numeric(18,0), ProjectName varchar(100), Active varchar(1))
GO
CREATE TABLE ParamControl (ParamCode varchar(50), ParamLong numeric(18,5), ParamText varchar(200))
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), Category varchar(30), AgentCode numeric(18,0), Add1 varchar(100),
  City varchar(50), Cell varchar(30), de varchar(1), BR1 varchar(1), BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE Operator (Rno int IDENTITY(1,1), Oper_Code numeric(18,0), OperName varchar(100), CusCode numeric(18,0), de varchar(1), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE AgentMaster (AgentCode numeric(18,0), AgentName varchar(100), de varchar(1))
GO
CREATE TABLE Product (Rno int IDENTITY(1,1), ProCode numeric(18,0), ProName varchar(100), Category varchar(30), TagNo numeric(18,0), Active varchar(1),
  BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE Category (CategoryCode varchar(30), CategoryName varchar(50), PTax numeric(18,2), PurTaxCGSTCode numeric(18,0), PurTaxSGSTCode numeric(18,0),
  PurTaxIGSTCode numeric(18,0), PurchaseCode numeric(18,0), Active varchar(1), Rno int IDENTITY(1,1), SaleBillNo numeric(18,0), SaleReturnBillNo numeric(18,0),
  PurchaseBillNo numeric(18,0), PurchaseReturnBillNo numeric(18,0), ReceiptBillNo numeric(18,0), IssueBillNo numeric(18,0), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE SubProduct (SubCode numeric(18,0), SubProName varchar(100), ProCode numeric(18,0), PDepartmentCode numeric(18,0), SOrder numeric(18,0),
  DefaultWeight numeric(18,3), Sales varchar(1), PurchaseReturn varchar(1), Active varchar(1), Rno int IDENTITY(1,1), BR2 varchar(1), Transfered varchar(1),
  TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE PurRateMaster (Rno int IDENTITY(1,1), RateCode numeric(18,0), CusCode numeric(18,0), SubCode numeric(18,0), Rate numeric(18,2),
  Active varchar(1), Transfered varchar(1), BR1 varchar(1), updated datetime, uptime varchar(20), upstaff varchar(50), Edi varchar(1),
  Edidated datetime, Editime varchar(20), Edistaff varchar(50))
GO
CREATE TABLE PitMaster (PitCode numeric(18,0), PitName varchar(100), Active varchar(1))
GO
CREATE TABLE Code (ParamCode varchar(50))
GO
CREATE TABLE PDepartment (Rno int IDENTITY(1,1), PDepartmentCode numeric(18,0), PDepartment varchar(100), Active varchar(1), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE CollectionMaster (Rno int IDENTITY(1,1), Code numeric(18,0), CollectionName varchar(100), de varchar(1), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE Params (Area varchar(50), State varchar(50), PinCode varchar(10), Active varchar(1))
GO
CREATE TABLE Division (Rno int IDENTITY(1,1), DivisionCode numeric(18,0), Division varchar(100), Active varchar(1), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE BankMaster (Rno int IDENTITY(1,1), Code numeric(18,0), BankName varchar(100), Flag varchar(5), Active varchar(1), de varchar(1),
  BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
USE ALNOZATRAN2627
GO
CREATE TABLE BControl (RefNo numeric(18,0), YearControl varchar(10), Lok varchar(1))
GO
CREATE TABLE BranchBControl (BranchCodes numeric(18,0), SuperMarketPurNo numeric(18,0))
GO
CREATE TABLE CardTrans (Rno int)
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcSubGroup varchar(50), de varchar(1), BR1 varchar(1), BR2 varchar(1), Transfered varchar(1),
  TransferedDate datetime, TransferedTime varchar(20))
GO
CREATE TABLE DPurchase (Rno int IDENTITY(1,1), CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, InvDate datetime,
  BillNo varchar(50), InvoiceNo varchar(50), ProCode numeric(18,0), SubCode numeric(18,0), TaxType varchar(20), Purity numeric(18,3),
  Pieces numeric(18,3), FreePieces numeric(18,3), WOFreePieces numeric(18,3), MethodDetails varchar(100), Weight numeric(18,3),
  LessWeight numeric(18,3), NetWeight numeric(18,3), PureWeight numeric(18,3), Rate numeric(18,2), MakCharge numeric(18,2), Amount numeric(18,2),
  DiscPer numeric(18,2), Discount numeric(18,2), WDiscAmt numeric(18,2), TotalAmt numeric(18,2), PurRate numeric(18,2), MRP numeric(18,2),
  SalRate numeric(18,2), EanCode varchar(50), IntLineSet numeric(18,0), Wastage numeric(18,3), CategoryCode varchar(30), Tax numeric(18,2),
  TaxPer numeric(18,2), TaxID numeric(18,0), AdjFlag varchar(5), Flag varchar(10), ConvertString varchar(5), RefNo numeric(18,0),
  RecIssNo numeric(18,0), YearControl varchar(10), Branch numeric(18,0), CashCounterCode varchar(20), Node_Id varchar(30), SerNo numeric(18,0),
  BType varchar(5), BillType varchar(5), CreditDays numeric(18,0), EntryPoint varchar(100), RecIss varchar(1), Projectcode numeric(18,0),
  VehicleNo varchar(50), HoldReason varchar(100), SalesMan numeric(18,0), Remarks varchar(200), OthRemarks varchar(200), DealerTagID varchar(50),
  upstaff numeric(18,0), updated datetime, uptime varchar(20), edi varchar(1), de varchar(1), DelReason varchar(200), Transfered varchar(1),
  DESTAFF numeric(18,0), dedated datetime, DEtime varchar(20))
GO
CREATE TABLE InventoryTrans (Rno int IDENTITY(1,1), CusCode numeric(18,0), TranDate datetime, BillDate datetime, InvDate datetime, BillNo varchar(50),
  InvoiceNo varchar(50), ProCode numeric(18,0), SubCode numeric(18,0), EanCode varchar(50), Pieces numeric(18,3), MRP numeric(18,2),
  PurRate numeric(18,2), SalRate numeric(18,2), RecIss varchar(1), BType varchar(5), OrderNo varchar(30), Remarks varchar(200),
  RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Branch numeric(18,0), IssBranch numeric(18,0), Node_Id varchar(30),
  Active varchar(1), upstaff numeric(18,0), updated datetime, uptime varchar(20), de varchar(1), DelReason varchar(200), Transfered varchar(1),
  DESTAFF numeric(18,0), dedated datetime, DEtime varchar(20))
GO
CREATE TABLE OutStanding (CusCode numeric(18,0), Amount numeric(18,2), RecIss varchar(1), Rdate datetime, BillNo varchar(50), RefNo numeric(18,0),
  RecIssNo numeric(18,0), YearControl varchar(10), EntryPoint varchar(100), projectcode numeric(18,0), de varchar(1), DelReason varchar(200),
  Transfered varchar(1), DESTAFF numeric(18,0), dedated datetime, DEtime varchar(20))
GO
CREATE TABLE OpeningBal (CusCode numeric(18,0), Amount numeric(18,2), Weight numeric(18,3), PureWeight numeric(18,3), RecIss varchar(1),
  ConvertString varchar(5), projectcode numeric(18,0), Branch numeric(18,0), de varchar(1))
GO
CREATE TABLE Collection (CusCode numeric(18,0), TCusCode numeric(18,0), RDate datetime, BillNo varchar(50), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(10), Amount numeric(18,2), Weight numeric(18,3), PureWeight numeric(18,3), RecIss varchar(1), ConvertString varchar(5),
  Flag varchar(10), EntryPoint varchar(100), Remarks varchar(200), projectcode numeric(18,0), Branch numeric(18,0), de varchar(1))
GO
CREATE TABLE VehicleExpenses (Rno int IDENTITY(1,1), CusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(50), RefNo numeric(18,0),
  RecIssNo numeric(18,0), YearControl varchar(10), SubCode numeric(18,0), MeterialCode numeric(18,0), MaintainCode numeric(18,0),
  CollCode numeric(18,0), DriverCode numeric(18,0), EanCode varchar(50), Pieces numeric(18,3), Rate numeric(18,2), Amount numeric(18,2),
  CurrFixHrs numeric(18,2), NextFixHrs numeric(18,2), RunningHrs numeric(18,2), FullTank varchar(1), Flag varchar(10), RecIss varchar(1),
  RecPay varchar(5), Remarks varchar(200), Adjt varchar(1), AdjtDate datetime, Adjttime varchar(20), Adjtstaff varchar(20), Transfered varchar(1), Branch numeric(18,0), CashCounterCode varchar(20), Node_Id varchar(30),
  ProjectCode numeric(18,0), upstaff numeric(18,0), updated datetime, uptime varchar(20), edi varchar(1), de varchar(1))
GO
-- The branch's databases (FrmMasterImport run at branch 2: HeadOffice N, its MAINDB/TRANDB these, the head office's the above)
USE ALNOZABRMAIN
GO
CREATE TABLE Code (ParamCode varchar(50))
GO
CREATE TABLE Branch (BranchCode numeric(18,0), Branch varchar(100), Active varchar(1))
GO
CREATE TABLE Operator (Rno int IDENTITY(1,1), Oper_Code numeric(18,0), OperName varchar(100), de varchar(1), Transfered varchar(1))
GO
CREATE TABLE PDepartment (Rno int IDENTITY(1,1), PDepartmentCode numeric(18,0), PDepartment varchar(100), Active varchar(1))
GO
CREATE TABLE Params (Area varchar(50), State varchar(50), PinCode varchar(10), Active varchar(1))
GO
CREATE TABLE Division (Rno int IDENTITY(1,1), DivisionCode numeric(18,0), Division varchar(100), Active varchar(1))
GO
CREATE TABLE BankMaster (Rno int IDENTITY(1,1), Code numeric(18,0), BankName varchar(100), Flag varchar(5), Active varchar(1), de varchar(1))
GO
CREATE TABLE CollectionMaster (Rno int IDENTITY(1,1), Code numeric(18,0), CollectionName varchar(100), de varchar(1))
GO
CREATE TABLE Product (Rno int IDENTITY(1,1), ProCode numeric(18,0), ProName varchar(100), Category varchar(30), TagNo numeric(18,0), Active varchar(1))
GO
CREATE TABLE SubProduct (Rno int IDENTITY(1,1), SubCode numeric(18,0), SubProName varchar(100), ProCode numeric(18,0), Active varchar(1))
GO
CREATE TABLE RateMaster (SubCode numeric(18,0), ProCode numeric(18,0))
GO
CREATE TABLE Category (Rno int IDENTITY(1,1), CategoryCode varchar(30), CategoryName varchar(50), Active varchar(1), SaleBillNo numeric(18,0),
  SaleReturnBillNo numeric(18,0), PurchaseBillNo numeric(18,0), PurchaseReturnBillNo numeric(18,0), ReceiptBillNo numeric(18,0), IssueBillNo numeric(18,0))
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), Category varchar(30), de varchar(1), BR1 varchar(1), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
USE ALNOZABRTRAN2627
GO
CREATE TABLE BControl (RefNo numeric(18,0), YearControl varchar(10), Lok varchar(1))
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcSubGroup varchar(50), de varchar(1), BR1 varchar(1), BR2 varchar(1),
  Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20))
GO
-- Interim, until the lead merges these tables into 20-schema.sql (whose CREATE TABLE comes first and wins): the columns
-- this file's forms use that 20-schema.sql lacks. Harmless once merged (the ALTERs then fail).
USE ALNOZAMAIN
GO
ALTER TABLE Customer ADD BR2 varchar(1)
GO
ALTER TABLE Customer ADD TransferedDate datetime
GO
ALTER TABLE Customer ADD TransferedTime varchar(20)
GO
ALTER TABLE Operator ADD Rno int
GO
ALTER TABLE Operator ADD BR2 varchar(1)
GO
ALTER TABLE Operator ADD Transfered varchar(1)
GO
ALTER TABLE Operator ADD TransferedDate datetime
GO
ALTER TABLE Operator ADD TransferedTime varchar(20)
GO
ALTER TABLE Product ADD Rno int
GO
ALTER TABLE Product ADD TagNo numeric(18,0)
GO
ALTER TABLE Product ADD BR2 varchar(1)
GO
ALTER TABLE Product ADD Transfered varchar(1)
GO
ALTER TABLE Product ADD TransferedDate datetime
GO
ALTER TABLE Product ADD TransferedTime varchar(20)
GO
ALTER TABLE Category ADD PTax numeric(18,2)
GO
ALTER TABLE Category ADD PurTaxCGSTCode numeric(18,0)
GO
ALTER TABLE Category ADD PurTaxSGSTCode numeric(18,0)
GO
ALTER TABLE Category ADD PurTaxIGSTCode numeric(18,0)
GO
ALTER TABLE Category ADD PurchaseCode numeric(18,0)
GO
ALTER TABLE Category ADD Rno int
GO
ALTER TABLE Category ADD SaleBillNo numeric(18,0)
GO
ALTER TABLE Category ADD SaleReturnBillNo numeric(18,0)
GO
ALTER TABLE Category ADD PurchaseBillNo numeric(18,0)
GO
ALTER TABLE Category ADD PurchaseReturnBillNo numeric(18,0)
GO
ALTER TABLE Category ADD ReceiptBillNo numeric(18,0)
GO
ALTER TABLE Category ADD IssueBillNo numeric(18,0)
GO
ALTER TABLE Category ADD BR2 varchar(1)
GO
ALTER TABLE Category ADD Transfered varchar(1)
GO
ALTER TABLE Category ADD TransferedDate datetime
GO
ALTER TABLE Category ADD TransferedTime varchar(20)
GO
ALTER TABLE SubProduct ADD DefaultWeight numeric(18,3)
GO
ALTER TABLE SubProduct ADD BR2 varchar(1)
GO
ALTER TABLE SubProduct ADD Transfered varchar(1)
GO
ALTER TABLE SubProduct ADD TransferedDate datetime
GO
ALTER TABLE SubProduct ADD TransferedTime varchar(20)
GO
ALTER TABLE Code ADD ParamCode varchar(50)
GO
ALTER TABLE Division ADD Rno int
GO
ALTER TABLE Division ADD Active varchar(1)
GO
ALTER TABLE Division ADD BR2 varchar(1)
GO
ALTER TABLE Division ADD Transfered varchar(1)
GO
ALTER TABLE Division ADD TransferedDate datetime
GO
ALTER TABLE Division ADD TransferedTime varchar(20)
GO
ALTER TABLE BankMaster ADD Rno int
GO
ALTER TABLE BankMaster ADD de varchar(1)
GO
ALTER TABLE BankMaster ADD BR2 varchar(1)
GO
ALTER TABLE BankMaster ADD Transfered varchar(1)
GO
ALTER TABLE BankMaster ADD TransferedDate datetime
GO
ALTER TABLE BankMaster ADD TransferedTime varchar(20)
GO
USE ALNOZATRAN2627
GO
ALTER TABLE AcHeadMaster ADD BR2 varchar(1)
GO
ALTER TABLE AcHeadMaster ADD TransferedDate datetime
GO
ALTER TABLE AcHeadMaster ADD TransferedTime varchar(20)
GO
ALTER TABLE DPurchase ADD BillDate datetime
GO
ALTER TABLE DPurchase ADD InvDate datetime
GO
ALTER TABLE DPurchase ADD InvoiceNo varchar(50)
GO
ALTER TABLE DPurchase ADD ProCode numeric(18,0)
GO
ALTER TABLE DPurchase ADD TaxType varchar(20)
GO
ALTER TABLE DPurchase ADD Purity numeric(18,3)
GO
ALTER TABLE DPurchase ADD FreePieces numeric(18,3)
GO
ALTER TABLE DPurchase ADD WOFreePieces numeric(18,3)
GO
ALTER TABLE DPurchase ADD MethodDetails varchar(100)
GO
ALTER TABLE DPurchase ADD LessWeight numeric(18,3)
GO
ALTER TABLE DPurchase ADD MakCharge numeric(18,2)
GO
ALTER TABLE DPurchase ADD DiscPer numeric(18,2)
GO
ALTER TABLE DPurchase ADD Discount numeric(18,2)
GO
ALTER TABLE DPurchase ADD WDiscAmt numeric(18,2)
GO
ALTER TABLE DPurchase ADD TotalAmt numeric(18,2)
GO
ALTER TABLE DPurchase ADD PurRate numeric(18,2)
GO
ALTER TABLE DPurchase ADD MRP numeric(18,2)
GO
ALTER TABLE DPurchase ADD SalRate numeric(18,2)
GO
ALTER TABLE DPurchase ADD EanCode varchar(50)
GO
ALTER TABLE DPurchase ADD IntLineSet numeric(18,0)
GO
ALTER TABLE DPurchase ADD Wastage numeric(18,3)
GO
ALTER TABLE DPurchase ADD CategoryCode varchar(30)
GO
ALTER TABLE DPurchase ADD TaxID numeric(18,0)
GO
ALTER TABLE DPurchase ADD AdjFlag varchar(5)
GO
ALTER TABLE DPurchase ADD CashCounterCode varchar(20)
GO
ALTER TABLE DPurchase ADD Node_Id varchar(30)
GO
ALTER TABLE DPurchase ADD SerNo numeric(18,0)
GO
ALTER TABLE DPurchase ADD CreditDays numeric(18,0)
GO
ALTER TABLE DPurchase ADD VehicleNo varchar(50)
GO
ALTER TABLE DPurchase ADD HoldReason varchar(100)
GO
ALTER TABLE DPurchase ADD SalesMan numeric(18,0)
GO
ALTER TABLE DPurchase ADD OthRemarks varchar(200)
GO
ALTER TABLE DPurchase ADD DealerTagID varchar(50)
GO
ALTER TABLE DPurchase ADD updated datetime
GO
ALTER TABLE DPurchase ADD edi varchar(1)
GO
ALTER TABLE DPurchase ADD DelReason varchar(200)
GO
ALTER TABLE DPurchase ADD Transfered varchar(1)
GO
ALTER TABLE DPurchase ADD DESTAFF numeric(18,0)
GO
ALTER TABLE DPurchase ADD dedated datetime
GO
ALTER TABLE DPurchase ADD DEtime varchar(20)
GO
ALTER TABLE InventoryTrans ADD Rno int
GO
ALTER TABLE OutStanding ADD EntryPoint varchar(100)
GO
ALTER TABLE OpeningBal ADD Weight numeric(18,3)
GO
ALTER TABLE Collection ADD ConvertString varchar(5)
GO
-- End of interim
-- Seed: a vendor with a rate for boulder (taxed 5%: CGST/SGST heads), the purchase head, the crusher's products and equipment
USE ALNOZAMAIN
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (701, 'SELVA QUARRY', 'VENDOR', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (702, 'RAJ QUARRY', 'VENDOR', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (711, 'PURCHASE A/C', 'LEDGER', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (712, 'CGST INPUT', 'LEDGER', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (713, 'SGST INPUT', 'LEDGER', 'N')
GO
INSERT INTO Category (CategoryCode, CategoryName, PTax, PurTaxCGSTCode, PurTaxSGSTCode, PurTaxIGSTCode, PurchaseCode, Active)
  VALUES ('BOULDER', 'BOULDER', 5, 712, 713, 0, 711, 'Y')
GO
INSERT INTO Product (ProCode, ProName, Category, Active) VALUES (71, 'BOULDER', 'BOULDER', 'Y')
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, PurchaseReturn, Active) VALUES (24, 'BOULDER', 71, 1, 1, 'Y', 'Y', 'Y')
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, DefaultWeight, Sales, Active) VALUES (25, 'DG SET', 71, 3, 2, 10, 'N', 'Y')
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, Active) VALUES (26, 'JAW CRUSHER', 71, 3, 3, 'N', 'Y')
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, Active) VALUES (27, 'WET MIX', 71, 1, 4, 'Y', 'Y')
GO
INSERT INTO PurRateMaster (RateCode, CusCode, SubCode, Rate, Active) VALUES (1, 701, 24, 400, 'Y')
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('KATTISUBPROCODE', 0, '24')
GO
INSERT INTO Customer (CusCode, CusName, Category, AgentCode, de) VALUES (714, 'CLERK', 'STAFF', 505, 'N')
GO
-- a second operator (a crusher supervisor's clerk) whose staff record names the daily production's supervisor
INSERT INTO Operator (Oper_Code, OperName, CusCode) VALUES (2, 'CLERK', 714)
GO
INSERT INTO SecurityMast (Oper_Code, ControlCode, visible, Access, Active) VALUES (1, 'SK20', 'Y', 'Y', 'Y')
GO
USE ALNOZATRAN2627
GO
INSERT INTO AcHeadMaster (CusCode, AcSubGroup, de) VALUES (701, 'SUNDRY CREDITORS', 'N')
GO
INSERT INTO BranchBControl (BranchCodes, SuperMarketPurNo) VALUES (1, 1)
GO
-- Stock movements before today (the stock report's range 01-12/Dec/2026): boulder 100 opening, 50 in, 30 to the machine; WET MIX 40 made, 15 sold
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('20/Nov/2026', 24, 100, 'R', 'PU', 1, 'N')
GO
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('05/Dec/2026', 24, 50, 'R', 'PU', 1, 'N')
GO
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('06/Dec/2026', 24, 30, 'I', 'PU', 1, 'N')
GO
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('05/Dec/2026', 27, 40, 'R', 'PU', 1, 'N')
GO
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('06/Dec/2026', 27, 15, 'I', 'SA', 1, 'N')
GO
-- A material purchase of 05/Dec/2026 (50 boulder from SELVA QUARRY at 400) for the purchase list
INSERT INTO DPurchase (CusCode, RDate, BillDate, BillNo, InvoiceNo, SubCode, Pieces, Rate, TotalAmt, Discount, WDiscAmt, Amount, Flag, RecIss, RefNo, RecIssNo,
  YearControl, Branch, CashCounterCode, Node_Id, BillType, EntryPoint, Projectcode, de)
  VALUES (701, '05/Dec/2026', '05/Dec/2026', 'PUM11-26271', '1', 24, 50, 400, 20000, 0, 20000, 20000, 'D', 'R', 1, 1, '2627', 1, '1', '1', 'CR', 'METERIAL PURCHASE', 26, 'N')
GO
INSERT INTO DPurchase (CusCode, AgainstCusCode, RDate, BillDate, BillNo, InvoiceNo, SubCode, Pieces, TotalAmt, Discount, WDiscAmt, Amount, Flag, RecIss, RefNo, RecIssNo,
  YearControl, Branch, CashCounterCode, Node_Id, BillType, EntryPoint, Projectcode, de)
  VALUES (711, 711, '05/Dec/2026', '05/Dec/2026', 'PUM11-26271', '1', 24, 50, 20000, 0, 20000, 20000, 'P', 'I', 1, 1, '2627', 1, '1', '1', 'CR', 'METERIAL PURCHASE', 26, 'N')
GO
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, RecIss, BType, Branch, de)
  VALUES ('05/Dec/2026', 'PUM11-26271', 1, '2627', 1, 0, 24, 0, 'R', 'PU', 1, 'N')
GO
-- The DG set's hour meter stood at 100 on 01/Dec/2026 (an open reading)
INSERT INTO VehicleExpenses (RDate, SubCode, MeterialCode, CurrFixHrs, NextFixHrs, RunningHrs, RecIss, de) VALUES ('01/Dec/2026', 25, 24, 100, 0, 100, 'I', 'N')
GO
-- The branch: its own party (to go up to the head office), the branches it knows
USE ALNOZABRMAIN
GO
INSERT INTO Code (ParamCode) VALUES ('')
GO
INSERT INTO Branch (BranchCode, Branch, Active) VALUES (1, 'MAIN BRANCH', 'Y')
GO
INSERT INTO Branch (BranchCode, Branch, Active) VALUES (2, 'CITY BRANCH', 'Y')
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (2001, 'CITY BUILDERS', 'CUSTOMER', 'N')
GO
USE ALNOZABRTRAN2627
GO
INSERT INTO BControl (RefNo, YearControl, Lok) VALUES (0, '2627', 'N')
GO
INSERT INTO AcHeadMaster (CusCode, AcSubGroup, de) VALUES (2001, 'SUNDRY DEBTORS', 'N')
GO
