-- Vehicles: tables and columns that FrmVehicleTrans, FrmVehicleRateMaster, FrmVehicleProfitLoss, FrmVehiclePL,
-- FrmVehiclePaymentReport and FrmSubDivisionRateMaster use, with the least seed their jobs need.
-- A table an earlier file may define too (marked shared) is created here if it is not there yet, and the columns
-- these forms use are added one a batch (an ALTER that finds the column there already fails alone, harmlessly).
USE ALNOZAMAIN
GO
INSERT INTO VehicleScheme (SchemeCode, SchemeName, SchemeOrder, Active) VALUES (1, 'PACKAGE', 1, 'Y')
INSERT INTO VehicleScheme (SchemeCode, SchemeName, SchemeOrder, Active) VALUES (2, 'PER KM', 2, 'Y')
INSERT INTO VehicleScheme (SchemeCode, SchemeName, SchemeOrder, Active) VALUES (3, 'TOUR PACKAGE', 3, 'Y')
INSERT INTO Product (ProCode, ProName, Category, Pieces, Active) VALUES (631, 'INDICA CAR', 'TRANS', 4, 'Y')
INSERT INTO LinkProduct (ProCode, ProjectCode) VALUES (631, 9)
INSERT INTO RatePlaces (SchemeCode, SchemeName, Places, KM, FreeHours, OilKM, DriverBata, WaitingAmtPerHrs, De) VALUES (31, 'OOTY TOUR', 'Ooty', 300, 12, 5000, 400, 100, 'N')
INSERT INTO RatePlaces (SchemeCode, SchemeName, Places, KM, FreeHours, OilKM, DriverBata, WaitingAmtPerHrs, De) VALUES (31, 'OOTY TOUR', 'Coonoor', 300, 12, 5000, 400, 100, 'N')
INSERT INTO Division (DivisionCode, Division) VALUES (631, 'GRANITE')
INSERT INTO Product (ProCode, ProName, Category, Pieces, Active) VALUES (632, 'GRANITE SLAB', 'SALES', 0, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, Pieces, Active) VALUES (6320, 'GRANITE SLAB 2FT', '', 632, 1, 631, 'SALES', 0, 'Y')
INSERT INTO RateMaster (SubCode, ProCode, PurRate, Mrp, SalRate, MrpPer, MRPAmt, SalRatePer, SalRateAmt, PerAmt, Active, de) VALUES (6320, 632, 900, 1200, 1100, 0, 1200, 0, 1100, 'A', 'Y', 'N')
INSERT INTO SubRateMaster (ProCode, PerAmt, MrpAmt, MrpPer, SalRateAmt, SalRatePer, WholeSale1Amt, WholeSale1Per, WholeSale2Amt, WholeSale2Per, WholeSale3Amt, WholeSale3Per, WholeSale4Amt, WholeSale4Per, WholeSale5Amt, WholeSale5Per, UpStaff, Updated, Uptime, Active, de) VALUES (633, 'P', 0, 0, 0, 10, 0, 8, 0, 9, 0, 7, 0, 5, 0, 3, 'ADMIN', '01/Apr/2026', '10:0:0', 'Y', 'N')
INSERT INTO Division (DivisionCode, Division) VALUES (632, 'TIPPER FLEET')
INSERT INTO Product (ProCode, ProName, Category, Pieces, Active) VALUES (633, 'TIPPER', 'LOADS', 0, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, Pieces, Active) VALUES (6331, 'TN63 T 1001', '631', 633, 2, 632, 'LOADS', 4, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, Pieces, Active) VALUES (6332, 'TN63 T 1002', '632', 633, 2, 632, 'LOADS', 5, 'Y')
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (6301, 'SELVAM', 'DRIVER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, de) VALUES (6302, 'FUEL BUNK', 'VENDOR', 'N')
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('DRIVERBATACODE', '', 6391)
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('DRIVERINCENTIVECODE', '', 6392)
INSERT INTO Meterial (MeterialCode, PartsName) VALUES (38, 'TOLL GATE')
INSERT INTO VehicleMaster (SubCode, VehiclePictPath, Active, de) VALUES (6331, '', 'Y', 'N')
INSERT INTO Shifts (ShiftCode, ShiftName) VALUES (1, 'DAY')
INSERT INTO Shifts (ShiftCode, ShiftName) VALUES (2, 'NIGHT')
INSERT INTO PitMaster (PitCode, PitName, Active) VALUES (1, 'NORTH PIT', 'Y')
INSERT INTO Operator (Oper_Code, OperName, OperType, Retd, de) VALUES (631, 'RAJA', 'DRIVER', 'N', 'N')
INSERT INTO OperDepartMent (Oper_Code, Branch, De) VALUES (631, 0, 'N')
INSERT INTO OperDepartMent (Oper_Code, Branch, De) VALUES (631, 1, 'N')
INSERT INTO Meterial (MeterialCode, PartsName) VALUES (40, 'TYRE')
-- the production sheet's loader machine, its hire rate, and the mail account of the e-mail job
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, Pieces, Active) VALUES (6333, 'EXCAVATOR EX1', '', 634, 3, 0, 'LOADS', 0, 'Y')
INSERT INTO VehicleMaster (SubCode, VehiclePictPath, BillRatePerHrs, Active, de) VALUES (6333, '', 1200, 'Y', 'N')
UPDATE VehicleMaster SET BillRatePerHrs=500 WHERE SubCode=6331
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('EMAIL_ID', 'alnoza.reports@mail.example', 0)
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('EMAIL_PASSWORD', 'app-password', 0)
-- the password the delete of a posted production sheet asks for (FrmVehicleTrans's day view)
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('DELETEPASSWORD', '***123', 0)
-- the vehicles' photo folder (set by the user; empty until then) and the tipper's photo file
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('VEHICLEPICTPATH', '', 0)
UPDATE VehicleMaster SET VehiclePictPath='TN63T1001.jpg' WHERE SubCode=6331
GO
USE ALNOZATRAN2627
GO
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, CusCode, SubCode, FrKm, ToKm, KM, Hrs, OilRate, OilAmt, WaitingAmt, Amount, TotalAmt, Discount, DriverBata, IncentiveAmt, RefNo, YearControl, de) VALUES ('T1', 6301, '05/May/2026', 6301, 6302, 6331, 1000, 1040, 40, 4, 90, 1500, 200, 5000, 5000, 100, 300, 50, 1, '2627', 'N')
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, CusCode, SubCode, FrKm, ToKm, KM, Hrs, OilRate, OilAmt, WaitingAmt, Amount, TotalAmt, Discount, DriverBata, IncentiveAmt, RefNo, YearControl, de) VALUES ('T2', 6302, '06/May/2026', 6301, 6302, 6331, 1040, 1140, 100, 8, 90, 500, 50, 7000, 7000, 0, 300, 0, 2, '2627', 'N')
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, CusCode, SubCode, FrKm, ToKm, KM, Hrs, OilRate, OilAmt, WaitingAmt, Amount, TotalAmt, Discount, DriverBata, IncentiveAmt, RefNo, YearControl, de) VALUES ('T3', 6303, '07/May/2026', 6301, 6302, 6332, 500, 520, 20, 2, 90, 800, 0, 3000, 3000, 0, 0, 0, 3, '2627', 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, Ltr, CurrFix, FullTank, de) VALUES ('05/May/2026', 6331, 6302, 38, 'I', 250, '', 0, 0, 'N', 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, Ltr, CurrFix, FullTank, de) VALUES ('06/May/2026', 6331, 6302, 40, 'I', 1200, '', 0, 0, 'N', 'N')
-- the tipper's diesel fills in June 2026 (meter reading, litres, full tank)
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, DOP, Ltr, CurrFix, FullTank, de) VALUES ('08/Jun/2026', 6331, 6302, 0, 'I', 0, '', 'DIESEL', 50, 10000, 'Y', 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, DOP, Ltr, CurrFix, FullTank, de) VALUES ('12/Jun/2026', 6331, 6302, 0, 'I', 0, '', 'DIESEL', 20, 10200, 'N', 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, DOP, Ltr, CurrFix, FullTank, de) VALUES ('15/Jun/2026', 6331, 6302, 0, 'I', 0, '', 'DIESEL', 20, 10400, 'Y', 'N')
-- two posted production sheets (10 and 11 May 2026)
INSERT INTO ProductionTran (MachineCode, Meterials, RDate, VehicleCode, Driver_Code, Oper_Code, StartKm, EndKm, Km, StartHrs, EndHrs, Hrs, Trips, TotTon, Rate, Amount, Shifts, PitCode, Remarks, RefNo, RecIssNo, YearControl, Node_Id, Branch, de, IntLineSet, RecIss) VALUES (6333, 'ROUGH STONE', '10/May/2026', 6331, 631, 631, 100, 104, 4, 200, 206, 6, 3, 30, 50, 150, 1, 1, 'SHEET 6301', 6301, 6301, '2627', '1', '1', 'N', 1, 'I')
INSERT INTO Production (MachineCode, Meterials, RDate, VehicleCode, Driver_Code, Oper_Code, StartKm, EndKm, Km, StartHrs, EndHrs, Hrs, Trips, TotTon, Rate, Amount, Shifts, PitCode, Remarks, RefNo, RecIssNo, YearControl, Node_Id, Branch, de, IntLineSet, RecIss) VALUES (6333, 'ROUGH STONE', '10/May/2026', 6331, 631, 631, 100, 104, 4, 200, 206, 6, 3, 30, 50, 150, 1, 1, 'SHEET 6301', 6301, 6301, '2627', '1', '1', 'N', 1, 'I')
INSERT INTO ProductionTran (MachineCode, Meterials, RDate, VehicleCode, Driver_Code, Oper_Code, StartKm, EndKm, Km, StartHrs, EndHrs, Hrs, Trips, TotTon, Rate, Amount, Shifts, PitCode, Remarks, RefNo, RecIssNo, YearControl, Node_Id, Branch, de, IntLineSet, RecIss) VALUES (6333, 'ROUGH STONE', '11/May/2026', 6331, 631, 631, 100, 104, 4, 200, 206, 6, 2, 20, 50, 100, 1, 1, 'SHEET 6302', 6302, 6302, '2627', '1', '1', 'N', 1, 'I')
INSERT INTO Production (MachineCode, Meterials, RDate, VehicleCode, Driver_Code, Oper_Code, StartKm, EndKm, Km, StartHrs, EndHrs, Hrs, Trips, TotTon, Rate, Amount, Shifts, PitCode, Remarks, RefNo, RecIssNo, YearControl, Node_Id, Branch, de, IntLineSet, RecIss) VALUES (6333, 'ROUGH STONE', '11/May/2026', 6331, 631, 631, 100, 104, 4, 200, 206, 6, 2, 20, 50, 100, 1, 1, 'SHEET 6302', 6302, 6302, '2627', '1', '1', 'N', 1, 'I')
GO
