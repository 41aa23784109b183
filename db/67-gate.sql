-- Gate and rates: gate pass, gate, entry pass, data receive, rate masters, sales/rate/credit controls,
-- OTP settings, authentication and date change. Only the tables and columns these forms use.
-- Hard-coded databases of the code: FrmGate reads SRR80/SRR81 + Mid(TRANDB,6,4) = SRR80ATRA / SRR81ATRA,
-- FrmEntryPass reads SRR82 + Right(TRANDB,4) = SRR822627 and SRR82Main (both created by db/66-sales.sql).
-- A table an earlier file already makes is not made again: ALTER TABLE adds (one column a batch) the columns
-- these forms use that the earlier definition lacks.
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
INSERT INTO SalesTmp (BillNo, Total, de) VALUES ('BR2627-1', 4200, 'N')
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
INSERT INTO OutStanding (CusCode, Amount) VALUES (6704, 4200)
GO
USE ALNOZABRMAIN
GO
SELECT * INTO CustomerDetails FROM ALNOZAMAIN.dbo.CustomerDetails WHERE 1=2
SELECT * INTO CashCounter FROM ALNOZAMAIN.dbo.CashCounter WHERE 1=2
SELECT * INTO TagType FROM ALNOZAMAIN.dbo.TagType WHERE 1=2
SELECT * INTO SizeMaster FROM ALNOZAMAIN.dbo.SizeMaster WHERE 1=2
SELECT * INTO LinkProduct FROM ALNOZAMAIN.dbo.LinkProduct WHERE 1=2
SELECT * INTO LinkAcHead FROM ALNOZAMAIN.dbo.LinkAcHead WHERE 1=2
SELECT * INTO Bullion FROM ALNOZAMAIN.dbo.Bullion WHERE 1=2
GO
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
