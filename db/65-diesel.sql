-- Diesel, oil and equipment forms. Tables and columns their SQL uses, and the least seed data.
USE ALNOZAMAIN
GO
INSERT INTO Customer (CusCode, CusName, Add1, City, Category, De) VALUES (101, 'DIESEL BUNK', 'MAIN ROAD', 'SALEM', 'VENDOR', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (336.00001, 'DIESEL EXPENSES', 'EXPENSES', 'N')
INSERT INTO Customer (CusCode, CusName, Category, De) VALUES (201, 'VEHICLE EXPENSES', 'EXPENSES', 'N')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (24, 'DIESEL', 'DSL', 4, 1, 1, 1, 0, 1, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (28, 'BARREL', 'BRL', 1, 1, 1, 1, 0, 2, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Sales, Active) VALUES (12, 'GELATIN', 'GEL', 1, 1, 1, 1, 0, 3, 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Sales, Active) VALUES (13, 'DETONATOR', 'DET', 1, 1, 1, 1, 0, 4, 'Y', 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (31, 'EXCAVATOR PC31', 'PC31', 3, 2, 2, 2, 10, 5, 'Y')
INSERT INTO SubProduct (SubCode, SubProName, SubShName, PDepartmentCode, ProCode, Category, PCounter, Pieces, Sorder, Active) VALUES (32, 'TN30AB1234', 'LRY', 2, 3, 3, 2, 4, 6, 'Y')
INSERT INTO Category (CategoryCode, Category) VALUES (1, 'STORES')
INSERT INTO Category (CategoryCode, Category) VALUES (2, 'EQUIPMENT')
INSERT INTO Category (CategoryCode, Category) VALUES (3, 'LORRY')
INSERT INTO PCounter (CounterCode, Counter) VALUES (1, 'STORES')
INSERT INTO PCounter (CounterCode, Counter) VALUES (2, 'QUARRY')
INSERT INTO Product (ProCode, ProName) VALUES (1, 'FUEL')
INSERT INTO Product (ProCode, ProName) VALUES (2, 'EXCAVATOR')
INSERT INTO Product (ProCode, ProName) VALUES (3, 'TIPPER')
INSERT INTO SecurityMast (ControlCode, Oper_Code, Visible, Access) VALUES ('SK5', 1, 'Y', 'Y')
INSERT INTO VehicleMaintain (Code, MaintainName, MaintainType, PartsName, SubCode, Intervel, NextDue, TmpNextDue, Active) VALUES (1, 'ENGINE OIL', 'KILO METER', 'OIL FILTER', 32, 3, 0, 0, 'Y')
GO
USE ALNOZATRAN2627
GO
INSERT INTO AcHeadMaster (CusCode, AcGroup, De) VALUES (101, 'CREDITORS', 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, De) VALUES (336.00001, 'EXPENSES', 'N')
INSERT INTO AcHeadMaster (CusCode, AcGroup, De) VALUES (201, 'EXPENSES', 'N')
GO
USE SRR822627
GO
-- the lorry's running KM that DieselOilExpenses looks up (a deleted reading first)
INSERT INTO VehicleExpenses (SubCode, RunningKM, de) VALUES (32, 15000, 'Y')
INSERT INTO VehicleExpenses (SubCode, RunningKM, de) VALUES (32, 15400, 'N')
GO
