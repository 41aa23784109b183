-- The least seed for the start. Operator ADMIN's password is 1234 typed on the keyboard's digit row:
-- the login stores Chr(KeyCode + 186) per key (KeyCode 49..52), which is NCHAR(235)..NCHAR(238) under Mono.
USE ALNOZAMAIN
GO
INSERT INTO Company (CompCode, CompName, Add1, Add2, Area, City, Phone, Email) VALUES ('ALNOZA', 'ALNOZA', '', '', '', '', '', '')
INSERT INTO Branch (BranchCode, Branch, compcode, Active) VALUES (1, 'MAIN BRANCH', 'ALNOZA', 'Y')
INSERT INTO sksunyear (fromdate, todate, active) VALUES ('01/Apr/2026', '31/Mar/2027', 'Y')
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('DEFAULTBRANCHCODE', '', 0)
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('YOURSTATECODE', '', 0)
INSERT INTO ParamControl (ParamCode, ParamText, ParamLong) VALUES ('YOURTINCODE', '', 0)
INSERT INTO Code (re1, re2, CusCode, VoucherCode) VALUES ('', '', 1000, 100)
INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, BranchCode, FinanceTranNo, Active) VALUES ('1', 'COUNTER 1', '1', 1, 0, 'Y')
INSERT INTO Operator (Oper_Code, OperName, OperPass, Active, Retd, OperLevel, Lok) VALUES (1, 'ADMIN', NCHAR(235) + NCHAR(236) + NCHAR(237) + NCHAR(238), 'Y', 'N', 'Y', '')
GO
