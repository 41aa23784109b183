-- Group B (issue 8): FrmTravelsOrder, FrmTravelsSlip, FrmVehicleLogBook (+FrmLoadBook), FrmVehicleMilage, FrmVehicleRemainder.
-- Tables and columns their SQL uses, and the least seed data their jobs need.
USE ALNOZAMAIN
GO
CREATE TABLE Customer (CusCode numeric(18,5), CusName varchar(100), DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100),
  Area varchar(50), City varchar(50), PinCode varchar(10), Phone varchar(30), Cell varchar(30), TinNo varchar(30), PanNo varchar(30),
  Cof varchar(50), Sof varchar(50), Category varchar(30), PictPath varchar(200), De varchar(1))
GO
CREATE TABLE Operator (Oper_Code numeric(18,0), OperName varchar(100), OperType varchar(30), Cell varchar(30), PictPath varchar(200), Retd varchar(1), De varchar(1))
GO
CREATE TABLE SubProduct (SubCode numeric(18,0), SubProName varchar(100), SubShName varchar(30), PDepartmentCode numeric(18,0), ProCode numeric(18,0),
  PCounter numeric(18,0), DivisionCode numeric(18,0), DefaultWeight numeric(18,3), Sorder numeric(18,0), Active varchar(1))
GO
CREATE TABLE Product (ProCode numeric(18,0), ProName varchar(100), Category varchar(30), Pieces numeric(18,0), Active varchar(1))
GO
CREATE TABLE LinkProduct (ProCode numeric(18,0), ProjectCode numeric(18,0))
GO
CREATE TABLE Category (CategoryCode varchar(30), CategoryName varchar(50), Active varchar(1))
GO
CREATE TABLE PCounter (CounterCode numeric(18,0), Counter varchar(50), ProjectCode numeric(18,0), Active varchar(1))
GO
CREATE TABLE VehicleMaster (SubCode numeric(18,0), VehiclePictPath varchar(200))
GO
CREATE TABLE VehicleScheme (SchemeCode numeric(18,0), SchemeName varchar(50), SchemeOrder numeric(18,0), Active varchar(1))
GO
CREATE TABLE Scheme (SchemeCode numeric(18,0), SchemeName varchar(50))
GO
CREATE TABLE VehicleRateMaster (Rno int IDENTITY(1,1), RateCode numeric(18,0), RateSchemeCode numeric(18,0), ProCode numeric(18,0), SchemeCode numeric(18,0),
  AmountAc numeric(18,2), AmountNonAc numeric(18,2), DriverBata numeric(18,2), OilKm numeric(18,2), RatePerKMAc numeric(18,2), RatePerKMNonAc numeric(18,2),
  ExAmtAcPerKM numeric(18,2), ExAmtNonAcPerKM numeric(18,2), ExAmtAcPerHrs numeric(18,2), ExAmtNonAcPerHrs numeric(18,2), StartAmt numeric(18,2),
  WaitingAmtPerHrs numeric(18,2), FreeHours numeric(18,2), KM numeric(18,2), De varchar(1))
GO
CREATE TABLE RatePlaces (Rno int IDENTITY(1,1), Places varchar(100), SchemeCode numeric(18,0), De varchar(1))
GO
CREATE TABLE Branch (BranchCode numeric(18,0), Branch varchar(100), Active varchar(1))
GO
CREATE TABLE CashCounter (CashCounterCode numeric(18,0), CashCounter varchar(100), Node_Id varchar(30), BranchCode numeric(18,0), Active varchar(1))
GO
CREATE TABLE ParamControl (ParamCode varchar(50), ParamLong numeric(18,5), ParamText varchar(200))
GO
CREATE TABLE Division (DivisionCode numeric(18,0), Division varchar(100))
GO
CREATE TABLE VehicleMilage (SubCode numeric(18,0), Pieces numeric(18,3), FrDate datetime, Active varchar(1), updated datetime, uptime varchar(20), upstaff numeric(18,0),
  De varchar(1), DeStaff numeric(18,0), DeDated datetime, DeTime varchar(20))
GO
CREATE TABLE VehicleMaintain (Code numeric(18,0), MaintainName varchar(100), MaintainType varchar(30), PartsName varchar(100), SubCode numeric(18,0),
  Intervel numeric(18,2), RemainderIntervel numeric(18,2), StartDate datetime, CurrentDate datetime, Current1 numeric(18,2), NextDue numeric(18,2),
  NextDueDate datetime, Charges numeric(18,2), De varchar(1), Active varchar(1))
GO
CREATE TABLE SMSTable (Message varchar(1000), InsertDate datetime, InsertTime varchar(20), Send varchar(1), PortNo varchar(50), Node_Id varchar(30),
  CusCode numeric(18,5), Mobile varchar(20))
GO
CREATE TABLE Code (Code numeric(18,0))
GO
INSERT INTO Customer (CusCode, CusName, DoorNo, Add1, Add2, Add3, Area, City, PinCode, Phone, Cell, Category, De) VALUES (1, 'RAVI KUMAR', '12', 'GANDHI STREET', 'NEAR BUS STAND', '', 'ANNA NAGAR', 'CHENNAI', '600040', '0442222333', '9876543210', 'CUSTOMER', 'N')
INSERT INTO Customer (CusCode, CusName, Cell, Category, De) VALUES (2, 'MURUGAN', '9000011111', 'DRIVER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (9001, 'TRAVELS ADVANCE', 'LEDGER', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (9002, 'CASH', 'LEDGER', 'N')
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
INSERT INTO VehicleScheme (SchemeCode, SchemeName, SchemeOrder, Active) VALUES (1, 'LOCAL', 1, 'Y')
INSERT INTO Scheme (SchemeCode, SchemeName) VALUES (1, 'LOCAL')
INSERT INTO VehicleRateMaster (RateCode, RateSchemeCode, ProCode, SchemeCode, AmountAc, AmountNonAc, DriverBata, OilKm, RatePerKMAc, RatePerKMNonAc, ExAmtAcPerKM, ExAmtNonAcPerKM, ExAmtAcPerHrs, ExAmtNonAcPerHrs, StartAmt, WaitingAmtPerHrs, FreeHours, KM, De)
  VALUES (1, 1, 11, 1, 2000, 1500, 300, 0, 15, 12, 16, 13, 150, 120, 100, 50, 8, 100, 'N')
INSERT INTO RatePlaces (Places, SchemeCode, De) VALUES ('CHENNAI', 1, 'N')
INSERT INTO RatePlaces (Places, SchemeCode, De) VALUES ('VELLORE', 1, 'N')
INSERT INTO Branch (BranchCode, Branch, Active) VALUES (1, 'MAIN', 'Y')
INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, BranchCode, Active) VALUES (1, 'COUNTER 1', '1', 1, 'Y')
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('TRAVELSORDERCODE', 9001)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('CASHCODE', 9002)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('CREDITCODE', 9003)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('VEHICLEEXPENSESCODE', 9004)
INSERT INTO VehicleMilage (SubCode, Pieces, FrDate, Active) VALUES (42, 4.5, '01/Apr/2026', 'Y')
INSERT INTO VehicleMaintain (Code, MaintainName, MaintainType, PartsName, SubCode, Intervel, RemainderIntervel, NextDue, Charges, De, Active) VALUES (1, 'ENGINE OIL', 'KILO METER', 'OIL FILTER', 42, 5000, 500, 0, 800, 'N', 'Y')
INSERT INTO VehicleMaintain (Code, MaintainName, MaintainType, PartsName, SubCode, Intervel, RemainderIntervel, StartDate, CurrentDate, NextDueDate, Charges, De, Active) VALUES (2, 'INSURANCE', 'DATE', 'POLICY', 42, 365, 30, '20/Dec/2025', '20/Dec/2025', '20/Dec/2026', 15000, 'N', 'Y')
INSERT INTO Code (Code) VALUES (1)
INSERT INTO SecurityMast (ControlCode, Oper_Code, Visible, Access) VALUES ('MnuVehicleDetails', 1, 'Y', 'Y')
GO
USE ALNOZATRAN2627
GO
CREATE TABLE BControl (RefNo numeric(18,0), TravelsOrderNo numeric(18,0), PaymentNo numeric(18,0), OutStandReceiptNo numeric(18,0), OutStandIssueNo numeric(18,0),
  YearControl varchar(10), Lok varchar(1))
GO
CREATE TABLE TravelsOrder (CusCode numeric(18,5), RDate datetime, OrderDate datetime, OrderNo varchar(30), ProCode numeric(18,0), SubCode numeric(18,0),
  DriverCode numeric(18,0), DriverMsg1 varchar(100), DriverMsg2 varchar(100), DriverMsg3 varchar(100), StartPlace varchar(100), EndPlace varchar(100),
  StartDate datetime, EndDate datetime, StartTime datetime, EndTime datetime, RefNo numeric(18,0), YearControl varchar(10), Branch numeric(18,0),
  Node_Id varchar(30), CashCounterCode varchar(10), Passengers numeric(18,0), OilKM numeric(18,2), WaitingAmtPerHrs numeric(18,2), DriverBata numeric(18,2),
  ProjectCode numeric(18,0), SchemeCode numeric(18,0), KM numeric(18,2), RatePerKM numeric(18,2), Amount numeric(18,2), StartAmt numeric(18,2),
  FreeHours numeric(18,2), ExAmtPerKM numeric(18,2), ExAmtPerHrs numeric(18,2), Total numeric(18,2), Halt numeric(18,2), RateCode numeric(18,0),
  AcNonAc varchar(1), TotalAmt numeric(18,2), RecIssNo numeric(18,0), Remarks varchar(200), Delivered varchar(1),
  updated datetime, upstaff numeric(18,0), uptime varchar(20), Edi varchar(1), De varchar(1), DeDated datetime, DeTime varchar(20), DeStaff numeric(18,0))
GO
CREATE TABLE Collection (CusCode numeric(18,5), AgainstCusCode numeric(18,5), RDate datetime, BillDate datetime, BillNo varchar(30), OrderNo varchar(30),
  Pieces numeric(18,3), Weight numeric(18,3), LessWeight numeric(18,3), NetWeight numeric(18,3), PureWeight numeric(18,3), Amount numeric(18,2),
  Flag varchar(5), TCusCode numeric(18,5), RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Node_Id varchar(30),
  CashCounterCode varchar(10), Branch numeric(18,0), ProjectCode numeric(18,0), EntryPoint varchar(50), RecIss varchar(1), RecPay varchar(1),
  Remarks varchar(200), updated datetime, upstaff numeric(18,0), uptime varchar(20), Edi varchar(1), De varchar(1))
GO
CREATE TABLE OutStanding (CusCode numeric(18,5), AgainstCusCode numeric(18,5), RDate datetime, BillDate datetime, BillNo varchar(30), OrderNo varchar(30),
  Amount numeric(18,2), RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Node_Id varchar(30), CashCounterCode varchar(10),
  Branch numeric(18,0), ProjectCode numeric(18,0), EntryPoint varchar(50), RecIss varchar(1),
  updated datetime, upstaff numeric(18,0), uptime varchar(20), Edi varchar(1), De varchar(1))
GO
CREATE TABLE TravelsBill (Rno int IDENTITY(1,1), RDate datetime, BillNo varchar(30), RecIssNo numeric(18,0), RefNo numeric(18,0), YearControl varchar(10),
  SubCode numeric(18,0), DriverCode numeric(18,5), CusCode numeric(18,5), FrKm numeric(18,3), ToKm numeric(18,3), KM numeric(18,3), ExKM numeric(18,3),
  RatePerKM numeric(18,2), OilRate numeric(18,2), OilAmt numeric(18,2), WaitingAmt numeric(18,2), TollGateAmt numeric(18,2), ExAmount numeric(18,2),
  EndDate datetime, EndTime datetime, ToHrs datetime, Transfered varchar(1), EdiStaff numeric(18,0), EdiDated datetime, EdiTime varchar(20), De varchar(1))
GO
CREATE TABLE VehicleExpenses (Rno int IDENTITY(1,1), RDate datetime, BillDate datetime, BillNo varchar(30), RecIssNo numeric(18,0), RefNo numeric(18,0),
  YearControl varchar(10), Node_Id varchar(30), CashCounterCode varchar(10), Branch numeric(18,0), CusCode numeric(18,5), TCusCode numeric(18,5),
  DriverCode numeric(18,5), SubCode numeric(18,0), MaintainCode numeric(18,0), MaintainType varchar(30), MeterialCode numeric(18,0), PartsName varchar(100),
  EanCode varchar(50), DOP varchar(20), FullTank varchar(1), CurrFix numeric(18,2), NextFix numeric(18,2), RunningKM numeric(18,2), Amount numeric(18,2),
  Flag varchar(5), RecIss varchar(1), RecPay varchar(1), ProjectCode numeric(18,0), Remarks varchar(200), Transfered varchar(1),
  Adjt varchar(1), AdjtStaff numeric(18,0), AdjtDate datetime, AdjtTime varchar(20),
  updated datetime, upstaff numeric(18,0), uptime varchar(20), Edi varchar(1), De varchar(1))
GO
CREATE TABLE CardTrans (RefNo numeric(18,0))
GO
CREATE TABLE Sales (BillNo varchar(30), RecIssNo numeric(18,0), RDate datetime, TCusCode numeric(18,5), Total numeric(18,2), RefNo numeric(18,0), YearControl varchar(10), De varchar(1))
GO
INSERT INTO BControl (RefNo, TravelsOrderNo, PaymentNo, OutStandReceiptNo, OutStandIssueNo, YearControl, Lok) VALUES (10, 1, 0, 0, 0, 'A', 'N')
INSERT INTO TravelsOrder (CusCode, RDate, OrderDate, OrderNo, ProCode, SubCode, DriverCode, StartPlace, EndPlace, StartDate, EndDate, StartTime, EndTime,
  RefNo, YearControl, Branch, Node_Id, CashCounterCode, Passengers, DriverBata, ProjectCode, SchemeCode, KM, RatePerKM, Amount, StartAmt, FreeHours,
  ExAmtPerKM, ExAmtPerHrs, Total, Halt, RateCode, AcNonAc, TotalAmt, RecIssNo, Delivered, Edi, De)
  VALUES (1, '01/Dec/2026', '01/Dec/2026', 'OR1-A1', 11, 41, 5, 'CHENNAI', 'VELLORE', '20/Dec/2026', '20/Dec/2026', '20/Dec/2026 06:00', '20/Dec/2026 20:00',
  9, 'A', 1, '1', '1', 4, 300, 9, 1, 100, 15, 2000, 100, 8, 16, 150, 2400, 0, 1, 'Y', 2400, 1, 'N', 'N', 'N')
INSERT INTO OutStanding (CusCode, AgainstCusCode, RDate, BillDate, BillNo, OrderNo, Amount, RefNo, RecIssNo, YearControl, Node_Id, CashCounterCode, Branch, ProjectCode, EntryPoint, RecIss, Edi, De)
  VALUES (1, 9001, '01/Dec/2026', '01/Dec/2026', 'OR1-A1', 'OR1-A1', 500, 9, 1, 'A', '1', '1', 1, 9, 'TravelsBooking', 'R', 'N', 'N')
INSERT INTO TravelsBill (RDate, BillNo, RecIssNo, RefNo, YearControl, SubCode, DriverCode, CusCode, FrKm, ToKm, KM, ExKM, RatePerKM, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, De)
  VALUES ('10/Apr/2026', 'TB1', 1, 1, 'A', 42, 2, 1, 1000, 1045, 45, 20, 75, 90, 2000, 0, 120, 50, 'N')
INSERT INTO TravelsBill (RDate, BillNo, RecIssNo, RefNo, YearControl, SubCode, DriverCode, CusCode, FrKm, ToKm, KM, ExKM, RatePerKM, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, De)
  VALUES ('11/Apr/2026', 'TB2', 2, 2, 'A', 42, 2, 1, 1045, 0, 0, 10, 75, 90, 1000, 0, 0, 0, 'N')
INSERT INTO VehicleExpenses (RDate, SubCode, MaintainCode, MaintainType, PartsName, EanCode, CurrFix, NextFix, RunningKM, Amount, De)
  VALUES ('01/Apr/2026', 42, 1, 'KILO METER', 'OIL FILTER', 'OF-1', 1000, 6000, 5800, 800, 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, Total, RefNo, YearControl, De) VALUES ('TB1', 1, '10/Apr/2026', 1, 1500, 1, 'A', 'N')
GO
