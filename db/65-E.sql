-- Group E (issue 13): diesel, oil and equipment forms. Tables and columns their SQL uses, and the least seed data.
USE ALNOZAMAIN
GO
CREATE TABLE Customer (CusCode numeric(18,5), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100),
  Area varchar(50), City varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), TinNo varchar(30), PanNo varchar(30),
  Cof varchar(50), Sof varchar(50), Category varchar(30), De varchar(1))
GO
CREATE TABLE SubProduct (SubCode numeric(18,0), SubProName varchar(100), SubShName varchar(30), PDepartmentCode numeric(18,0), ProCode numeric(18,0),
  Category numeric(18,0), PCounter numeric(18,0), Pieces numeric(18,3), Sorder numeric(18,0), PurchaseReturn varchar(1), Sales varchar(1), Active varchar(1))
GO
CREATE TABLE Category (CategoryCode numeric(18,0), Category varchar(50))
GO
CREATE TABLE PCounter (CounterCode numeric(18,0), Counter varchar(50))
GO
CREATE TABLE Product (ProCode numeric(18,0), ProName varchar(100))
GO
CREATE TABLE BankMaster (BankAcCode numeric(18,5), BankName varchar(100), Active varchar(1))
GO
CREATE TABLE Branch (BranchCode numeric(18,0), Branch varchar(100), Active varchar(1))
GO
CREATE TABLE CashCounter (CashCounterCode numeric(18,0), CashCounter varchar(100), Node_Id varchar(30), BranchCode numeric(18,0), Active varchar(1))
GO
CREATE TABLE Project (ProjectCode numeric(18,0), ProjectName varchar(100), Active varchar(1))
GO
CREATE TABLE VehicleMaintain (Code numeric(18,0), MaintainName varchar(100), MaintainType varchar(30), PartsName varchar(100), SubCode numeric(18,0),
  Intervel numeric(18,2), FixedDate datetime, NextDue numeric(18,2), NextDueDate datetime, TmpNextDue numeric(18,2), TmpNextDueDate datetime,
  Transfered varchar(1), Active varchar(1))
GO
CREATE TABLE DOPRateMaster (Rno int IDENTITY(1,1), IDate datetime, DOP varchar(20), Rate numeric(18,2), RateGroup numeric(18,0),
  updated datetime, upstaff varchar(50), uptime datetime, De varchar(1), DeStaff numeric(18,0), DeDated datetime, DeTime datetime)
GO
CREATE TABLE SMSTable (Message varchar(1000), InsertDate datetime, InsertTime datetime, Send varchar(1), PortNo varchar(50), Node_Id varchar(30),
  CusCode numeric(18,5), Mobile varchar(20))
GO
-- Columns of the above that the same tables lack where an earlier db/ file defines them first (an ALTER that finds
-- the column there already fails harmlessly).
ALTER TABLE SubProduct ADD Pieces numeric(18,3)
GO
ALTER TABLE SubProduct ADD Sorder numeric(18,0)
GO
ALTER TABLE SubProduct ADD PurchaseReturn varchar(1)
GO
ALTER TABLE Category ADD Category varchar(50)
GO
ALTER TABLE BankMaster ADD BankAcCode numeric(18,5)
GO
ALTER TABLE Branch ADD BranchCode numeric(18,0)
GO
ALTER TABLE Branch ADD Active varchar(1)
GO
ALTER TABLE CashCounter ADD CashCounterCode numeric(18,0)
GO
ALTER TABLE CashCounter ADD CashCounter varchar(100)
GO
ALTER TABLE CashCounter ADD BranchCode numeric(18,0)
GO
ALTER TABLE CashCounter ADD Active varchar(1)
GO
ALTER TABLE VehicleMaintain ADD FixedDate datetime
GO
ALTER TABLE VehicleMaintain ADD TmpNextDue numeric(18,2)
GO
ALTER TABLE VehicleMaintain ADD TmpNextDueDate datetime
GO
ALTER TABLE VehicleMaintain ADD Transfered varchar(1)
GO
INSERT INTO Customer (CusCode, CusName, Add1, City, Category, De) VALUES (101, 'DIESEL BUNK', 'MAIN ROAD', 'SALEM', 'VENDOR', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (336.00001, 'DIESEL EXPENSES', 'EXPENSES', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (201, 'VEHICLE EXPENSES', 'EXPENSES', 'N')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (24, 'DIESEL', 'DSL', 4, 1, 1, 1, 0, 1, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (28, 'BARREL', 'BRL', 1, 1, 1, 1, 0, 2, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Sales, Active) VALUES (12, 'GELATIN', 'GEL', 1, 1, 1, 1, 0, 3, 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Sales, Active) VALUES (13, 'DETONATOR', 'DET', 1, 1, 1, 1, 0, 4, 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (31, 'EXCAVATOR EX1', 'EX1', 3, 2, 2, 2, 10, 5, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (32, 'TN30AB1234', 'LRY', 2, 3, 3, 2, 4, 6, 'Y')
INSERT INTO Category (CategoryCode, Category) VALUES (1, 'STORES')
INSERT INTO Category (CategoryCode, Category) VALUES (2, 'EQUIPMENT')
INSERT INTO Category (CategoryCode, Category) VALUES (3, 'LORRY')
INSERT INTO PCounter (CounterCode, Counter) VALUES (1, 'STORES')
INSERT INTO PCounter (CounterCode, Counter) VALUES (2, 'QUARRY')
INSERT INTO Product (ProCode, ProName) VALUES (1, 'FUEL')
INSERT INTO Product (ProCode, ProName) VALUES (2, 'EXCAVATOR')
INSERT INTO Product (ProCode, ProName) VALUES (3, 'TIPPER')
INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, BranchCode, Active) VALUES (1, 'COUNTER 1', '1', 1, 'Y')
INSERT INTO SecurityMast (ControlCode, Oper_Code, Visible, Access) VALUES ('SK5', 1, 'Y', 'Y')
INSERT INTO VehicleMaintain (Code, MaintainName, MaintainType, PartsName, SubCode, Intervel, NextDue, TmpNextDue, Active) VALUES (1, 'ENGINE OIL', 'KILO METER', 'OIL FILTER', 32, 3, 0, 0, 'Y')
GO
USE ALNOZATRAN2627
GO
CREATE TABLE BControl (PaymentNo numeric(18,0), RefNo numeric(18,0), TyreTransNo numeric(18,0), YearControl varchar(10))
GO
CREATE TABLE CardTrans (CardNo varchar(30))
GO
CREATE TABLE AcHeadMaster (CusCode numeric(18,5), AcGroup varchar(30), De varchar(1))
GO
CREATE TABLE Collection (CusCode numeric(18,5), TCusCode numeric(18,5), RDate datetime, BillDate datetime, BillNo varchar(50), InvoiceNo varchar(50),
  Pieces numeric(18,3), Weight numeric(18,3), LessWeight numeric(18,3), NetWeight numeric(18,3), PureWeight numeric(18,3), Amount numeric(18,2),
  Remarks varchar(200), RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Node_Id varchar(30), CashCounterCode varchar(30),
  Branch numeric(18,0), ProjectCode numeric(18,0), RecIss varchar(1), EntryPoint varchar(50), Flag varchar(10),
  updated datetime, upstaff numeric(18,0), uptime datetime, edi varchar(1), de varchar(1), Transfered varchar(1), DelReason varchar(200),
  DeStaff numeric(18,0), DeDated datetime, DeTime datetime)
GO
CREATE TABLE OutStanding (CusCode numeric(18,5), BillNo varchar(50), Flag varchar(10), RecIss varchar(1), Amount numeric(18,2), RDate datetime,
  RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Branch numeric(18,0), Node_Id varchar(30), CashCounterCode varchar(30),
  de varchar(1), Transfered varchar(1), DelReason varchar(200), DeStaff numeric(18,0), DeDated datetime, DeTime datetime)
GO
CREATE TABLE TravelsBill (SubCode numeric(18,0), ToKM numeric(18,2), de varchar(1))
GO
CREATE TABLE VehicleExpenses (RNo int IDENTITY(1,1), DriverCode numeric(18,5), CusCode numeric(18,5), TCusCode numeric(18,5), CollCode numeric(18,5),
  MaintainCode numeric(18,0), MainTainType varchar(30), PartsName varchar(100), EanCode varchar(50),
  CurrFix numeric(18,2), NextFix numeric(18,2), CurrFixDate datetime, NextFixDate datetime, CurrFixHrs numeric(18,2), NextFixHrs numeric(18,2),
  RunningKM numeric(18,2), RunningHrs numeric(18,2), RDate datetime, BillDate datetime, BillNo varchar(50), SubCode numeric(18,0), MeterialCode numeric(18,0),
  Pieces numeric(18,3), Ltr numeric(18,2), Rate numeric(18,2), Amount numeric(18,2), DOP varchar(20), FullTank varchar(10), TranNo varchar(50),
  RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Remarks varchar(200), Remark1 varchar(200), ChqNo varchar(30), ChqDate datetime,
  Node_Id varchar(30), cashcountercode varchar(30), Branch numeric(18,0), ProjectCode numeric(18,0), RecPay varchar(10), RecIss varchar(1), Flag varchar(10),
  updated datetime, upstaff numeric(18,0), uptime datetime, edi varchar(1), EdiStaff numeric(18,0), De varchar(1), Transfered varchar(1),
  Adjt varchar(1), AdjtDate datetime, AdjtTime datetime, AdjtStaff numeric(18,0), AdjtRefNo numeric(18,0),
  DelReason varchar(200), DeStaff numeric(18,0), DeDated datetime, DeTime datetime)
GO
CREATE TABLE InventoryTrans (CusCode numeric(18,5), SubCode numeric(18,0), Procode numeric(18,0), EanCode varchar(50), TranDate datetime, BillDate datetime,
  InvDate datetime, BillNo varchar(50), InvoiceNo varchar(50), Pieces numeric(18,3), PurRate numeric(18,2), SalRate numeric(18,2), MRP numeric(18,2),
  RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Remarks varchar(200), BType varchar(10), RecIss varchar(1),
  Branch numeric(18,0), IssBranch numeric(18,0), Node_Id varchar(30), Active varchar(1),
  updated datetime, upstaff numeric(18,0), uptime datetime, de varchar(1))
GO
-- Columns of the above that the same tables lack where an earlier db/ file defines them first (an ALTER that finds
-- the column there already fails harmlessly).
ALTER TABLE BControl ADD PaymentNo numeric(18,0)
GO
ALTER TABLE BControl ADD TyreTransNo numeric(18,0)
GO
ALTER TABLE Collection ADD InvoiceNo varchar(50)
GO
ALTER TABLE Collection ADD Transfered varchar(1)
GO
ALTER TABLE Collection ADD DelReason varchar(200)
GO
ALTER TABLE Collection ADD DeStaff numeric(18,0)
GO
ALTER TABLE Collection ADD DeDated datetime
GO
ALTER TABLE Collection ADD DeTime datetime
GO
ALTER TABLE OutStanding ADD BillNo varchar(50)
GO
ALTER TABLE OutStanding ADD Flag varchar(10)
GO
ALTER TABLE OutStanding ADD RefNo numeric(18,0)
GO
ALTER TABLE OutStanding ADD RecIssNo numeric(18,0)
GO
ALTER TABLE OutStanding ADD YearControl varchar(10)
GO
ALTER TABLE OutStanding ADD Branch numeric(18,0)
GO
ALTER TABLE OutStanding ADD Node_Id varchar(30)
GO
ALTER TABLE OutStanding ADD CashCounterCode varchar(30)
GO
ALTER TABLE OutStanding ADD Transfered varchar(1)
GO
ALTER TABLE OutStanding ADD DelReason varchar(200)
GO
ALTER TABLE OutStanding ADD DeStaff numeric(18,0)
GO
ALTER TABLE OutStanding ADD DeDated datetime
GO
ALTER TABLE OutStanding ADD DeTime datetime
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, De) VALUES (101, 'CREDITORS', 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, De) VALUES (336.00001, 'EXPENSES', 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, De) VALUES (201, 'EXPENSES', 'N')
GO
