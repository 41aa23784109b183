-- Purchase and production: FrmPurchase, FrmPurchaseProduction, FrmDailyProduction, FrmPurchaseRateMaster, FrmStockReport,
-- FrmMasterImport, FrmAcHeadMaster, RepBranchIssueReport. Tables and columns their SQL uses, and the least seed their jobs need.
USE ALNOZAMAIN
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (701, 'SELVA QUARRY', 'VENDOR', 'N')
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (702, 'RAJ QUARRY', 'VENDOR', 'N')
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (711, 'PURCHASE A/C', 'LEDGER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (712, 'CGST INPUT', 'LEDGER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (713, 'SGST INPUT', 'LEDGER', 'N')
INSERT INTO Category (CategoryCode, CategoryName, PTax, PurTaxCGSTCode, PurTaxSGSTCode, PurTaxIGSTCode, PurchaseCode, Active)
  VALUES ('BOULDER', 'BOULDER', 5, 712, 713, 0, 711, 'Y')
INSERT INTO Product (ProCode, ProName, Category, Active) VALUES (71, 'BOULDER', 'BOULDER', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, PurchaseReturn, Active) VALUES (29, 'BOULDER', 71, 1, 1, 'Y', 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, DefaultWeight, Sales, Active) VALUES (25, 'DG SET', 71, 3, 2, 10, 'N', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, Active) VALUES (26, 'JAW CRUSHER', 71, 3, 3, 'N', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, Active) VALUES (27, 'WET MIX', 71, 1, 4, 'Y', 'Y')
INSERT INTO PurRateMaster (RateCode, CusCode, SubCode, Rate, Active) VALUES (1, 701, 29, 400, 'Y')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('KATTISUBPROCODE', 0, '29')
INSERT INTO Customer (CusCode, CusName, Category, AgentCode, de) VALUES (714, 'CLERK', 'STAFF', 505, 'N')
INSERT INTO Operator (Oper_Code, OperName, CusCode) VALUES (2, 'CLERK', 714)
INSERT INTO Customer (CusCode, CusName, Category, AgentCode, de) VALUES (715, 'ADMIN', 'STAFF', 505, 'N')
UPDATE Operator SET CusCode = 715 WHERE Oper_Code = 1
INSERT INTO SecurityMast (Oper_Code, ControlCode, visible, Access, Active) VALUES (1, 'SK20', 'Y', 'Y', 'Y')
GO
USE ALNOZATRAN2627
GO
INSERT INTO AcHeadMaster (CusCode, AcSubGroup, de) VALUES (701, 'SUNDRY CREDITORS', 'N')
INSERT INTO BranchBControl (BranchCodes, SuperMarketPurNo) VALUES (1, 1)
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('20/Nov/2026', 29, 100, 'R', 'PU', 1, 'N')
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('05/Dec/2026', 29, 50, 'R', 'PU', 1, 'N')
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('06/Dec/2026', 29, 30, 'I', 'PU', 1, 'N')
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('05/Dec/2026', 27, 40, 'R', 'PU', 1, 'N')
INSERT INTO InventoryTrans (TranDate, SubCode, Pieces, RecIss, BType, Branch, de) VALUES ('06/Dec/2026', 27, 15, 'I', 'SA', 1, 'N')
INSERT INTO DPurchase (CusCode, RDate, BillDate, BillNo, InvoiceNo, SubCode, Pieces, Rate, TotalAmt, Discount, WDiscAmt, Amount, Flag, RecIss, RefNo, RecIssNo,
  YearControl, Branch, CashCounterCode, Node_Id, BillType, EntryPoint, Projectcode, de)
  VALUES (701, '05/Dec/2026', '05/Dec/2026', 'PUM11-26271', '1', 29, 50, 400, 20000, 0, 20000, 20000, 'D', 'R', 1, 1, '2627', 1, '1', '1', 'CR', 'METERIAL PURCHASE', 26, 'N')
INSERT INTO DPurchase (CusCode, AgainstCusCode, RDate, BillDate, BillNo, InvoiceNo, SubCode, Pieces, TotalAmt, Discount, WDiscAmt, Amount, Flag, RecIss, RefNo, RecIssNo,
  YearControl, Branch, CashCounterCode, Node_Id, BillType, EntryPoint, Projectcode, de)
  VALUES (711, 711, '05/Dec/2026', '05/Dec/2026', 'PUM11-26271', '1', 29, 50, 20000, 0, 20000, 20000, 'P', 'I', 1, 1, '2627', 1, '1', '1', 'CR', 'METERIAL PURCHASE', 26, 'N')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, RecIss, BType, Branch, de)
  VALUES ('05/Dec/2026', 'PUM11-26271', 1, '2627', 1, 0, 29, 0, 'R', 'PU', 1, 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, MeterialCode, CurrFixHrs, NextFixHrs, RunningHrs, RecIss, de) VALUES ('01/Dec/2026', 25, 24, 100, 0, 100, 'I', 'N')
GO
USE ALNOZABRMAIN
GO
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (2001, 'CITY BUILDERS', 'CUSTOMER', 'N')
GO
USE ALNOZABRTRAN2627
GO
INSERT INTO BControl (RefNo, YearControl, Lok) VALUES (0, '2627', 'N')
INSERT INTO AcHeadMaster (CusCode, AcSubGroup, de) VALUES (2001, 'SUNDRY DEBTORS', 'N')
GO
