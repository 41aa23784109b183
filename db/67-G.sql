-- Group G (issue 12): gate pass, gate, entry pass, data receive, rate masters, sales/rate/credit controls,
-- OTP settings, authentication and date change. Only the tables and columns these forms use.
-- Hard-coded databases of the code: FrmGate reads SRR80/SRR81 + Mid(TRANDB,6,4) = SRR80ATRA / SRR81ATRA,
-- FrmEntryPass reads SRR82 + Right(TRANDB,4) = SRR822627 and SRR82Main (both created by db/66-F.sql).
-- A table an earlier file already makes is not made again: ALTER TABLE adds (one column a batch) the columns
-- these forms use that the earlier definition lacks.
-- Codes of this file's own parties and products are 67xx (6701.., 6741..): codes 1, 2, 41, 42 are other groups' rows.
USE ALNOZAMAIN
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('ROUNDOFFCODE', 90, '')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('ESTIMATECODE', 0, 'ALNOZABR')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('ESTIMATESERVER', 0, '127.0.0.1,14330')
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (6701, 'RAMU TRADERS', 'CUSTOMER', '9840000001', 50000, 'N')
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (6702, 'SIVA STORES', 'CUSTOMER', '9840000002', 20000, 'N')
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (6703, 'KANNAN QUARRY', 'VENDOR', '9840000003', 0, 'N')
INSERT INTO Product (ProCode, ProName, Active) VALUES (1, 'AGGREGATES', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, Category, Sales, SOrder, Active) VALUES (6741, '40MM JELLY', 1, 'METERIAL', 'Y', 6741, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, Category, Sales, SOrder, Active) VALUES (6742, 'GRAVEL', 1, 'METERIAL', 'Y', 6742, 'Y')
INSERT INTO SecurityMast (Oper_Code, ControlCode, Visible, Access, Active) VALUES (1, 'MnuRateMaster', 'Y', 'Y', 'Y')
INSERT INTO SecurityMast (Oper_Code, ControlCode, Visible, Access, Active) VALUES (1, 'MnuRateMasterDeliverySales', 'Y', 'Y', 'Y')
GO
USE ALNOZATRAN2627
GO
INSERT INTO BControl (RefNo, YearControl, Lok) SELECT 0, '2627', 'N' WHERE NOT EXISTS (SELECT * FROM BControl)
UPDATE BControl SET InOutID = 0, SuperMarketSalNo = 0, EstNo = 0
INSERT INTO DateSession (CurDate, ServerDate, ProjectCode, upstaff) VALUES ('01/Apr/2026', '01/Apr/2026', 1, 'ADMIN')
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (6701, 'CUSTOMER', 'N')
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (6702, 'CUSTOMER', 'N')
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (6703, 'VENDOR', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de) VALUES ('SA2627-5', 5, '14/Dec/2026', 6701, 1, 8500, 5, '2026', 'N')
GO
USE ALNOZABACK
GO
INSERT INTO Authentication (Oper_Code, Details, AgentName, Node_Id, InsertDate, InsertTime, ModuleName, AcceptYN)
  VALUES (1, 'BILLNO: 5 DATE: 14/Dec/2026 RATE BELOW LIMIT', 'COUNTER1', '1', '14/Dec/2026', '14/Dec/2026 10:15 AM', 'SALES', 'N')
INSERT INTO Authentication (Oper_Code, Details, AgentName, Node_Id, InsertDate, InsertTime, ModuleName, AcceptYN)
  VALUES (1, 'CREDIT LIMIT EXCEEDED FOR SIVA STORES', 'COUNTER1', '1', '14/Dec/2026', '14/Dec/2026 10:20 AM', 'SALES', '')
INSERT INTO Authentication (Oper_Code, Details, AgentName, Node_Id, InsertDate, InsertTime, ModuleName, AcceptYN)
  VALUES (1, 'DISCOUNT ABOVE LIMIT FOR RAMU TRADERS', 'COUNTER2', '2', '14/Dec/2026', '14/Dec/2026 10:25 AM', 'SALES', 'N')
GO
SELECT * INTO ALNOZATRAN2627.dbo.EstSales FROM ALNOZABACK.dbo.EstSales WHERE 1=2
GO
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
UPDATE BControl SET EstNo = 7
INSERT INTO AcHeadMaster (CusCode, Category, de) VALUES (6704, 'CUSTOMER', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de) VALUES ('BR2627-1', 1, '13/Dec/2026', 6704, 1, 4200, 1, '2026', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de, BckUp) VALUES ('BR2627-0', 0, '12/Dec/2026', 6704, 1, 100, 0, '2026', 'N', 'Y')
INSERT INTO SalesTmp (BillNo, Total, de, Transfered) VALUES ('BR2627-1', 4200, 'N', 'Y')
INSERT INTO Estimate (EstNo, Total) VALUES (7, 1500)
INSERT INTO Lot (LotNo, Completed, Transfered) VALUES (1, 'Y', 'Y')
INSERT INTO Lot (LotNo, Completed, Transfered) VALUES (2, 'N', 'Y')
INSERT INTO Collection (BillNo, Amount) VALUES ('BR-C1', 2000)
INSERT INTO Taged (TagNo, IDate, Transfered) VALUES (11, '13/Dec/2026', 'Y')
INSERT INTO Taged (TagNo, Transfered) VALUES (12, 'Y')
INSERT INTO NonTaged (RDate, SubCode, ProCode, TagId, Pieces, GrsWeight, NetWeight, RecIss, PurRate, Certificate, Transfered)
  VALUES ('10/Dec/2026', 1, 1, 'T1', 5, 10, 10, 'R', 300, '', 'Y')
INSERT INTO NonTaged (RDate, SubCode, ProCode, TagId, Pieces, GrsWeight, NetWeight, RecIss, PurRate, Certificate, Transfered)
  VALUES ('12/Dec/2026', 1, 1, 'T1', 3, 6, 6, 'I', 300, '', 'Y')
INSERT INTO OutStanding (CusCode, Amount, Transfered) VALUES (6704, 4200, 'Y')
GO
USE ALNOZABRMAIN
GO
-- The branch's masters need the head office's columns (FetchColADODB takes MAINDB's list for both sides): the columns
-- db/20-schema.sql gives these tables here for FrmMasterImport lack are added, one statement a table.
ALTER TABLE Customer ADD DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100), Area varchar(50), City varchar(50), State varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), Email varchar(100), Cof varchar(50), Sof varchar(50), TinNo varchar(30), PanNo varchar(30), GstNos varchar(30), BankName varchar(100), BankAcNo varchar(50), IFSCCode varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), OtherRemarks varchar(200), LastEntryDate datetime, KYCAppDateTime datetime, LastVisitTime datetime, KYCApproved varchar(1), PB varchar(1), Itc varchar(1), ITCPer numeric(18,2), CusOrder numeric(18,0), NameT varchar(100), AreaCode varchar(30), AgentCode numeric(18,0), LocalOutState varchar(10), TnGSTNo varchar(30), LicenceName1 varchar(50), LicenceName2 varchar(50), LicenceNo1 varchar(50), LicenceNo2 varchar(50), LicenceNo3 varchar(50), LicenceNo4 varchar(50), LicenceNo5 varchar(50), LicenceNo6 varchar(50), LicenceNo1ExpDate datetime, LicenceNo2ExpDate datetime, LicenceNo3ExpDate datetime, LicenceNo4ExpDate datetime, LicenceNo5ExpDate datetime, LicenceNo6ExpDate datetime, ContactPersonCell varchar(30), ContactPerson varchar(100), CSTNo varchar(30), ServiceTaxNo varchar(30), CreditDays numeric(18,0), Salutation varchar(10), Purity numeric(18,3), CreditAmtLimit numeric(18,2), AadharNo varchar(20), Branch numeric(18,0), Accounts varchar(1), updated datetime, upstaff numeric(18,0), uptime varchar(20), edi varchar(1), Edidated datetime, Edistaff numeric(18,0), editime varchar(20), BckUp varchar(1), dedated datetime, detime varchar(20), destaff numeric(18,0), BadDebts varchar(1), YC varchar(1), PictPath varchar(200)
GO
ALTER TABLE Operator ADD OperPass nvarchar(50), Active varchar(1), Retd varchar(100), OperLevel char(1), Lok char(1), OperType varchar(100), CusCode numeric(18,0), Cell varchar(30), PictPath varchar(200), BR2 varchar(1), TransferedDate datetime, TransferedTime varchar(20)
GO
ALTER TABLE BankMaster ADD BankAcCode numeric(18,0), BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20)
GO
ALTER TABLE CollectionMaster ADD BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20), CollCode numeric(18,0), CollName varchar(100)
GO
ALTER TABLE Category ADD Vehicle varchar(100), Category varchar(50), PTax numeric(18,2), PurTaxCGSTCode numeric(18,0), PurTaxSGSTCode numeric(18,0), PurTaxIGSTCode numeric(18,0), PurchaseCode numeric(18,0), BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20), BckUp varchar(1)
GO
ALTER TABLE Product ADD Pieces float, BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20), BckUp varchar(1)
GO
ALTER TABLE SubProduct ADD SubShName varchar(100), PDepartmentCode numeric(18,0), DivisionCode numeric(18,0), Category varchar(100), PCounter numeric(18,0), Passengers numeric(18,0), OilChangeKM numeric(18,2), RegisterNo varchar(50), Metal varchar(5), Taged varchar(100), Sales varchar(1), Pieces numeric(18,3), Sorder float, PurchaseReturn varchar(1), DefaultWeight numeric(18,3), BR2 varchar(1), Transfered varchar(1), TransferedDate datetime, TransferedTime varchar(20), BckUp varchar(1)
GO
SELECT * INTO CustomerDetails FROM ALNOZAMAIN.dbo.CustomerDetails WHERE 1=2
SELECT * INTO CashCounter FROM ALNOZAMAIN.dbo.CashCounter WHERE 1=2
SELECT * INTO TagType FROM ALNOZAMAIN.dbo.TagType WHERE 1=2
SELECT * INTO SizeMaster FROM ALNOZAMAIN.dbo.SizeMaster WHERE 1=2
SELECT * INTO LinkProduct FROM ALNOZAMAIN.dbo.LinkProduct WHERE 1=2
SELECT * INTO LinkAcHead FROM ALNOZAMAIN.dbo.LinkAcHead WHERE 1=2
SELECT * INTO Bullion FROM ALNOZAMAIN.dbo.Bullion WHERE 1=2
GO
-- RAMU TRADERS came from the head office and went back already (BckUp='Y'); the branch has the head office's operators.
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de, BckUp, BR1) VALUES (6701, 'RAMU TRADERS', 'CUSTOMER', '9840000001', 50000, 'N', 'Y', 'Y')
INSERT INTO Customer (CusCode, CusName, Category, Cell, CreditAmtLimit, de) VALUES (6704, 'BRANCH BUILDERS', 'CUSTOMER', '9840000004', 10000, 'N')
GO
INSERT INTO Operator (Oper_Code, OperName, OperPass, Active, de) SELECT Oper_Code, OperName, OperPass, Active, de FROM ALNOZAMAIN.dbo.Operator
GO
INSERT INTO BankMaster (Code, BankName, de) VALUES (1, 'CITY BANK', 'N')
GO
USE SRR80ATRA
GO
SELECT * INTO Sales FROM ALNOZATRAN2627.dbo.Sales WHERE 1=2
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, Total, de) VALUES ('SA80-101', 101, '14/Dec/2026', 1, 6000, 'N')
GO
USE SRR81ATRA
GO
SELECT * INTO Sales FROM ALNOZATRAN2627.dbo.Sales WHERE 1=2
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, Total, de) VALUES ('SA81-202', 202, '14/Dec/2026', 2, 7000, 'N')
GO
USE SRR82Main
GO
INSERT INTO SubProduct (SubCode, SubProName, ProCode, Category) VALUES (10, 'TN45AB1234', 5, 'VEHICLE')
GO
USE SRR822627
GO
INSERT INTO TravelsBill (BillNo, SubCode, FrKM, ToKM, StartTime, de) VALUES ('TB-31', 10, 12380, 0, '14/Dec/2026 06:00 AM', 'N')
INSERT INTO VehicleExpenses (SubCode, RunningKM) VALUES (10, 12380)
GO
