-- Group A (issue 7): FrmFinanceLoanMaster, FrmVoucher, FrmLoanReport, FrmStatement, FrmDriversAccount, FrmTaxShow,
-- FrmPartyDetails, FrmMareting, FrmPartyMarketting, FrmCrusherSales, RepPurchase.
-- Tables and columns their SQL uses, and the least seed data their jobs need.
USE ALNOZAMAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100),
  Add3 varchar(100), Area varchar(50), City varchar(50), State varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), Email varchar(100),
  Category varchar(30), Cof varchar(50), Sof varchar(50), TinNo varchar(30), PanNo varchar(30), GstNos varchar(30), BankName varchar(100),
  BankAcNo varchar(50), IFSCCode varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), OtherRemarks varchar(200),
  LastEntryDate datetime, KYCAppDateTime datetime, LastVisitTime datetime, KYCApproved varchar(1), PB varchar(1), Itc varchar(1), ITCPer numeric(18,2),
  CusOrder numeric(18,0), NameT varchar(100), AreaCode varchar(30), AgentCode numeric(18,0), LocalOutState varchar(10), TnGSTNo varchar(30),
  LicenceName1 varchar(50), LicenceName2 varchar(50), LicenceNo1 varchar(50), LicenceNo2 varchar(50), LicenceNo3 varchar(50), LicenceNo4 varchar(50),
  LicenceNo5 varchar(50), LicenceNo6 varchar(50), LicenceNo1ExpDate datetime, LicenceNo2ExpDate datetime, LicenceNo3ExpDate datetime,
  LicenceNo4ExpDate datetime, LicenceNo5ExpDate datetime, LicenceNo6ExpDate datetime, ContactPersonCell varchar(30), ContactPerson varchar(100),
  CSTNo varchar(30), ServiceTaxNo varchar(30), CreditDays numeric(18,0), Salutation varchar(10), Purity numeric(18,3), CreditAmtLimit numeric(18,2),
  AadharNo varchar(20), Branch numeric(18,0), Accounts varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
CREATE TABLE Operator (Oper_Code numeric(18,0), OperName varchar(100), OperPass varchar(50), OperType varchar(30), CusCode numeric(18,0),
  Active varchar(1), Retd varchar(1))
GO
CREATE TABLE SubProduct (Rno int IDENTITY(1,1), SubCode numeric(18,0), SubProName varchar(100), SubShName varchar(30), ProCode numeric(18,0),
  PDepartmentCode numeric(18,0), DivisionCode numeric(18,0), Category varchar(30), PCounter numeric(18,0), Passengers numeric(18,0),
  OilChangeKM numeric(18,2), RegisterNo varchar(50), Metal varchar(5), Taged varchar(1), Sales varchar(1), Active varchar(1))
GO
CREATE TABLE Product (ProCode numeric(18,0), ProName varchar(100), Category varchar(30), Active varchar(1))
GO
CREATE TABLE Category (CategoryCode varchar(30), CategoryName varchar(50), Vehicle varchar(1), Active varchar(1))
GO
CREATE TABLE PCounter (CounterCode numeric(18,0), Counter varchar(50), Category varchar(30), Active varchar(1))
GO
CREATE TABLE Division (DivisionCode numeric(18,0), Division varchar(100))
GO
CREATE TABLE Project (ProjectCode numeric(18,0), ProjectName varchar(100), Active varchar(1))
GO
CREATE TABLE Branch (BranchCode numeric(18,0), Branch varchar(100), CompCode varchar(20), Active varchar(1))
GO
CREATE TABLE CashCounter (CashCounterCode varchar(20), CashCounter varchar(100), Node_Id varchar(30), BranchCode numeric(18,0),
  FinanceTranNo numeric(18,0), Active varchar(1))
GO
CREATE TABLE ParamControl (ParamCode varchar(50), ParamLong numeric(18,5), ParamText varchar(200))
GO
CREATE TABLE Code (CusCode numeric(18,0), VoucherCode numeric(18,0))
GO
CREATE TABLE Params (Area varchar(50), State varchar(50), PinCode varchar(10), Active varchar(1))
GO
CREATE TABLE AreaMaster (AreaCode varchar(30), AreaName varchar(100), AreaOrder numeric(18,0), Active varchar(1))
GO
CREATE TABLE AgentMaster (AgentCode numeric(18,0), AgentName varchar(100))
GO
CREATE TABLE BankMaster (Code numeric(18,0), BankName varchar(100), Flag varchar(5), Active varchar(1))
GO
CREATE TABLE VehicleMilage (SubCode numeric(18,0), Pieces numeric(18,3), FrDate datetime, Active varchar(1))
GO
CREATE TABLE FinanceLoanMaster (Rno int IDENTITY(1,1), SubCode numeric(18,0), ProCode numeric(18,0), PurchaseDate datetime, InvoiceNo varchar(50),
  InvoiceAmt numeric(18,2), DepreciationAmt numeric(18,2), RatePerHrs numeric(18,2), BillRatePerHrs numeric(18,2), VendorCode numeric(18,0),
  FinancierCode numeric(18,0), FinanceAmt numeric(18,2), FinanceInterest numeric(18,2), FinanceIntAmt numeric(18,2), DueMonth numeric(18,0),
  FirstDueAmt numeric(18,2), DueAmount numeric(18,2), EngineNo varchar(50), ChasisNo varchar(50), KeyNo varchar(50), Model varchar(50),
  InsuranceCode numeric(18,0), InsurenceAmt numeric(18,2), InsurenceDate datetime, InsurenceRemainder datetime, RoadTaxAmt numeric(18,2),
  RoadTaxDate datetime, RoadTaxRemainder datetime, FCAmt numeric(18,2), FCDate datetime, FCRemainder datetime, PermitAmt numeric(18,2),
  PermitDate datetime, PermitRemainder datetime, AgreementDate datetime, FirstDueDate datetime, LoanStartDate datetime, LoanEndDate datetime,
  InitialPer numeric(18,2), InitialAmt numeric(18,2), RegisterNo varchar(50), OwnerCode numeric(18,0), ProjectCode numeric(18,0),
  VehiclePictPath varchar(200), VehicleImage image, SalSurScrab varchar(30), SalSurScrabDate datetime, SalSurScrabRemarks varchar(200),
  Transfered varchar(1), BR1 varchar(1), Active varchar(1), UpStaff numeric(18,0), updated datetime, uptime varchar(20), edi varchar(1), De varchar(1))
GO
CREATE TABLE TyrePosition (TyrePosition varchar(50), ProCode numeric(18,0), SubCode numeric(18,0), TranDate datetime, Transfered varchar(1),
  BR1 varchar(1), Active varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1), De varchar(1))
GO
CREATE TABLE VehicleMaintain (Code numeric(18,0), Remarks varchar(200), ProCode numeric(18,0), SubCode numeric(18,0), TranDate datetime,
  PartsName varchar(100), MaintainName varchar(100), MaintainType varchar(30), Current1 numeric(18,2), Intervel numeric(18,2), NextDue numeric(18,2),
  StartDate datetime, CurrentDate datetime, NextDueDate datetime, Charges numeric(18,2), Active varchar(1), updated datetime, upstaff numeric(18,0),
  uptime varchar(20), edi varchar(1), De varchar(1))
GO
-- Base rows the jobs read (the login seed may hold them too)
INSERT INTO Branch (BranchCode, Branch, CompCode, Active) VALUES (1, 'MAIN BRANCH', 'ALNOZA', 'Y')
GO
INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, BranchCode, FinanceTranNo, Active) VALUES ('1', 'COUNTER 1', '1', 1, 0, 'Y')
GO
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES (26, 'VEHICLES', 'Y')
GO
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES (1, 'CRUSHER', 'Y')
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('FINANCECODE', 901, '')
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('CASHCODE', 902, '')
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('VOUCHERACCODE', 903, '')
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('PICTUREPATH', 0, 'Pictures')
GO
INSERT INTO Code (CusCode, VoucherCode) VALUES (1000, 100)
GO
-- Parties: a customer, a financier, an insurer, a driver, an agent
INSERT INTO Customer (CusCode, CusName, DoorNo, Add1, Area, City, State, PinCode, Cell, Category, AreaCode, AgentCode, MemberClass, Branch, De)
  VALUES (501, 'RAVI BUILDERS', '12', 'MAIN ROAD', 'ANNA NAGAR', 'MADURAI', 'TAMIL NADU', '625020', '9800000501', 'CUSTOMER', 'R1', 505, 'RBM', 1, 'N')
GO
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (502, 'CITY FINANCE', 'BANK STREET', 'MADURAI', '9800000502', 'FINANCIER', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (503, 'SAFE INSURANCE', 'EAST STREET', 'MADURAI', '9800000503', 'INSURANCE', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (504, 'MURUGAN', 'NORTH STREET', 'MADURAI', '9800000504', 'DRIVER', 'N')
GO
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (505, 'KUMAR AGENT', 'WEST STREET', 'MADURAI', '9800000505', 'AGENT', 'N')
GO
INSERT INTO AgentMaster (AgentCode, AgentName) VALUES (505, 'KUMAR AGENT')
GO
INSERT INTO AreaMaster (AreaCode, AreaName, AreaOrder, Active) VALUES ('R1', 'NORTH ROUTE', 1, 'Y')
GO
INSERT INTO Params (Area, State, PinCode, Active) VALUES ('ANNA NAGAR', 'TAMIL NADU', '625020', 'Y')
GO
INSERT INTO BankMaster (Code, BankName, Flag, Active) VALUES (903, 'GIFT VOUCHER', 'VO', 'Y')
GO
-- Vehicles and materials
INSERT INTO Category (CategoryCode, CategoryName, Vehicle, Active) VALUES ('LOADS', 'LOADS', 'Y', 'Y')
GO
INSERT INTO Category (CategoryCode, CategoryName, Vehicle, Active) VALUES ('TRANS', 'TRANS', 'Y', 'Y')
GO
INSERT INTO Product (ProCode, ProName, Category, Active) VALUES (61, 'TIPPER LORRY', 'TRANS', 'Y')
GO
INSERT INTO Product (ProCode, ProName, Category, Active) VALUES (62, 'M SAND', 'SALES', 'Y')
GO
INSERT INTO Division (DivisionCode, Division) VALUES (61, 'TIPPER')
GO
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, PCounter, Sales, Taged, Active)
  VALUES (611, 'TN59AB1234', 'TIP1', 61, 2, 61, 'TRANS', 0, 'N', 'N', 'Y')
GO
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, PCounter, Sales, Taged, Active)
  VALUES (612, 'TN59CD5678', 'TIP1', 61, 2, 61, 'TRANS', 0, 'N', 'N', 'Y')
GO
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, Sales, Active)
  VALUES (621, 'M SAND', 'MS', 62, 1, 0, 'SALES', 'Y', 'Y')
GO
INSERT INTO VehicleMilage (SubCode, Pieces, FrDate, Active) VALUES (611, 4, '01/Apr/2026', 'Y')
GO
-- A vehicle on loan (TN59CD5678): 3 EMIs of 10000 from City Finance
INSERT INTO FinanceLoanMaster (SubCode, ProCode, PurchaseDate, FinancierCode, FinanceAmt, FinanceInterest, FinanceIntAmt, DueMonth, DueAmount,
  RegisterNo, AgreementDate, FirstDueDate, OwnerCode, EngineNo, ChasisNo, Model, InsuranceCode, InsurenceDate, FCDate, PermitDate, RoadTaxDate,
  ProjectCode, Active, De)
  VALUES (612, 61, '01/Apr/2026', 502, 27000, 11.11, 3000, 3, 10000, 'AG100', '01/Apr/2026', '01/May/2026', 501, 'ENG612', 'CHS612', '2024', 503,
  '01/Apr/2027', '01/Apr/2027', '01/Apr/2027', '01/Apr/2027', 26, 'Y', 'N')
GO
USE ALNOZATRAN2627
GO
CREATE TABLE BControl (RefNo numeric(18,0), YearControl varchar(10), Lok varchar(1))
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcGroup varchar(50), AcSubGroup varchar(50), AcSubLedGroup varchar(50),
  DealerSeal varchar(50), BadDebts varchar(1), Branch numeric(18,0), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
CREATE TABLE OpeningBal (CusCode numeric(18,0), RecIss varchar(1), Amount numeric(18,2), PureWeight numeric(18,3), ConvertString varchar(5), De varchar(1))
GO
CREATE TABLE FinanceOutStanding (Rno int IDENTITY(1,1), CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, AgreementNo varchar(50),
  Inst_No numeric(18,0), BillDate datetime, DueDate datetime, BillNo varchar(50), Amount numeric(18,2), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(10), Remarks varchar(200), Node_Id varchar(30), CashCounterCode varchar(20), Branch numeric(18,0), ProjectCode numeric(18,0),
  RecPay varchar(1), EntryPoint varchar(50), SubCode numeric(18,0), RecIss varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20),
  edi varchar(1), De varchar(1), DeStaff numeric(18,0), DeDated datetime, DeTime varchar(20))
GO
CREATE TABLE VoucherTrans (Rno int IDENTITY(1,1), RDate datetime, CreateDate datetime, ToDate datetime, Amount numeric(18,2), Branch numeric(18,0),
  ProjectCode numeric(18,0), VoucherCode numeric(18,0), TCusCode numeric(18,0), Remarks varchar(200), RefNo numeric(18,0), YearControl varchar(10),
  RecIss varchar(1), BillNo varchar(50), VoucherNo numeric(18,0), Transfered varchar(1), BR1 varchar(1), upstaff numeric(18,0), updated datetime,
  uptime varchar(20), edi varchar(1), De varchar(1), DeStaff numeric(18,0), DeDated datetime, DeTime varchar(20))
GO
CREATE TABLE Collection (Rno int IDENTITY(1,1), CusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(50), BType varchar(10),
  Pieces numeric(18,3), Weight numeric(18,3), LessWeight numeric(18,3), NetWeight numeric(18,3), PureWeight numeric(18,3), Amount numeric(18,2),
  Flag varchar(5), TCusCode numeric(18,0), RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Remarks varchar(200),
  Node_Id varchar(30), CashCounterCode varchar(20), Branch numeric(18,0), ProjectCode numeric(18,0), EntryPoint varchar(50), RecIss varchar(1),
  updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1), De varchar(1))
GO
CREATE TABLE Sales (Rno int IDENTITY(1,1), BillNo varchar(50), RecIssNo numeric(18,0), RDate datetime, TCusCode numeric(18,0), SubCode numeric(18,0),
  Pieces numeric(18,3), Weight numeric(18,3), NetWeight numeric(18,3), Rate numeric(18,2), MRP numeric(18,2), Amount numeric(18,2), Tax numeric(18,2),
  TaxPer numeric(18,2), Total numeric(18,2), DiamondAmt numeric(18,2), StoneAmt numeric(18,2), DiamondTax numeric(18,2), StoneTax numeric(18,2),
  Metal varchar(5), BillType varchar(5), RecIss varchar(1), Branch numeric(18,0), VehicleNo varchar(30), Hold varchar(1), DelReason varchar(200),
  MethodDetails varchar(200), ProjectCode numeric(18,0), RefNo numeric(18,0), YearControl varchar(10), UpStaff numeric(18,0), UpTime varchar(20), De varchar(1))
GO
CREATE TABLE SalesStone (RDate datetime, TaxPer numeric(18,2), Branch numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), RefNo numeric(18,0),
  Metal varchar(5), StoneSubCode numeric(18,0), Pieces numeric(18,3), GrsWeight numeric(18,3), Rate numeric(18,2), StoneCalc varchar(5),
  Amount numeric(18,2), Tax numeric(18,2), Total numeric(18,2), BillType varchar(5), RecIss varchar(1), ProjectCode numeric(18,0), De varchar(1))
GO
CREATE TABLE DPurchase (Rno int IDENTITY(1,1), CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillNo varchar(50),
  RecIssNo numeric(18,0), SubCode numeric(18,0), Pieces numeric(18,3), Weight numeric(18,3), NetWeight numeric(18,3), PureWeight numeric(18,3),
  Rate numeric(18,2), Amount numeric(18,2), Tax numeric(18,2), TaxPer numeric(18,2), Total numeric(18,2), DiamondAmt numeric(18,2),
  StoneAmt numeric(18,2), DiamondTax numeric(18,2), StoneTax numeric(18,2), ConvertString varchar(5), EntryPoint varchar(50), BillType varchar(5),
  BType varchar(5), Flag varchar(5), RecIss varchar(1), Branch numeric(18,0), ProjectCode numeric(18,0), RefNo numeric(18,0), YearControl varchar(10), UpStaff numeric(18,0),
  UpTime varchar(20), De varchar(1))
GO
CREATE TABLE MemoTrans (BillNo varchar(50), AuditStaff numeric(18,0), PictImage image, De varchar(1))
GO
CREATE TABLE TravelsBill (Rno int IDENTITY(1,1), BillNo varchar(50), RecIssNo numeric(18,0), RDate datetime, DriverCode numeric(18,0),
  SubCode numeric(18,0), FrKm numeric(18,3), ToKm numeric(18,3), OilRate numeric(18,2), OilAmt numeric(18,2), WaitingAmt numeric(18,2),
  TollGateAmt numeric(18,2), ExAmount numeric(18,2), EndPlace varchar(100), RefNo numeric(18,0), YearControl varchar(10), De varchar(1))
GO
INSERT INTO BControl (RefNo, YearControl, Lok) VALUES (0, '2627', 'N')
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (501, 'ASSETS', 'SUNDRY DEBTORS', 1, 'N')
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (502, 'LIABILITIES', 'LOANS', 1, 'N')
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (503, 'LIABILITIES', 'SUNDRY CREDITORS', 1, 'N')
GO
INSERT INTO OpeningBal (CusCode, RecIss, Amount, ConvertString, De) VALUES (501, 'I', 1000, '', 'N')
GO
-- The loan's EMI schedule (R) and one payment (I)
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '01/May/2026', 'AG100', 1, 'FI1-1', 10000, 1, 1, '2627', 612, 'R', 'N')
GO
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '01/Jun/2026', 'AG100', 2, 'FI1-1', 10000, 1, 1, '2627', 612, 'R', 'N')
GO
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '01/Jul/2026', 'AG100', 3, 'FI1-1', 10000, 1, 1, '2627', 612, 'R', 'N')
GO
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '11/May/2026', 'AG100', 1, 'FP1', 10000, 2, 2, '2627', 612, 'I', 'N')
GO
-- Sales of Ravi Builders (two bills), a collection and a purchase, in the year
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Pieces, Weight, NetWeight, Rate, MRP, Amount, Tax, TaxPer, Total, Metal, BillType, RecIss,
  Branch, VehicleNo, Hold, ProjectCode, RefNo, YearControl, UpStaff, UpTime, De)
  VALUES ('SA1', 1, '10/Apr/2026', 501, 621, 2, 2, 2, 1000, 1000, 2000, 100, 5, 2100, 'O', 'SA', 'I', 1, 'TN59AB1234', 'C', 1, 11, '2627', 1, '10:00:00', 'N')
GO
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Pieces, Weight, NetWeight, Rate, MRP, Amount, Tax, TaxPer, Total, Metal, BillType, RecIss,
  Branch, VehicleNo, Hold, ProjectCode, RefNo, YearControl, UpStaff, UpTime, De)
  VALUES ('SA2', 2, '12/Apr/2026', 501, 621, 3, 3, 3, 1000, 1000, 3000, 540, 18, 3540, 'O', 'SA', 'I', 1, 'TN59AB1234', 'C', 1, 12, '2627', 1, '11:00:00', 'N')
GO
INSERT INTO Collection (CusCode, RDate, BillDate, BillNo, BType, Amount, RefNo, RecIssNo, YearControl, EntryPoint, RecIss, UpStaff, UpTime, De)
  VALUES (501, '15/Apr/2026', '15/Apr/2026', 'CR1', 'CASH', 2000, 13, 1, '2627', 'CASH RECEIPT', 'R', 1, '12:00:00', 'N')
GO
INSERT INTO DPurchase (CusCode, RDate, BillNo, RecIssNo, SubCode, Pieces, Rate, Amount, Tax, TaxPer, Total, ConvertString, EntryPoint, BillType, BType, Flag,
  RecIss, Branch, ProjectCode, RefNo, YearControl, UpStaff, UpTime, De)
  VALUES (501, '14/Apr/2026', 'PU1', 1, 621, 1, 500, 500, 25, 5, 525, '', 'PURCHASE', 'DR', 'DR', 'P', 'R', 1, 1, 14, '2627', 1, '12:30:00', 'N')
GO
-- Trips of the driver Murugan on TN59AB1234
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, SubCode, FrKm, ToKm, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, EndPlace, RefNo, YearControl, De)
  VALUES ('TB1', 1, '05/Apr/2026', 504, 611, 1000, 1100, 90, 2250, 0, 100, 0, 'MADURAI', 21, '2627', 'N')
GO
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, SubCode, FrKm, ToKm, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, EndPlace, RefNo, YearControl, De)
  VALUES ('TB2', 2, '06/Apr/2026', 504, 611, 1100, 1180, 90, 1800, 0, 50, 0, 'DINDIGUL', 22, '2627', 'N')
GO
-- The delivery-slip photo store FrmStatement reads for this company code (SRRF0P + the year of TRANDB)
CREATE DATABASE SRRF0P2627
GO
USE SRRF0P2627
GO
CREATE TABLE MemoTrans (BillNo varchar(50), AuditStaff numeric(18,0), PictImage image, De varchar(1))
GO
-- The other company databases FrmPartyMarketting writes to and imports from (names as its code builds them from TRANDB)
CREATE DATABASE LANVALIO80MAIN
GO
CREATE DATABASE LANVALIO81MAIN
GO
CREATE DATABASE LANVALIO82MAIN
GO
CREATE DATABASE SRRAPMAIN
GO
CREATE DATABASE LANVALIO80ATRA
GO
CREATE DATABASE LANVALIO81ATRA
GO
CREATE DATABASE LANVALIO82ATRA
GO
CREATE DATABASE SRRAPATRA
GO
USE LANVALIO80MAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100),
  Add3 varchar(100), Area varchar(50), City varchar(50), State varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), Email varchar(100),
  Category varchar(30), Cof varchar(50), Sof varchar(50), TinNo varchar(30), PanNo varchar(30), GstNos varchar(30), BankName varchar(100),
  BankAcNo varchar(50), IFSCCode varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), OtherRemarks varchar(200),
  LastEntryDate datetime, KYCAppDateTime datetime, LastVisitTime datetime, KYCApproved varchar(1), PB varchar(1), Itc varchar(1), ITCPer numeric(18,2),
  CusOrder numeric(18,0), NameT varchar(100), AreaCode varchar(30), AgentCode numeric(18,0), LocalOutState varchar(10), TnGSTNo varchar(30),
  LicenceName1 varchar(50), LicenceName2 varchar(50), LicenceNo1 varchar(50), LicenceNo2 varchar(50), LicenceNo3 varchar(50), LicenceNo4 varchar(50),
  LicenceNo5 varchar(50), LicenceNo6 varchar(50), LicenceNo1ExpDate datetime, LicenceNo2ExpDate datetime, LicenceNo3ExpDate datetime,
  LicenceNo4ExpDate datetime, LicenceNo5ExpDate datetime, LicenceNo6ExpDate datetime, ContactPersonCell varchar(30), ContactPerson varchar(100),
  CSTNo varchar(30), ServiceTaxNo varchar(30), CreditDays numeric(18,0), Salutation varchar(10), Purity numeric(18,3), CreditAmtLimit numeric(18,2),
  AadharNo varchar(20), Branch numeric(18,0), Accounts varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
CREATE TABLE AgentMaster (AgentCode numeric(18,0), AgentName varchar(100))
GO
CREATE TABLE Operator (Oper_Code numeric(18,0), OperName varchar(100), OperPass varchar(50), OperType varchar(30), CusCode numeric(18,0),
  Active varchar(1), Retd varchar(1))
GO
USE LANVALIO81MAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100),
  Add3 varchar(100), Area varchar(50), City varchar(50), State varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), Email varchar(100),
  Category varchar(30), Cof varchar(50), Sof varchar(50), TinNo varchar(30), PanNo varchar(30), GstNos varchar(30), BankName varchar(100),
  BankAcNo varchar(50), IFSCCode varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), OtherRemarks varchar(200),
  LastEntryDate datetime, KYCAppDateTime datetime, LastVisitTime datetime, KYCApproved varchar(1), PB varchar(1), Itc varchar(1), ITCPer numeric(18,2),
  CusOrder numeric(18,0), NameT varchar(100), AreaCode varchar(30), AgentCode numeric(18,0), LocalOutState varchar(10), TnGSTNo varchar(30),
  LicenceName1 varchar(50), LicenceName2 varchar(50), LicenceNo1 varchar(50), LicenceNo2 varchar(50), LicenceNo3 varchar(50), LicenceNo4 varchar(50),
  LicenceNo5 varchar(50), LicenceNo6 varchar(50), LicenceNo1ExpDate datetime, LicenceNo2ExpDate datetime, LicenceNo3ExpDate datetime,
  LicenceNo4ExpDate datetime, LicenceNo5ExpDate datetime, LicenceNo6ExpDate datetime, ContactPersonCell varchar(30), ContactPerson varchar(100),
  CSTNo varchar(30), ServiceTaxNo varchar(30), CreditDays numeric(18,0), Salutation varchar(10), Purity numeric(18,3), CreditAmtLimit numeric(18,2),
  AadharNo varchar(20), Branch numeric(18,0), Accounts varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
USE LANVALIO82MAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100),
  Add3 varchar(100), Area varchar(50), City varchar(50), State varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), Email varchar(100),
  Category varchar(30), Cof varchar(50), Sof varchar(50), TinNo varchar(30), PanNo varchar(30), GstNos varchar(30), BankName varchar(100),
  BankAcNo varchar(50), IFSCCode varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), OtherRemarks varchar(200),
  LastEntryDate datetime, KYCAppDateTime datetime, LastVisitTime datetime, KYCApproved varchar(1), PB varchar(1), Itc varchar(1), ITCPer numeric(18,2),
  CusOrder numeric(18,0), NameT varchar(100), AreaCode varchar(30), AgentCode numeric(18,0), LocalOutState varchar(10), TnGSTNo varchar(30),
  LicenceName1 varchar(50), LicenceName2 varchar(50), LicenceNo1 varchar(50), LicenceNo2 varchar(50), LicenceNo3 varchar(50), LicenceNo4 varchar(50),
  LicenceNo5 varchar(50), LicenceNo6 varchar(50), LicenceNo1ExpDate datetime, LicenceNo2ExpDate datetime, LicenceNo3ExpDate datetime,
  LicenceNo4ExpDate datetime, LicenceNo5ExpDate datetime, LicenceNo6ExpDate datetime, ContactPersonCell varchar(30), ContactPerson varchar(100),
  CSTNo varchar(30), ServiceTaxNo varchar(30), CreditDays numeric(18,0), Salutation varchar(10), Purity numeric(18,3), CreditAmtLimit numeric(18,2),
  AadharNo varchar(20), Branch numeric(18,0), Accounts varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
USE SRRAPMAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1), CusCode numeric(18,0), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100),
  Add3 varchar(100), Area varchar(50), City varchar(50), State varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), Email varchar(100),
  Category varchar(30), Cof varchar(50), Sof varchar(50), TinNo varchar(30), PanNo varchar(30), GstNos varchar(30), BankName varchar(100),
  BankAcNo varchar(50), IFSCCode varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), OtherRemarks varchar(200),
  LastEntryDate datetime, KYCAppDateTime datetime, LastVisitTime datetime, KYCApproved varchar(1), PB varchar(1), Itc varchar(1), ITCPer numeric(18,2),
  CusOrder numeric(18,0), NameT varchar(100), AreaCode varchar(30), AgentCode numeric(18,0), LocalOutState varchar(10), TnGSTNo varchar(30),
  LicenceName1 varchar(50), LicenceName2 varchar(50), LicenceNo1 varchar(50), LicenceNo2 varchar(50), LicenceNo3 varchar(50), LicenceNo4 varchar(50),
  LicenceNo5 varchar(50), LicenceNo6 varchar(50), LicenceNo1ExpDate datetime, LicenceNo2ExpDate datetime, LicenceNo3ExpDate datetime,
  LicenceNo4ExpDate datetime, LicenceNo5ExpDate datetime, LicenceNo6ExpDate datetime, ContactPersonCell varchar(30), ContactPerson varchar(100),
  CSTNo varchar(30), ServiceTaxNo varchar(30), CreditDays numeric(18,0), Salutation varchar(10), Purity numeric(18,3), CreditAmtLimit numeric(18,2),
  AadharNo varchar(20), Branch numeric(18,0), Accounts varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
CREATE TABLE AgentMaster (AgentCode numeric(18,0), AgentName varchar(100))
GO
CREATE TABLE Operator (Oper_Code numeric(18,0), OperName varchar(100), OperPass varchar(50), OperType varchar(30), CusCode numeric(18,0),
  Active varchar(1), Retd varchar(1))
GO
USE LANVALIO80ATRA
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcGroup varchar(50), AcSubGroup varchar(50), AcSubLedGroup varchar(50),
  DealerSeal varchar(50), BadDebts varchar(1), Branch numeric(18,0), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
USE LANVALIO81ATRA
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcGroup varchar(50), AcSubGroup varchar(50), AcSubLedGroup varchar(50),
  DealerSeal varchar(50), BadDebts varchar(1), Branch numeric(18,0), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
USE LANVALIO82ATRA
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcGroup varchar(50), AcSubGroup varchar(50), AcSubLedGroup varchar(50),
  DealerSeal varchar(50), BadDebts varchar(1), Branch numeric(18,0), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
USE SRRAPATRA
GO
CREATE TABLE AcHeadMaster (Rno int IDENTITY(1,1), CusCode numeric(18,0), AcGroup varchar(50), AcSubGroup varchar(50), AcSubLedGroup varchar(50),
  DealerSeal varchar(50), BadDebts varchar(1), Branch numeric(18,0), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1),
  Edidated datetime, Edistaff numeric(18,0), editime varchar(20), Transfered varchar(1), BckUp varchar(1), BR1 varchar(1),
  De varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0))
GO
-- A party of the LANVALIO80 company that the import copies
USE LANVALIO80MAIN
GO
INSERT INTO Customer (CusCode, CusName, City, Category, De) VALUES (801, 'IMPORTED PARTY', 'MADURAI', 'CUSTOMER', 'N')
GO
USE LANVALIO80ATRA
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (801, 'ASSETS', 'SUNDRY DEBTORS', 1, 'N')
GO
