-- Group G (issue 12): gate pass, gate, entry pass, data receive, rate masters, sales/rate/credit controls,
-- OTP settings, authentication and date change. Only the tables and columns these forms use.
-- Hard-coded databases of the code: FrmGate reads SRR80/SRR81 + Mid(TRANDB,6,4) = SRR80ATRA / SRR81ATRA,
-- FrmEntryPass reads SRR82 + Right(TRANDB,4) = SRR822627 and SRR82Main (both created by db/66-F.sql).
-- A table an earlier file already makes is not made again: ALTER TABLE adds (one column a batch) the columns
-- these forms use that the earlier definition lacks.
-- FrmDataReceive's branch: ParamControl ESTIMATECODE 'ALNOZABR' gives ALNOZABR2627 (code + Right(TRANDB,4))
-- and ALNOZABRMAIN (code + 'MAIN'); ESTIMATESERVER is this machine.
CREATE DATABASE SRR80ATRA
GO
CREATE DATABASE SRR81ATRA
GO
CREATE DATABASE ALNOZABR2627
GO

USE ALNOZAMAIN
GO
-- ParamControl: made by an earlier file, with every column these forms use.
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('ROUNDOFFCODE', 90, '')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('CASHCODE', 91, '')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('ESTIMATECODE', 0, 'ALNOZABR')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('ESTIMATESERVER', 0, '127.0.0.1,14330')
GO
-- Customer: made by an earlier file, with every column these forms use.
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (1, 'RAMU TRADERS', 'CUSTOMER', '9840000001', 50000, 'N')
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (2, 'SIVA STORES', 'CUSTOMER', '9840000002', 20000, 'N')
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (3, 'KANNAN QUARRY', 'VENDOR', '9840000003', 0, 'N')
GO
CREATE TABLE CustomerDetails (CusCode int, Details varchar(100), de varchar(1), BckUp varchar(1))
GO
-- Product: made by an earlier file; the columns these forms add:
ALTER TABLE Product ADD BckUp varchar(1)
GO
INSERT INTO Product (ProCode, ProName, Active) VALUES (1, 'AGGREGATES', 'Y')
GO
-- SubProduct: made by an earlier file; the columns these forms add:
ALTER TABLE SubProduct ADD BckUp varchar(1)
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, Category, Sales, SOrder, Active) VALUES (41, '40MM JELLY', 1, 'METERIAL', 'Y', 41, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, Category, Sales, SOrder, Active) VALUES (42, 'GRAVEL', 1, 'METERIAL', 'Y', 42, 'Y')
GO
-- RateMaster: made by an earlier file; the columns these forms add:
ALTER TABLE RateMaster ADD CusCode int
GO
ALTER TABLE RateMaster ADD Rate float
GO
ALTER TABLE RateMaster ADD FrDate datetime
GO
ALTER TABLE RateMaster ADD Edi varchar(1)
GO
ALTER TABLE RateMaster ADD upstaff int
GO
ALTER TABLE RateMaster ADD updated datetime
GO
ALTER TABLE RateMaster ADD uptime varchar(20)
GO
ALTER TABLE RateMaster ADD EdiStaff int
GO
ALTER TABLE RateMaster ADD EdiDated datetime
GO
ALTER TABLE RateMaster ADD EdiTime varchar(20)
GO
ALTER TABLE RateMaster ADD destaff int
GO
ALTER TABLE RateMaster ADD dedated datetime
GO
ALTER TABLE RateMaster ADD detime varchar(20)
GO
CREATE TABLE RateMasterDeliverySales (Rno int IDENTITY(1,1), ProCode int, SubCode int, CusCode int, Rate float, FrDate datetime,
  Active varchar(1), de varchar(1), upstaff int, updated datetime, uptime varchar(20), destaff int, dedated datetime, detime varchar(20))
GO
CREATE TABLE MeterialSalesControl (Rno int IDENTITY(1,1), ProCode int, SubCode int, CusCode int, SalRatePer float,
  Active varchar(1), de varchar(1), upstaff int, updated datetime, uptime varchar(20), destaff int, dedated datetime, detime varchar(20))
GO
-- SecurityMast: made by an earlier file, with every column these forms use.
INSERT INTO SecurityMast (Oper_Code, ControlCode, Visible, Access, Active) VALUES (1, 'MnuRateMaster', 'Y', 'Y', 'Y')
INSERT INTO SecurityMast (Oper_Code, ControlCode, Visible, Access, Active) VALUES (1, 'MnuRateMasterDeliverySales', 'Y', 'Y', 'Y')
GO
-- Operator: made by an earlier file; the columns these forms add:
ALTER TABLE Operator ADD Transfered varchar(1)
GO
-- Branch: made by an earlier file, with every column these forms use.
INSERT INTO Branch (BranchCode, CompCode) VALUES (2, 'ALNOZ')
GO
-- BankMaster: made by an earlier file; the columns these forms add:
ALTER TABLE BankMaster ADD de varchar(1)
GO
ALTER TABLE BankMaster ADD Transfered varchar(1)
GO
CREATE TABLE CollectionMaster (CollCode int, CollName varchar(100), de varchar(1), Transfered varchar(1))
GO
-- CashCounter: made by an earlier file; the columns these forms add:
ALTER TABLE CashCounter ADD BckUp varchar(1)
GO
-- Category: made by an earlier file; the columns these forms add:
ALTER TABLE Category ADD BckUp varchar(1)
GO
CREATE TABLE TagType (TagTypeCode int, TagTypeName varchar(100), Active varchar(1))
GO
CREATE TABLE SizeMaster (SizeCode int, SizeName varchar(100), Active varchar(1), BckUp varchar(1))
GO
-- LinkProduct: made by an earlier file; the columns these forms add:
ALTER TABLE LinkProduct ADD Active varchar(1)
GO
ALTER TABLE LinkProduct ADD BckUp varchar(1)
GO
CREATE TABLE LinkAcHead (CusCode int, LinkName varchar(100), Active varchar(1), BckUp varchar(1))
GO
CREATE TABLE Bullion (Rno int IDENTITY(1,1), TmpRno int, Branch int, Rate float, de varchar(1), BckUp varchar(1))
GO

USE ALNOZATRAN2627
GO
-- BControl: made by an earlier file; the columns these forms add:
ALTER TABLE BControl ADD InOutID float
GO
ALTER TABLE BControl ADD SuperMarketSalNo float
GO
ALTER TABLE BControl ADD EstNo float
GO
INSERT INTO BControl (RefNo, YearControl, Lok) SELECT 0, '2627', 'N' WHERE NOT EXISTS (SELECT * FROM BControl)
UPDATE BControl SET InOutID = 0, SuperMarketSalNo = 0, EstNo = 0
GO
CREATE TABLE InOutLog (Rno int IDENTITY(1,1), RDate datetime, InOutTime datetime, InOutID varchar(30), FromPerson varchar(100),
  ToPerson varchar(100), RecIssType varchar(20), InOut varchar(1), Remarks varchar(100), RefNo float, RecIssNo float,
  YearControl varchar(10), Node_Id varchar(10), UpStaff int, updated datetime, uptime varchar(20), edi varchar(1), de varchar(1))
GO
CREATE TABLE DateSession (CurDate datetime, ServerDate datetime, ProjectCode int, upstaff varchar(50), updated datetime, uptime varchar(20))
GO
INSERT INTO DateSession (CurDate, ServerDate, ProjectCode, upstaff) VALUES ('01/Apr/2026', '01/Apr/2026', 1, 'ADMIN')
GO
-- AcHeadMaster: made by an earlier file; the columns these forms add:
ALTER TABLE AcHeadMaster ADD Category varchar(30)
GO
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (1, 'CUSTOMER', 'N')
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (2, 'CUSTOMER', 'N')
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (3, 'VENDOR', 'N')
GO
-- Sales: made by an earlier file; the columns these forms add:
ALTER TABLE Sales ADD AdjtDated datetime
GO
ALTER TABLE Sales ADD AdjtUpDated datetime
GO
ALTER TABLE Sales ADD AdjtUpTime varchar(20)
GO
ALTER TABLE Sales ADD AdjtStaff int
GO
ALTER TABLE Sales ADD BckUp varchar(1)
GO
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de) VALUES ('SA2627-5', 5, '14/Dec/2026', 1, 1, 8500, 5, '2026', 'N')
GO
CREATE TABLE SalesTmp (BillNo varchar(30), Total float, de varchar(1), Transfered varchar(1))
GO
-- SalesStone: made by an earlier file; the columns these forms add:
ALTER TABLE SalesStone ADD BckUp varchar(1)
GO
ALTER TABLE SalesStone ADD Transfered varchar(1)
GO
CREATE TABLE Estimate (EstNo float, Total float, Transfered varchar(1))
GO
CREATE TABLE EstimateStone (EstNo float, Weight float, Transfered varchar(1))
GO
CREATE TABLE Lot (LotNo float, Completed varchar(1), Transfered varchar(1))
GO
-- Collection: made by an earlier file; the columns these forms add:
ALTER TABLE Collection ADD BckUp varchar(1)
GO
CREATE TABLE CollectionTmp (BillNo varchar(30), Amount float, Transfered varchar(1))
GO
-- DPurchase: made by an earlier file; the columns these forms add:
ALTER TABLE DPurchase ADD BckUp varchar(1)
GO
ALTER TABLE DPurchase ADD Transfered varchar(1)
GO
CREATE TABLE Taged (TagNo float, IDate datetime, Transfered varchar(1))
GO
CREATE TABLE TagStone (TagNo float, IDate datetime, Transfered varchar(1))
GO
CREATE TABLE NonTaged (RDate datetime, Counter int, Certificate varchar(10), TagNo float, ProCode int, SubCode int, TagId varchar(30),
  Pieces float, GrsWeight float, NetWeight float, LessWeight float, RateId int, StoneAmt float, DiamondAmt float,
  OrderRepairNo varchar(30), TagType int, Branch int, SizeCode int, StoneWt float, DiamondWt float, OpenCloseSet varchar(10),
  StonePcs float, DiamondPcs float, StnWt float, DiaWt float, StnWtCt float, DiaWtCt float, StnWtGm float, DiaWtGm float,
  Maker int, RecIss varchar(1), OrderNo varchar(30), DealerTagId varchar(30), BckUp varchar(1), PRG varchar(10), PurRate float,
  ITYPE varchar(5), de varchar(1), Transfered varchar(1))
GO
CREATE TABLE NonTagStone (RDate datetime, Counter int, Certificate varchar(10), TagNo float, ProCode int, StoneProCode int, SubCode int,
  StoneSubCode int, TagId varchar(30), Pieces float, GrsWeight float, RateId int, OrderRepairNo varchar(30), TagType int, StTagType int,
  Branch int, SizeCode int, StSizeCode int, OpenCloseSet varchar(10), StnWt float, DiaWt float, DiaStnWt float, DiaStnWtCt float,
  DiaStnWtGm float, Maker int, RecIss varchar(1), OrderNo varchar(30), DealerTagId varchar(30), BckUp varchar(1), DiaStone varchar(10),
  PCG varchar(10), PRG varchar(10), PurRate float, ITYPE varchar(5), de varchar(1), Transfered varchar(1))
GO
-- OutStanding: made by an earlier file; the columns these forms add:
ALTER TABLE OutStanding ADD BckUp varchar(1)
GO

USE ALNOZABACK
GO
CREATE TABLE Authentication (Rno int IDENTITY(1,1), Oper_Code int, Details varchar(300), AgentName varchar(50), Node_Id varchar(10),
  InsertDate datetime, InsertTime datetime, ModuleName varchar(30), AcceptYN varchar(1), AcceptOper_Code int, AcceptDate datetime,
  AcceptTime varchar(20), RejectReason varchar(200))
GO
INSERT INTO Authentication (Oper_Code, Details, AgentName, Node_Id, InsertDate, InsertTime, ModuleName, AcceptYN)
  VALUES (1, 'BILLNO:5 DATE: 14/Dec/2026 RATE BELOW LIMIT', 'COUNTER1', '1', '14/Dec/2026', '14/Dec/2026 10:15 AM', 'SALES', 'N')
INSERT INTO Authentication (Oper_Code, Details, AgentName, Node_Id, InsertDate, InsertTime, ModuleName, AcceptYN)
  VALUES (1, 'CREDIT LIMIT EXCEEDED FOR SIVA STORES', 'COUNTER1', '1', '14/Dec/2026', '14/Dec/2026 10:20 AM', 'SALES', '')
INSERT INTO Authentication (Oper_Code, Details, AgentName, Node_Id, InsertDate, InsertTime, ModuleName, AcceptYN)
  VALUES (1, 'DISCOUNT ABOVE LIMIT FOR RAMU TRADERS', 'COUNTER2', '2', '14/Dec/2026', '14/Dec/2026 10:25 AM', 'SALES', 'N')
GO
-- EstSales: made here by 10-start.sql; the move variant's columns, and this site's TRANDB copy of it.
ALTER TABLE EstSales ADD BillNo varchar(30)
GO
ALTER TABLE EstSales ADD Total float
GO
ALTER TABLE EstSales ADD Transfered varchar(1)
GO
SELECT * INTO ALNOZATRAN2627.dbo.EstSales FROM ALNOZABACK.dbo.EstSales WHERE 1=2
GO
-- FrmDataReceive takes the column lists of the transaction tables from BACKDB's copies.
SELECT * INTO ALNOZABACK.dbo.AcHeadMaster FROM ALNOZATRAN2627.dbo.AcHeadMaster WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.Sales FROM ALNOZATRAN2627.dbo.Sales WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.SalesTmp FROM ALNOZATRAN2627.dbo.SalesTmp WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.SalesStone FROM ALNOZATRAN2627.dbo.SalesStone WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.Estimate FROM ALNOZATRAN2627.dbo.Estimate WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.EstimateStone FROM ALNOZATRAN2627.dbo.EstimateStone WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.Lot FROM ALNOZATRAN2627.dbo.Lot WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.Collection FROM ALNOZATRAN2627.dbo.Collection WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.CollectionTmp FROM ALNOZATRAN2627.dbo.CollectionTmp WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.DPurchase FROM ALNOZATRAN2627.dbo.DPurchase WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.Taged FROM ALNOZATRAN2627.dbo.Taged WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.TagStone FROM ALNOZATRAN2627.dbo.TagStone WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.NonTaged FROM ALNOZATRAN2627.dbo.NonTaged WHERE 1=2
SELECT * INTO ALNOZABACK.dbo.NonTagStone FROM ALNOZATRAN2627.dbo.NonTagStone WHERE 1=2
GO

-- The branch: the same tables as this site (cloned, so the column lists match), with rows still to post.
USE ALNOZABR2627
GO
SELECT * INTO BControl FROM ALNOZATRAN2627.dbo.BControl
SELECT * INTO AcHeadMaster FROM ALNOZATRAN2627.dbo.AcHeadMaster WHERE 1=2
SELECT * INTO Sales FROM ALNOZATRAN2627.dbo.Sales WHERE 1=2
SELECT * INTO SalesTmp FROM ALNOZATRAN2627.dbo.SalesTmp WHERE 1=2
SELECT * INTO EstSales FROM ALNOZATRAN2627.dbo.EstSales WHERE 1=2
SELECT * INTO SalesStone FROM ALNOZATRAN2627.dbo.SalesStone WHERE 1=2
SELECT * INTO Estimate FROM ALNOZATRAN2627.dbo.Estimate WHERE 1=2
SELECT * INTO EstimateStone FROM ALNOZATRAN2627.dbo.EstimateStone WHERE 1=2
SELECT * INTO Lot FROM ALNOZATRAN2627.dbo.Lot WHERE 1=2
SELECT * INTO Collection FROM ALNOZATRAN2627.dbo.Collection WHERE 1=2
SELECT * INTO CollectionTmp FROM ALNOZATRAN2627.dbo.CollectionTmp WHERE 1=2
SELECT * INTO DPurchase FROM ALNOZATRAN2627.dbo.DPurchase WHERE 1=2
SELECT * INTO Taged FROM ALNOZATRAN2627.dbo.Taged WHERE 1=2
SELECT * INTO TagStone FROM ALNOZATRAN2627.dbo.TagStone WHERE 1=2
SELECT * INTO NonTaged FROM ALNOZATRAN2627.dbo.NonTaged WHERE 1=2
SELECT * INTO NonTagStone FROM ALNOZATRAN2627.dbo.NonTagStone WHERE 1=2
SELECT * INTO OutStanding FROM ALNOZATRAN2627.dbo.OutStanding WHERE 1=2
GO
UPDATE BControl SET EstNo = 7
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (4, 'CUSTOMER', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de) VALUES ('BR2627-1', 1, '13/Dec/2026', 4, 1, 4200, 1, '2026', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de, BckUp) VALUES ('BR2627-0', 0, '12/Dec/2026', 4, 1, 100, 0, '2026', 'N', 'Y')
INSERT INTO SalesTmp (BillNo, Total, de) VALUES ('BR2627-1', 4200, 'N')
INSERT INTO Estimate (EstNo, Total) VALUES (7, 1500)
INSERT INTO Lot (LotNo, Completed) VALUES (1, 'Y')
INSERT INTO Lot (LotNo, Completed) VALUES (2, 'N')
INSERT INTO Collection (BillNo, Amount) VALUES ('BR-C1', 2000)
INSERT INTO Taged (TagNo, IDate) VALUES (11, '13/Dec/2026')
INSERT INTO Taged (TagNo) VALUES (12)
INSERT INTO NonTaged (RDate, SubCode, ProCode, TagId, Pieces, GrsWeight, NetWeight, RecIss, PurRate, Certificate)
  VALUES ('10/Dec/2026', 1, 1, 'T1', 5, 10, 10, 'R', 300, '')
INSERT INTO NonTaged (RDate, SubCode, ProCode, TagId, Pieces, GrsWeight, NetWeight, RecIss, PurRate, Certificate)
  VALUES ('12/Dec/2026', 1, 1, 'T1', 3, 6, 6, 'I', 300, '')
INSERT INTO OutStanding (CusCode, Amount) VALUES (4, 4200)
GO
USE ALNOZABRMAIN
GO
SELECT * INTO Customer FROM ALNOZAMAIN.dbo.Customer
SELECT * INTO CustomerDetails FROM ALNOZAMAIN.dbo.CustomerDetails
SELECT * INTO Operator FROM ALNOZAMAIN.dbo.Operator
SELECT * INTO BankMaster FROM ALNOZAMAIN.dbo.BankMaster
SELECT * INTO CollectionMaster FROM ALNOZAMAIN.dbo.CollectionMaster
SELECT * INTO CashCounter FROM ALNOZAMAIN.dbo.CashCounter
SELECT * INTO Category FROM ALNOZAMAIN.dbo.Category
SELECT * INTO TagType FROM ALNOZAMAIN.dbo.TagType
SELECT * INTO Product FROM ALNOZAMAIN.dbo.Product
SELECT * INTO SubProduct FROM ALNOZAMAIN.dbo.SubProduct
SELECT * INTO SizeMaster FROM ALNOZAMAIN.dbo.SizeMaster
SELECT * INTO LinkProduct FROM ALNOZAMAIN.dbo.LinkProduct
SELECT * INTO LinkAcHead FROM ALNOZAMAIN.dbo.LinkAcHead
SELECT * INTO Bullion FROM ALNOZAMAIN.dbo.Bullion
GO
UPDATE Customer SET BckUp = 'Y'
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (4, 'BRANCH BUILDERS', 'CUSTOMER', '9840000004', 10000, 'N')
INSERT INTO BankMaster (Code, BankName, de) VALUES (1, 'CITY BANK', 'N')
GO

-- FrmGate: bills whose barcode opens the gate once.
USE SRR80ATRA
GO
SELECT * INTO Sales FROM ALNOZATRAN2627.dbo.Sales WHERE 1=2
GO
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, Total, de) VALUES ('SA80-101', 101, '14/Dec/2026', 1, 6000, 'N')
GO
USE SRR81ATRA
GO
SELECT * INTO Sales FROM ALNOZATRAN2627.dbo.Sales WHERE 1=2
GO
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, Total, de) VALUES ('SA81-202', 202, '14/Dec/2026', 2, 7000, 'N')
GO

-- FrmEntryPass: the travels site's vehicles and open trips.
USE SRR82Main
GO
-- SubProduct: made by an earlier file; the columns these forms add:
ALTER TABLE SubProduct ADD ProCode int
GO
ALTER TABLE SubProduct ADD Category varchar(30)
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, Category) VALUES (10, 'TN45AB1234', 5, 'VEHICLE')
GO
USE SRR822627
GO
-- TravelsBill: made by an earlier file; the columns these forms add:
ALTER TABLE TravelsBill ADD SubCode int
GO
ALTER TABLE TravelsBill ADD FrKM float
GO
ALTER TABLE TravelsBill ADD ToKM float
GO
ALTER TABLE TravelsBill ADD KM float
GO
ALTER TABLE TravelsBill ADD StartTime datetime
GO
ALTER TABLE TravelsBill ADD EndDate datetime
GO
ALTER TABLE TravelsBill ADD EndTime datetime
GO
ALTER TABLE TravelsBill ADD ToHrs datetime
GO
ALTER TABLE TravelsBill ADD Hrs float
GO
ALTER TABLE TravelsBill ADD EdiStaff int
GO
ALTER TABLE TravelsBill ADD EdiDated datetime
GO
ALTER TABLE TravelsBill ADD EdiTime varchar(20)
GO
INSERT INTO TravelsBill (BillNo, SubCode, FrKM, ToKM, StartTime, de) VALUES ('TB-31', 10, 12380, 0, '14/Dec/2026 06:00 AM', 'N')
GO
CREATE TABLE VehicleExpenses (SubCode int, RunningKM float, Transfered varchar(1))
GO
INSERT INTO VehicleExpenses (SubCode, RunningKM) VALUES (10, 12380)
GO
