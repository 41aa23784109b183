-- Sales reports: tables and columns that the sales reports and registers use, with the least seed their jobs need.
-- FrmDaySummary, FrmDayRep, FrmMonthlyReport, FrmMonthlyRegister, FrmSalesCompareReport, FrmSalesRegisterQ,
-- FrmSalesOTPAdjt, FrmDeliverySalesFile, FrmCellActivationReport, RepStockReport.
-- Cross-database names the code hard-codes: SRR82<yyyy of TRANDB> (FrmSalesRegisterQ delete), SRR80P<yyyy> and SRR82Main (FrmDeliverySalesFile).
USE ALNOZAMAIN
GO
INSERT INTO Customer (CusCode, CusName, Category, City, Area, Cell, BadDebts, de) VALUES (902, 'CASH', 'CASH', 'SALEM', '', '', '', '')
INSERT INTO Customer (CusCode, CusName, Category, City, Area, Cell, BadDebts, de) VALUES (20, 'RAVI TRADERS', 'CUSTOMER', 'SALEM', '', '9000000020', '', '')
INSERT INTO Customer (CusCode, CusName, Category, City, Area, Cell, BadDebts, de) VALUES (21, 'SIVA BUILDERS', 'CUSTOMER', 'ERODE', '', '9000000021', '', '')
INSERT INTO Customer (CusCode, CusName, Category, City, Area, Cell, BadDebts, de) VALUES (87.00001, 'MD ACCOUNT', 'OWNER', '', '', '', '', '')
INSERT INTO SubProduct (SubCode, SubProName, SOrder, Active, Sales) VALUES (1, '20MM JELLY', 1, 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SOrder, Active, Sales) VALUES (2, '12MM JELLY', 2, 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SOrder, Active, Sales) VALUES (12, 'ED', 12, 'Y', 'N')
INSERT INTO SubProduct (SubCode, SubProName, SOrder, Active, Sales) VALUES (13, 'THOTTA', 13, 'Y', 'N')
INSERT INTO SubProduct (SubCode, SubProName, SOrder, Active, Sales) VALUES (24, 'DIESEL', 24, 'Y', 'N')
INSERT INTO Flag VALUES ('C', 'CASH')
INSERT INTO AgentMaster (AgentCode, AgentName, de) VALUES (1, 'DSE ONE', '')
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('MDCODE', 87.00001)
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('MULTYBRANCHCODE', '')
GO
USE ALNOZATRAN2627
GO
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('20/Apr/2026', 'C1', 101, '2627', 101, 20, 1, 'TN30A1111', 10, 500, 5000, 'I', '', '', '1900-01-01 09:00:00.000', 1, 26, 1, '')
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('20/Apr/2026', 'D1', 102, '2627', 102, 21, 2, 'TN30A2222', 5, 800, 4000, 'I', 'D', '', '1900-01-01 15:00:00.000', 1, 26, 1, '')
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('21/Apr/2026', 'C2', 103, '2627', 103, 20, 2, 'TN30A1111', 3, 800, 2400, 'I', '', '', '1900-01-01 10:00:00.000', 1, 26, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('20/Apr/2026', 'C1', 101, '2627', 101, 20, 20, 5000, 'I', '', 'SALES', '', 26, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('20/Apr/2026', 'C1', 101, '2627', 101, 20, 20, 3000, 'R', '', 'SALES', '', 26, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('20/Apr/2026', 'C1', 101, '2627', 101, 902, 20, 3000, 'I', 'C', 'RECEIPT', '', 26, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('20/Apr/2026', 'D1', 102, '2627', 102, 21, 21, 4000, 'I', '', 'SALES', '', 26, 1, '')
INSERT INTO DPurchase (RDate, RecIssNo, CusCode, AgainstCusCode, Amount, PureWeight, RecIss, ConvertString, Flag, EntryPoint, Remarks, projectcode, Branch, de) VALUES ('21/Apr/2026', 101, 902, 87.00001, 1000, 0, 'R', '', 'C', 'CASH TO MD', 'TO MD', 26, 1, '')
INSERT INTO DPurchase (RDate, RecIssNo, CusCode, AgainstCusCode, Amount, PureWeight, RecIss, ConvertString, Flag, EntryPoint, Remarks, projectcode, Branch, de) VALUES ('21/Apr/2026', 101, 87.00001, 902, 1000, 0, 'I', '', '', 'CASH TO MD', 'TO MD', 26, 1, '')
INSERT INTO OpeningBal (CusCode, Amount, PureWeight, RecIss, ConvertString, projectcode, Branch, de) VALUES (902, 1500, 0, 'R', '', 26, 1, '')
INSERT INTO OpeningBal (CusCode, Amount, PureWeight, RecIss, ConvertString, projectcode, Branch, de) VALUES (21, 700, 0, 'I', '', 26, 1, '')
INSERT INTO OutStanding (CusCode, Amount, RecIss, Rdate, projectcode, Branch, de) VALUES (20, 2000, 'R', '20/Apr/2026', 26, 1, '')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, MRP, RecIss, BType, OrderNo, Branch, de) VALUES ('01/Apr/2026', 'PU1', 101, '2627', 101, 0, 12, 100, 0, 'R', 'PU', '', 1, '')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, MRP, RecIss, BType, OrderNo, Branch, de) VALUES ('20/Apr/2026', 'BL1', 102, '2627', 102, 0, 12, 40, 0, 'I', 'BL', '', 1, '')
INSERT INTO InventoryTrans (TranDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, SubCode, Pieces, MRP, RecIss, BType, OrderNo, Branch, de) VALUES ('20/Apr/2026', 'DP1', 103, '2627', 103, 0, 24, 500, 0, 'R', 'PU', '', 1, '')
-- A cash bill of 22/Apr/2026 (outside the reports' dates) for the delete job
INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('22/Apr/2026', 'C3', 104, '2627', 104, 20, 1, 'TN30A1111', 1, 500, 500, 'I', '', '', '1900-01-01 09:30:00.000', 1, 26, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('22/Apr/2026', 'C3', 104, '2627', 104, 20, 20, 500, 'I', '', 'SALES', '', 26, 1, '')
INSERT INTO Collection (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, TCusCode, Amount, RecIss, Flag, EntryPoint, CashCounterReport, projectcode, Branch, de) VALUES ('22/Apr/2026', 'C3', 104, '2627', 104, 20, 20, 500, 'R', '', 'SALES', '', 26, 1, '')
INSERT INTO MemoTrans (RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, AuditDate, de) VALUES ('20/Apr/2026', 'D1', 102, '2627', 102, 21, '', '')
INSERT INTO CellActivation (RefNo, RecIssNo, Branch, YearControl, CusCode, CustomerMobile, RetailerMobile, RetailerName, Area, CustomerName, ActivationDate, de) VALUES (1, 1, 1, 2627, 6701, '9000000031', '9000000032', 'SHOP ONE', 1, 'KUMAR', '20/Apr/2026', '')
INSERT INTO CellActivation (RefNo, RecIssNo, Branch, YearControl, CusCode, CustomerMobile, RetailerMobile, RetailerName, Area, CustomerName, ActivationDate, de) VALUES (2, 2, 1, 2627, 6702, '9000000033', '9000000034', 'SHOP TWO', 1, 'RAJA', '21/Apr/2026', '')
GO
USE ALNOZABACK
GO
INSERT INTO SMSTableChk (Mobile, Message, InsertDate, InsertTime, RDate, BillNo, RefNo, YearControl, RecIssNo, CusCode, ErrMsg, Adjt, de) VALUES ('9000000020', 'RATE ADJUSTMENT BILL C2', '21/Apr/2026', '01/Jan/1900 10:30', '21/Apr/2026', 'C2', 103, '2627', 103, 20, '4711', '', '')
GO
USE SRR80P2627
GO
INSERT INTO MemoTrans (BillNo, AuditDate) VALUES ('D1', '')
GO
