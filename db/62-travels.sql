-- Travels and vehicle log: FrmTravelsOrder, FrmTravelsSlip, FrmVehicleLogBook (+FrmLoadBook), FrmVehicleMilage, FrmVehicleRemainder.
-- The columns their SQL uses that db/20-schema.sql does not have yet (ALTER TABLE ADD), the tables it lacks, and the least
-- seed data their jobs need (own codes: scheme 9, product 11, vehicles 41-43, bills LB1/LB2, order OR1-A1).
USE ALNOZAMAIN
GO
ALTER TABLE RatePlaces ADD ProCode numeric(18,0), RateCode numeric(18,0)
GO
INSERT INTO Customer (CusCode, CusName, DoorNo, Add1, Add2, Add3, Area, City, PinCode, Phone, Cell, Category, De) VALUES (1, 'RAVI KUMAR', '12', 'GANDHI STREET', 'NEAR BUS STAND', '', 'ANNA NAGAR', 'CHENNAI', '600040', '0442222333', '9876543210', 'CUSTOMER', 'N')
INSERT INTO Customer (CusCode, CusName, Cell, Category, De) VALUES (2, 'MURUGAN', '9000011111', 'DRIVER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (9001, 'TRAVELS ADVANCE', 'LEDGER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (9003, 'CREDIT', 'LEDGER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (9004, 'VEHICLE EXPENSES', 'LEDGER', 'N')
INSERT INTO Operator (Oper_Code, OperName, OperType, Cell, Retd, De) VALUES (5, 'SELVAM', 'DRIVER', '9123456780', 'N', 'N')
INSERT INTO Category (CategoryCode, CategoryName, Active) VALUES ('CAR', 'CAR', 'Y')
INSERT INTO Product (ProCode, ProName, Category, Pieces, Active) VALUES (11, 'INNOVA', 'CAR', 7, 'Y')
INSERT INTO LinkProduct (ProCode, ProjectCode) VALUES (11, 9)
INSERT INTO PCounter (CounterCode, Counter, ProjectCode, Active) VALUES (1, 'TRAVELS', 9, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, PCounter, DivisionCode, DefaultWeight, Sorder, Active) VALUES (41, 'TN01AB1111', 'CAR', 1, 11, 1, 0, 0, 1, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, PCounter, DivisionCode, DefaultWeight, Sorder, Active) VALUES (42, 'TN30TP2222', 'TIPPER', 2, 12, 2, 1, 10, 2, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, PCounter, DivisionCode, DefaultWeight, Sorder, Active) VALUES (43, 'TN30TP3333', 'TIPPER', 2, 12, 2, 1, 10, 3, 'Y')
INSERT INTO Division (DivisionCode, Division) VALUES (1, 'NORTH')
INSERT INTO VehicleMaster (SubCode, VehiclePictPath) VALUES (41, '')
INSERT INTO VehicleScheme (SchemeCode, SchemeName, SchemeOrder, Active) VALUES (9, 'LOCAL', 9, 'Y')
INSERT INTO Scheme (SchemeCode, SchemeName) VALUES (9, 'LOCAL')
INSERT INTO VehicleRateMaster (RateCode, RateSchemeCode, ProCode, SchemeCode, AmountAc, AmountNonAc, DriverBata, OilKm, RatePerKMAc, RatePerKMNonAc, ExAmtAcPerKM, ExAmtNonAcPerKM, ExAmtAcPerHrs, ExAmtNonAcPerHrs, StartAmt, WaitingAmtPerHrs, FreeHours, KM, De)
  VALUES (1, 9, 11, 9, 2000, 1500, 300, 0, 15, 12, 16, 13, 150, 120, 100, 50, 8, 100, 'N')
INSERT INTO RatePlaces (Places, SchemeCode, ProCode, RateCode, De) VALUES ('CHENNAI', 9, 11, 1, 'N')
INSERT INTO RatePlaces (Places, SchemeCode, ProCode, RateCode, De) VALUES ('VELLORE', 9, 11, 1, 'N')
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('TRAVELSORDERCODE', 9001)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('CREDITCODE', 9003)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('VEHICLEEXPENSESCODE', 9004)
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('VEHICLEPICTPATH', 0, 'Pictures')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('OPERPICTPATH', 0, 'Pictures')
INSERT INTO VehicleMilage (SubCode, Pieces, FrDate, Active) VALUES (42, 4.5, '01/Apr/2026', 'Y')
INSERT INTO VehicleMaintain (Code, MaintainName, MaintainType, PartsName, SubCode, Intervel, RemainderIntervel, NextDue, Charges, De, Active) VALUES (1, 'ENGINE OIL', 'KILO METER', 'OIL FILTER', 42, 5000, 500, 0, 800, 'N', 'Y')
INSERT INTO VehicleMaintain (Code, MaintainName, MaintainType, PartsName, SubCode, Intervel, RemainderIntervel, StartDate, CurrentDate, NextDueDate, Charges, De, Active) VALUES (2, 'INSURANCE', 'DATE', 'POLICY', 42, 365, 30, '20/Dec/2025', '20/Dec/2025', '20/Dec/2026', 15000, 'N', 'Y')
GO
USE ALNOZATRAN2627
GO
UPDATE BControl SET RefNo=10, TravelsOrderNo=1, PaymentNo=0, OutStandReceiptNo=0, OutStandIssueNo=0
INSERT INTO TravelsOrder (CusCode, RDate, OrderDate, OrderNo, ProCode, SubCode, DriverCode, StartPlace, EndPlace, StartDate, EndDate, StartTime, EndTime,
  RefNo, YearControl, Branch, Node_Id, CashCounterCode, Passengers, DriverBata, ProjectCode, SchemeCode, KM, RatePerKM, Amount, StartAmt, FreeHours,
  ExAmtPerKM, ExAmtPerHrs, Total, Halt, RateCode, AcNonAc, TotalAmt, RecIssNo, Delivered, Edi, De)
  VALUES (1, '01/Dec/2026', '01/Dec/2026', 'OR1-A1', 11, 41, 5, 'CHENNAI', 'VELLORE', '20/Dec/2026', '20/Dec/2026', '20/Dec/2026 06:00', '20/Dec/2026 20:00',
  9, 'A', 1, '1', '1', 4, 300, 9, 9, 100, 15, 2000, 100, 8, 16, 150, 2400, 0, 1, 'Y', 2400, 1, 'N', 'N', 'N')
INSERT INTO OutStanding (CusCode, AgainstCusCode, RDate, BillDate, BillNo, OrderNo, Amount, RefNo, RecIssNo, YearControl, Node_Id, CashCounterCode, Branch, ProjectCode, EntryPoint, RecIss, Edi, De)
  VALUES (1, 9001, '01/Dec/2026', '01/Dec/2026', 'OR1-A1', 'OR1-A1', 500, 9, 1, 'A', '1', '1', 1, 9, 'TravelsBooking', 'R', 'N', 'N')
INSERT INTO TravelsBill (RDate, BillNo, RecIssNo, RefNo, YearControl, SubCode, DriverCode, CusCode, FrKm, ToKm, KM, ExKM, RatePerKM, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, De)
  VALUES ('10/Apr/2026', 'LB1', 1, 1, 'A', 42, 2, 1, 1000, 1045, 45, 20, 75, 90, 2000, 0, 120, 50, 'N')
INSERT INTO TravelsBill (RDate, BillNo, RecIssNo, RefNo, YearControl, SubCode, DriverCode, CusCode, FrKm, ToKm, KM, ExKM, RatePerKM, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, De)
  VALUES ('11/Apr/2026', 'LB2', 2, 2, 'A', 42, 2, 1, 1045, 0, 0, 10, 75, 90, 1000, 0, 0, 0, 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, MaintainCode, MaintainType, PartsName, EanCode, CurrFix, NextFix, RunningKM, Amount, De)
  VALUES ('01/Apr/2026', 42, 1, 'KILO METER', 'OIL FILTER', 'OF-1', 1000, 6000, 5800, 800, 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, Total, RefNo, YearControl, De) VALUES ('LB1', 1, '10/Apr/2026', 1, 1500, 1, 'A', 'N')
GO
USE ALNOZABRMAIN
GO
-- A branch's own master database (same schema): FrmVehicleMilage saves there too when HeadOffice is off.
CREATE TABLE VehicleMilage (SubCode numeric(18,0), Pieces numeric(18,3), FrDate datetime, Active varchar(1), updated datetime, uptime varchar(20), upstaff numeric(18,0), De varchar(1), DeStaff numeric(18,0), DeDated datetime, DeTime varchar(20))
GO
