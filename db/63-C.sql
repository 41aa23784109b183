-- Group C (issue 9): tables and columns that FrmVehicleTrans, FrmVehicleRateMaster, FrmVehicleProfitLoss, FrmVehiclePL,
-- FrmVehiclePaymentReport and FrmSubDivisionRateMaster use, with the least seed their jobs need.
-- A table an earlier file may define too (marked shared) is created here if it is not there yet, and the columns
-- these forms use are added one a batch (an ALTER that finds the column there already fails alone, harmlessly).

USE ALNOZAMAIN
GO
CREATE TABLE Product (ProCode float, ProName varchar(100), Category varchar(100), Pieces float, Active varchar(100))
GO
ALTER TABLE Product ADD ProCode float
GO
ALTER TABLE Product ADD ProName varchar(100)
GO
ALTER TABLE Product ADD Category varchar(100)
GO
ALTER TABLE Product ADD Pieces float
GO
ALTER TABLE Product ADD Active varchar(100)
GO
CREATE TABLE LinkProduct (ProCode float, ProjectCode float)
GO
ALTER TABLE LinkProduct ADD ProCode float
GO
ALTER TABLE LinkProduct ADD ProjectCode float
GO
CREATE TABLE Category (CategoryCode varchar(100), CategoryName varchar(100), Vehicle varchar(100), Active varchar(100))
GO
ALTER TABLE Category ADD CategoryCode varchar(100)
GO
ALTER TABLE Category ADD CategoryName varchar(100)
GO
ALTER TABLE Category ADD Vehicle varchar(100)
GO
ALTER TABLE Category ADD Active varchar(100)
GO
CREATE TABLE SubProduct (SubCode float, SubProName varchar(100), SubShName varchar(100), ProCode float, PDepartmentCode float, DivisionCode float, Category varchar(100), Pieces float, Taged varchar(100), Active varchar(100))
GO
ALTER TABLE SubProduct ADD SubCode float
GO
ALTER TABLE SubProduct ADD SubProName varchar(100)
GO
ALTER TABLE SubProduct ADD SubShName varchar(100)
GO
ALTER TABLE SubProduct ADD ProCode float
GO
ALTER TABLE SubProduct ADD PDepartmentCode float
GO
ALTER TABLE SubProduct ADD DivisionCode float
GO
ALTER TABLE SubProduct ADD Category varchar(100)
GO
ALTER TABLE SubProduct ADD Pieces float
GO
ALTER TABLE SubProduct ADD Taged varchar(100)
GO
ALTER TABLE SubProduct ADD Active varchar(100)
GO
CREATE TABLE Division (DivisionCode float, Division varchar(100))
GO
ALTER TABLE Division ADD DivisionCode float
GO
ALTER TABLE Division ADD Division varchar(100)
GO
CREATE TABLE Customer (CusCode float, CusName varchar(100), Category varchar(100), de varchar(100))
GO
ALTER TABLE Customer ADD CusCode float
GO
ALTER TABLE Customer ADD CusName varchar(100)
GO
ALTER TABLE Customer ADD Category varchar(100)
GO
ALTER TABLE Customer ADD de varchar(100)
GO
CREATE TABLE Operator (Oper_Code float, OperName varchar(100), OperType varchar(100), CusCode float, Retd varchar(100), de varchar(100))
GO
ALTER TABLE Operator ADD Oper_Code float
GO
ALTER TABLE Operator ADD OperName varchar(100)
GO
ALTER TABLE Operator ADD OperType varchar(100)
GO
ALTER TABLE Operator ADD CusCode float
GO
ALTER TABLE Operator ADD Retd varchar(100)
GO
ALTER TABLE Operator ADD de varchar(100)
GO
CREATE TABLE OperDepartMent (Oper_Code float, Branch varchar(100), EndDate datetime, De varchar(100))
GO
ALTER TABLE OperDepartMent ADD Oper_Code float
GO
ALTER TABLE OperDepartMent ADD Branch varchar(100)
GO
ALTER TABLE OperDepartMent ADD EndDate datetime
GO
ALTER TABLE OperDepartMent ADD De varchar(100)
GO
CREATE TABLE Branch (BranchCode float, Branch varchar(100), Active varchar(100))
GO
ALTER TABLE Branch ADD BranchCode float
GO
ALTER TABLE Branch ADD Branch varchar(100)
GO
ALTER TABLE Branch ADD Active varchar(100)
GO
CREATE TABLE CashCounter (CashCounterCode varchar(100), CashCounter varchar(100), Node_Id varchar(100), BranchCode float, Active varchar(100))
GO
ALTER TABLE CashCounter ADD CashCounterCode varchar(100)
GO
ALTER TABLE CashCounter ADD CashCounter varchar(100)
GO
ALTER TABLE CashCounter ADD Node_Id varchar(100)
GO
ALTER TABLE CashCounter ADD BranchCode float
GO
ALTER TABLE CashCounter ADD Active varchar(100)
GO
CREATE TABLE ParamControl (ParamCode varchar(100), ParamText varchar(100), ParamLong float)
GO
ALTER TABLE ParamControl ADD ParamCode varchar(100)
GO
ALTER TABLE ParamControl ADD ParamText varchar(100)
GO
ALTER TABLE ParamControl ADD ParamLong float
GO
CREATE TABLE VehicleMaster (SubCode float, VehiclePictPath varchar(100), Active varchar(100), de varchar(100))
GO
ALTER TABLE VehicleMaster ADD SubCode float
GO
ALTER TABLE VehicleMaster ADD VehiclePictPath varchar(100)
GO
ALTER TABLE VehicleMaster ADD Active varchar(100)
GO
ALTER TABLE VehicleMaster ADD de varchar(100)
GO
CREATE TABLE VehicleScheme (SchemeCode float, SchemeName varchar(100), SchemeOrder float, Active varchar(100))
GO
ALTER TABLE VehicleScheme ADD SchemeCode float
GO
ALTER TABLE VehicleScheme ADD SchemeName varchar(100)
GO
ALTER TABLE VehicleScheme ADD SchemeOrder float
GO
ALTER TABLE VehicleScheme ADD Active varchar(100)
GO
CREATE TABLE VehicleRateMaster (Rno int IDENTITY(1,1), RateCode float, ProCode float, SubCode float, Passengers float, KM float, FreeHours float, StartAmt float, RatePerKMAc float, RatePerKMNonAc float, AmountAC float, AmountNonAC float, ExAmtAcPerKM float, ExAmtNonAcPerKM float, ExAmtAcPerHrs float, ExAmtNonAcPerHrs float, OilKM float, DriverBata float, WaitingAmtPerHrs float, ProjectCode float, SchemeCode float, RateSchemeCode float, Active varchar(100), UpStaff varchar(100), updated datetime, uptime varchar(100), edi varchar(100), de varchar(100), DeStaff varchar(100), dedated datetime, DeTime varchar(100))
GO
ALTER TABLE VehicleRateMaster ADD RateCode float
GO
ALTER TABLE VehicleRateMaster ADD ProCode float
GO
ALTER TABLE VehicleRateMaster ADD SubCode float
GO
ALTER TABLE VehicleRateMaster ADD Passengers float
GO
ALTER TABLE VehicleRateMaster ADD KM float
GO
ALTER TABLE VehicleRateMaster ADD FreeHours float
GO
ALTER TABLE VehicleRateMaster ADD StartAmt float
GO
ALTER TABLE VehicleRateMaster ADD RatePerKMAc float
GO
ALTER TABLE VehicleRateMaster ADD RatePerKMNonAc float
GO
ALTER TABLE VehicleRateMaster ADD AmountAC float
GO
ALTER TABLE VehicleRateMaster ADD AmountNonAC float
GO
ALTER TABLE VehicleRateMaster ADD ExAmtAcPerKM float
GO
ALTER TABLE VehicleRateMaster ADD ExAmtNonAcPerKM float
GO
ALTER TABLE VehicleRateMaster ADD ExAmtAcPerHrs float
GO
ALTER TABLE VehicleRateMaster ADD ExAmtNonAcPerHrs float
GO
ALTER TABLE VehicleRateMaster ADD OilKM float
GO
ALTER TABLE VehicleRateMaster ADD DriverBata float
GO
ALTER TABLE VehicleRateMaster ADD WaitingAmtPerHrs float
GO
ALTER TABLE VehicleRateMaster ADD ProjectCode float
GO
ALTER TABLE VehicleRateMaster ADD SchemeCode float
GO
ALTER TABLE VehicleRateMaster ADD RateSchemeCode float
GO
ALTER TABLE VehicleRateMaster ADD Active varchar(100)
GO
ALTER TABLE VehicleRateMaster ADD UpStaff varchar(100)
GO
ALTER TABLE VehicleRateMaster ADD updated datetime
GO
ALTER TABLE VehicleRateMaster ADD uptime varchar(100)
GO
ALTER TABLE VehicleRateMaster ADD edi varchar(100)
GO
ALTER TABLE VehicleRateMaster ADD de varchar(100)
GO
ALTER TABLE VehicleRateMaster ADD DeStaff varchar(100)
GO
ALTER TABLE VehicleRateMaster ADD dedated datetime
GO
ALTER TABLE VehicleRateMaster ADD DeTime varchar(100)
GO
CREATE TABLE RatePlaces (Rno int IDENTITY(1,1), SchemeCode float, SchemeName varchar(100), Places varchar(100), KM float, FreeHours float, OilKM float, DriverBata float, WaitingAmtPerHrs float, De varchar(100))
GO
ALTER TABLE RatePlaces ADD SchemeCode float
GO
ALTER TABLE RatePlaces ADD SchemeName varchar(100)
GO
ALTER TABLE RatePlaces ADD Places varchar(100)
GO
ALTER TABLE RatePlaces ADD KM float
GO
ALTER TABLE RatePlaces ADD FreeHours float
GO
ALTER TABLE RatePlaces ADD OilKM float
GO
ALTER TABLE RatePlaces ADD DriverBata float
GO
ALTER TABLE RatePlaces ADD WaitingAmtPerHrs float
GO
ALTER TABLE RatePlaces ADD De varchar(100)
GO
CREATE TABLE RateMaster (Rno int IDENTITY(1,1), SubCode float, ProCode float, PurRate float, Mrp float, SalRate float, WholeSale1 float, WholeSale2 float, WholeSale3 float, WholeSale4 float, WholeSale5 float, MrpPer float, MRPAmt float, SalRatePer float, SalRateAmt float, WholeSale1Per float, WholeSale1Amt float, WholeSale2Per float, WholeSale2Amt float, WholeSale3Per float, WholeSale3Amt float, WholeSale4Per float, WholeSale4Amt float, WholeSale5Per float, WholeSale5Amt float, PerAmt varchar(100), EanCode varchar(100), Active varchar(100), de varchar(100))
GO
ALTER TABLE RateMaster ADD SubCode float
GO
ALTER TABLE RateMaster ADD ProCode float
GO
ALTER TABLE RateMaster ADD PurRate float
GO
ALTER TABLE RateMaster ADD Mrp float
GO
ALTER TABLE RateMaster ADD SalRate float
GO
ALTER TABLE RateMaster ADD WholeSale1 float
GO
ALTER TABLE RateMaster ADD WholeSale2 float
GO
ALTER TABLE RateMaster ADD WholeSale3 float
GO
ALTER TABLE RateMaster ADD WholeSale4 float
GO
ALTER TABLE RateMaster ADD WholeSale5 float
GO
ALTER TABLE RateMaster ADD MrpPer float
GO
ALTER TABLE RateMaster ADD MRPAmt float
GO
ALTER TABLE RateMaster ADD SalRatePer float
GO
ALTER TABLE RateMaster ADD SalRateAmt float
GO
ALTER TABLE RateMaster ADD WholeSale1Per float
GO
ALTER TABLE RateMaster ADD WholeSale1Amt float
GO
ALTER TABLE RateMaster ADD WholeSale2Per float
GO
ALTER TABLE RateMaster ADD WholeSale2Amt float
GO
ALTER TABLE RateMaster ADD WholeSale3Per float
GO
ALTER TABLE RateMaster ADD WholeSale3Amt float
GO
ALTER TABLE RateMaster ADD WholeSale4Per float
GO
ALTER TABLE RateMaster ADD WholeSale4Amt float
GO
ALTER TABLE RateMaster ADD WholeSale5Per float
GO
ALTER TABLE RateMaster ADD WholeSale5Amt float
GO
ALTER TABLE RateMaster ADD PerAmt varchar(100)
GO
ALTER TABLE RateMaster ADD EanCode varchar(100)
GO
ALTER TABLE RateMaster ADD Active varchar(100)
GO
ALTER TABLE RateMaster ADD de varchar(100)
GO
CREATE TABLE SubRateMaster (Rno int IDENTITY(1,1), ProCode float, PerAmt varchar(100), MrpAmt float, MrpPer float, SalRateAmt float, SalRatePer float, WholeSale1Amt float, WholeSale1Per float, WholeSale2Amt float, WholeSale2Per float, WholeSale3Amt float, WholeSale3Per float, WholeSale4Amt float, WholeSale4Per float, WholeSale5Amt float, WholeSale5Per float, UpStaff varchar(100), Updated datetime, Uptime varchar(100), Active varchar(100), de varchar(100), DeStaff varchar(100), Dedated datetime, DeTime varchar(100), Transfered varchar(100), Edistaff varchar(100), Edidated datetime, Editime varchar(100))
GO
CREATE TABLE Shifts (ShiftCode float, ShiftName varchar(100))
GO
CREATE TABLE PitMaster (PitCode float, PitName varchar(100), Active varchar(100))
GO
CREATE TABLE SubPitMaster (SubPitCode float, SubPitName varchar(100), PitCode float, Active varchar(100))
GO
CREATE TABLE PitRateMaster (PitCode float, Category varchar(100), Meterials varchar(100), LoaderRate float, TransportRate float, Rate float, Active varchar(100))
GO
CREATE TABLE Meterial (MeterialCode float, PartsName float)
GO
CREATE TABLE VehSalaryMaster (Oper_Code float, ProCode float, FirstShift float, SecondShift float, WorkShop float, WorkShop2 float, Halt float, Active varchar(100), de varchar(100))
GO
CREATE TABLE StaffAttnd (Rno int IDENTITY(1,1), Oper_Code float, DesignationCode float, SUBCode float, StartHrs float, EndHrs float, Shifts float, AInOut varchar(100), ADate datetime, ATime varchar(100), updated datetime, uptime varchar(100), upstaff varchar(100), edi varchar(100), de varchar(100), Transfered varchar(100), DelReason varchar(100))
GO
CREATE TABLE EmailTable (Rno int IDENTITY(1,1), RecIss varchar(100), INSERTDATE datetime, INSERTTIME varchar(100), SEND varchar(100), ProjectCode float, PORTNO varchar(100), Node_Id varchar(100), CUSCODE float, EmailID varchar(100))
GO
USE ALNOZATRAN2627
GO
CREATE TABLE BControl (RefNo float, YearControl varchar(100), ProductionNo float, ProductionEstNo float)
GO
ALTER TABLE BControl ADD RefNo float
GO
ALTER TABLE BControl ADD YearControl varchar(100)
GO
ALTER TABLE BControl ADD ProductionNo float
GO
ALTER TABLE BControl ADD ProductionEstNo float
GO
CREATE TABLE TravelsBill (Rno int IDENTITY(1,1), BillNo varchar(100), RecIssNo float, RDate datetime, DriverCode float, CusCode float, SubCode float, FrKm float, ToKm float, KM float, Hrs float, OilRate float, OilAmt float, WaitingAmt float, Amount float, TotalAmt float, Discount float, DriverBata float, IncentiveAmt float, RefNo float, YearControl varchar(100), de varchar(100))
GO
ALTER TABLE TravelsBill ADD BillNo varchar(100)
GO
ALTER TABLE TravelsBill ADD RecIssNo float
GO
ALTER TABLE TravelsBill ADD RDate datetime
GO
ALTER TABLE TravelsBill ADD DriverCode float
GO
ALTER TABLE TravelsBill ADD CusCode float
GO
ALTER TABLE TravelsBill ADD SubCode float
GO
ALTER TABLE TravelsBill ADD FrKm float
GO
ALTER TABLE TravelsBill ADD ToKm float
GO
ALTER TABLE TravelsBill ADD KM float
GO
ALTER TABLE TravelsBill ADD Hrs float
GO
ALTER TABLE TravelsBill ADD OilRate float
GO
ALTER TABLE TravelsBill ADD OilAmt float
GO
ALTER TABLE TravelsBill ADD WaitingAmt float
GO
ALTER TABLE TravelsBill ADD Amount float
GO
ALTER TABLE TravelsBill ADD TotalAmt float
GO
ALTER TABLE TravelsBill ADD Discount float
GO
ALTER TABLE TravelsBill ADD DriverBata float
GO
ALTER TABLE TravelsBill ADD IncentiveAmt float
GO
ALTER TABLE TravelsBill ADD RefNo float
GO
ALTER TABLE TravelsBill ADD YearControl varchar(100)
GO
ALTER TABLE TravelsBill ADD de varchar(100)
GO
CREATE TABLE VehicleExpenses (Rno int IDENTITY(1,1), RDate datetime, SubCode float, CusCode float, MeterialCode float, RecIss varchar(100), Amount float, Remarks varchar(100), DOP varchar(100), Ltr float, CurrFix float, FullTank varchar(100), RunningHrs float, de varchar(100))
GO
ALTER TABLE VehicleExpenses ADD RDate datetime
GO
ALTER TABLE VehicleExpenses ADD SubCode float
GO
ALTER TABLE VehicleExpenses ADD CusCode float
GO
ALTER TABLE VehicleExpenses ADD MeterialCode float
GO
ALTER TABLE VehicleExpenses ADD RecIss varchar(100)
GO
ALTER TABLE VehicleExpenses ADD Amount float
GO
ALTER TABLE VehicleExpenses ADD Remarks varchar(100)
GO
ALTER TABLE VehicleExpenses ADD DOP varchar(100)
GO
ALTER TABLE VehicleExpenses ADD Ltr float
GO
ALTER TABLE VehicleExpenses ADD CurrFix float
GO
ALTER TABLE VehicleExpenses ADD FullTank varchar(100)
GO
ALTER TABLE VehicleExpenses ADD RunningHrs float
GO
ALTER TABLE VehicleExpenses ADD de varchar(100)
GO
CREATE TABLE ProductionTran (Rno int IDENTITY(1,1), MachineCode float, CategoryCode varchar(100), Meterials varchar(100), RDate datetime, VehicleCode float, Driver_Code float, Oper_Code float, PSuperVisor float, PManager float, PHelper float, PRoadMaintainer float, StartKm float, EndKm float, Km float, StartHrs float, EndHrs float, Hrs float, Trips float, TotTon float, Rate float, Amount float, MacRate float, MacAmount float, VehRate float, VehAmount float, Shifts float, PitCode float, SUBPitCode float, Remarks varchar(100), Remarks1 varchar(100), EstDate datetime, SEstNo float, RefNo float, RecIssNo float, YearControl varchar(100), Node_Id varchar(100), CashCounterCode varchar(100), Branch varchar(100), updated datetime, upstaff varchar(100), uptime varchar(100), edi varchar(100), de varchar(100), IntLineSet float, RecIss varchar(100), Transfered varchar(100), DESTAFF varchar(100), dedated datetime, DEtime varchar(100))
GO
CREATE TABLE Production (Rno int IDENTITY(1,1), MachineCode float, CategoryCode varchar(100), Meterials varchar(100), RDate datetime, VehicleCode float, Driver_Code float, Oper_Code float, PSuperVisor float, PManager float, PHelper float, PRoadMaintainer float, StartKm float, EndKm float, Km float, StartHrs float, EndHrs float, Hrs float, Trips float, TotTon float, Rate float, Amount float, MacRate float, MacAmount float, VehRate float, VehAmount float, Shifts float, PitCode float, SUBPitCode float, Remarks varchar(100), Remarks1 varchar(100), EstDate datetime, SEstNo float, RefNo float, RecIssNo float, YearControl varchar(100), Node_Id varchar(100), CashCounterCode varchar(100), Branch varchar(100), updated datetime, upstaff varchar(100), uptime varchar(100), edi varchar(100), de varchar(100), IntLineSet float, RecIss varchar(100), Transfered varchar(100), DESTAFF varchar(100), dedated datetime, DEtime varchar(100))
GO
USE ALNOZABACK
GO
CREATE TABLE EstProductionTran (RNo int IDENTITY(1,1), MachineCode float, CategoryCode varchar(100), Meterials varchar(100), RDate datetime, VehicleCode float, Driver_Code float, Oper_Code float, PSuperVisor float, PManager float, PHelper float, PRoadMaintainer float, StartKm float, EndKm float, Km float, StartHrs float, EndHrs float, Hrs float, Trips float, TotTon float, Rate float, Amount float, MacRate float, MacAmount float, VehRate float, VehAmount float, Shifts float, PitCode float, SUBPitCode float, Remarks varchar(100), Remarks1 varchar(100), EstDate datetime, SEstNo float, RefNo float, RecIssNo float, YearControl varchar(100), Node_Id varchar(100), CashCounterCode varchar(100), Branch varchar(100), updated datetime, upstaff varchar(100), uptime varchar(100), edi varchar(100), de varchar(100), IntLineSet float, RecIss varchar(100), Transfered varchar(100), DESTAFF varchar(100), dedated datetime, DEtime varchar(100))
GO

USE ALNOZAMAIN
GO
-- this node's cash counter, when no earlier file has put it in
IF NOT EXISTS (SELECT * FROM CashCounter WHERE CashCounterCode='1') INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, BranchCode, Active) VALUES ('1', 'COUNTER 1', '1', 1, 'Y')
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
GO
USE ALNOZATRAN2627
GO
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, CusCode, SubCode, FrKm, ToKm, KM, Hrs, OilRate, OilAmt, WaitingAmt, Amount, TotalAmt, Discount, DriverBata, IncentiveAmt, RefNo, YearControl, de) VALUES ('T1', 6301, '05/May/2026', 6301, 6302, 6331, 1000, 1040, 40, 4, 90, 1500, 200, 5000, 5000, 100, 300, 50, 1, '2627', 'N')
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, CusCode, SubCode, FrKm, ToKm, KM, Hrs, OilRate, OilAmt, WaitingAmt, Amount, TotalAmt, Discount, DriverBata, IncentiveAmt, RefNo, YearControl, de) VALUES ('T2', 6302, '06/May/2026', 6301, 6302, 6331, 1040, 1140, 100, 8, 90, 500, 50, 7000, 7000, 0, 300, 0, 2, '2627', 'N')
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, CusCode, SubCode, FrKm, ToKm, KM, Hrs, OilRate, OilAmt, WaitingAmt, Amount, TotalAmt, Discount, DriverBata, IncentiveAmt, RefNo, YearControl, de) VALUES ('T3', 6303, '07/May/2026', 6301, 6302, 6332, 500, 520, 20, 2, 90, 800, 0, 3000, 3000, 0, 0, 0, 3, '2627', 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, Ltr, CurrFix, FullTank, de) VALUES ('05/May/2026', 6331, 6302, 38, 'I', 250, '', 0, 0, 'N', 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, Ltr, CurrFix, FullTank, de) VALUES ('06/May/2026', 6331, 6302, 40, 'I', 1200, '', 0, 0, 'N', 'N')
GO

