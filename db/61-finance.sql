-- Loans and vouchers: FrmFinanceLoanMaster, FrmVoucher, FrmLoanReport, FrmStatement, FrmDriversAccount, FrmTaxShow,
-- FrmPartyDetails, FrmMareting, FrmPartyMarketting, FrmCrusherSales, RepPurchase.
-- Tables and columns their SQL uses, and the least seed data their jobs need.
-- Tables of the start (20-schema.sql): the columns these forms add
USE ALNOZAMAIN
GO
-- the editor's stamp FrmFinanceLoanMaster's edit writes
ALTER TABLE FinanceLoanMaster ADD EdiStaff numeric(18,0), Edidated datetime, Editime varchar(20)
GO
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES (2, 'VEHICLES', 'N')
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES (26, 'CRUSHER', 'Y')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('FINANCECODE', 901, '')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('CASHCODE', 902, '')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('VOUCHERACCODE', 903, '')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('PICTUREPATH', 0, 'Pictures')
INSERT INTO Customer (CusCode, CusName, DoorNo, Add1, Area, City, State, PinCode, Cell, Category, AreaCode, AgentCode, MemberClass, Branch, De)
  VALUES (501, 'RAVI BUILDERS', '12', 'MAIN ROAD', 'ANNA NAGAR', 'MADURAI', 'TAMIL NADU', '625020', '9800000501', 'CUSTOMER', 'R1', 505, 'RBM', 1, 'N')
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (502, 'CITY FINANCE', 'BANK STREET', 'MADURAI', '9800000502', 'FINANCIER', 'N')
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (503, 'SAFE INSURANCE', 'EAST STREET', 'MADURAI', '9800000503', 'INSURANCE', 'N')
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (504, 'MURUGAN', 'NORTH STREET', 'MADURAI', '9800000504', 'DRIVER', 'N')
INSERT INTO Customer (CusCode, CusName, Add1, Area, City, Cell, Category, De) VALUES (505, 'KUMAR AGENT', 'WEST STREET', 'ANNA NAGAR', 'MADURAI', '9800000505', 'AGENT', 'N')
INSERT INTO Customer (CusCode, CusName, Add1, City, Cell, Category, De) VALUES (506, 'TOWN FINANCE', 'SOUTH STREET', 'MADURAI', '9800000506', 'FINANCIER', 'N')
INSERT INTO AgentMaster (AgentCode, AgentName) VALUES (505, 'KUMAR AGENT')
INSERT INTO AreaMaster (AreaCode, AreaName, AreaOrder, Active) VALUES ('R1', 'NORTH ROUTE', 1, 'Y')
INSERT INTO Params (Area, State, PinCode, Active) VALUES ('ANNA NAGAR', 'TAMIL NADU', '625020', 'Y')
INSERT INTO BankMaster (Code, BankName, Flag, Active) VALUES (903, 'GIFT VOUCHER', 'VO', 'Y')
INSERT INTO Category (CategoryCode, CategoryName, Vehicle, Active) VALUES ('LOADS', 'LOADS', 'Y', 'Y')
INSERT INTO Category (CategoryCode, CategoryName, Vehicle, Active) VALUES ('TRANS', 'TRANS', 'Y', 'Y')
INSERT INTO Product (ProCode, ProName, Category, Active) VALUES (61, 'TIPPER LORRY', 'TRANS', 'Y')
INSERT INTO Product (ProCode, ProName, Category, Active) VALUES (62, 'BLUE METAL', 'SALES', 'Y')
INSERT INTO Division (DivisionCode, Division) VALUES (61, 'TIPPER')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, PCounter, Sales, Taged, Active)
  VALUES (611, 'TN59AB1234', 'TIP1', 61, 2, 61, 'TRANS', 0, 'N', 'N', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, PCounter, Sales, Taged, Active)
  VALUES (612, 'TN59CD5678', 'TIP1', 61, 2, 61, 'TRANS', 0, 'N', 'N', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, ProCode, PDepartmentCode, DivisionCode, Category, Sales, Active)
  VALUES (621, 'BLUE METAL', 'BM', 62, 1, 0, 'SALES', 'Y', 'Y')
INSERT INTO VehicleMilage (SubCode, Pieces, FrDate, Active) VALUES (611, 4, '01/Apr/2026', 'Y')
INSERT INTO FinanceLoanMaster (SubCode, ProCode, PurchaseDate, FinancierCode, FinanceAmt, FinanceInterest, FinanceIntAmt, DueMonth, DueAmount,
  RegisterNo, AgreementDate, FirstDueDate, OwnerCode, EngineNo, ChasisNo, Model, InsuranceCode, InsurenceDate, FCDate, PermitDate, RoadTaxDate,
  ProjectCode, Active, De)
  VALUES (612, 61, '01/Apr/2026', 502, 27000, 11.11, 3000, 3, 10000, 'AG100', '01/Apr/2026', '01/May/2026', 501, 'ENG612', 'CHS612', '2024', 503,
  '01/Apr/2027', '01/Apr/2027', '01/Apr/2027', '01/Apr/2027', 26, 'Y', 'N')
GO
USE ALNOZATRAN2627
GO
INSERT INTO BControl (RefNo, YearControl, Lok) VALUES (0, '2627', 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (501, 'ASSETS', 'SUNDRY DEBTORS', 1, 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (502, 'LIABILITIES', 'LOANS', 1, 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (503, 'LIABILITIES', 'SUNDRY CREDITORS', 1, 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (506, 'LIABILITIES', 'LOANS', 1, 'N')
INSERT INTO OpeningBal (CusCode, RecIss, Amount, ConvertString, De) VALUES (501, 'I', 1000, '', 'N')
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '01/May/2026', 'AG100', 1, 'FI1-1', 10000, 1, 1, '2627', 612, 'R', 'N')
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '01/Jun/2026', 'AG100', 2, 'FI1-1', 10000, 1, 1, '2627', 612, 'R', 'N')
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '01/Jul/2026', 'AG100', 3, 'FI1-1', 10000, 1, 1, '2627', 612, 'R', 'N')
INSERT INTO FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De)
  VALUES (502, '11/May/2026', 'AG100', 1, 'FP1', 10000, 2, 2, '2627', 612, 'I', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Pieces, Weight, NetWeight, Rate, MRP, Amount, Tax, TaxPer, Total, Metal, BillType, RecIss,
  Branch, VehicleNo, Hold, ProjectCode, RefNo, YearControl, UpStaff, UpTime, De)
  VALUES ('SA1', 1, '05/Jan/2027', 501, 621, 2, 2, 2, 1000, 1000, 2000, 100, 5, 2100, 'O', 'SA', 'I', 1, 'TN59AB1234', 'C', 26, 11, '2627', 1, '10:00:00', 'N')
INSERT INTO Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Pieces, Weight, NetWeight, Rate, MRP, Amount, Tax, TaxPer, Total, Metal, BillType, RecIss,
  Branch, VehicleNo, Hold, ProjectCode, RefNo, YearControl, UpStaff, UpTime, De)
  VALUES ('SA2', 2, '07/Jan/2027', 501, 621, 3, 3, 3, 1000, 1000, 3000, 540, 18, 3540, 'O', 'SA', 'I', 1, 'TN59AB1234', 'C', 26, 12, '2627', 1, '11:00:00', 'N')
INSERT INTO Collection (CusCode, RDate, BillDate, BillNo, BType, Amount, RefNo, RecIssNo, YearControl, EntryPoint, RecIss, UpStaff, UpTime, De)
  VALUES (501, '10/Jan/2027', '10/Jan/2027', 'CR1', 'CASH', 2000, 13, 1, '2627', 'CASH RECEIPT', 'R', 1, '12:00:00', 'N')
INSERT INTO DPurchase (CusCode, RDate, BillNo, RecIssNo, SubCode, Pieces, Rate, Amount, Tax, TaxPer, Total, ConvertString, EntryPoint, BillType, BType, Flag,
  RecIss, Branch, ProjectCode, RefNo, YearControl, UpStaff, UpTime, De)
  VALUES (501, '09/Jan/2027', 'PU1', 1, 621, 1, 500, 500, 25, 5, 525, '', 'PURCHASE', 'DR', 'DR', 'P', 'R', 1, 26, 14, '2627', 1, '12:30:00', 'N')
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, SubCode, FrKm, ToKm, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, EndPlace, RefNo, YearControl, De)
  VALUES ('TB1', 1, '05/Apr/2026', 504, 611, 1000, 1100, 90, 2250, 0, 100, 0, 'MADURAI', 21, '2627', 'N')
INSERT INTO TravelsBill (BillNo, RecIssNo, RDate, DriverCode, SubCode, FrKm, ToKm, OilRate, OilAmt, WaitingAmt, TollGateAmt, ExAmount, EndPlace, RefNo, YearControl, De)
  VALUES ('TB2', 2, '06/Apr/2026', 504, 611, 1100, 1180, 90, 1800, 0, 50, 0, 'DINDIGUL', 22, '2627', 'N')
GO
USE LANVALIO80MAIN
GO
INSERT INTO Customer (CusCode, CusName, City, Category, De) VALUES (801, 'IMPORTED PARTY', 'MADURAI', 'CUSTOMER', 'N')
GO
USE LANVALIO80ATRA
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, AcSubGroup, Branch, De) VALUES (801, 'ASSETS', 'SUNDRY DEBTORS', 1, 'N')
GO
