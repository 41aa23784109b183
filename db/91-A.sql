-- Group A (issue 7): the columns 61-A.sql adds to the start's Branch, CashCounter and Code tables, filled on the rows
-- that 90-seed.sql inserts (so this runs after it).
USE ALNOZAMAIN
GO
UPDATE Branch SET BranchCode=1, Active='Y' WHERE CompCode='ALNOZA'
GO
UPDATE CashCounter SET CashCounterCode='1', CashCounter='COUNTER 1', BranchCode=1, FinanceTranNo=0, Active='Y' WHERE Node_Id='1'
GO
UPDATE Code SET CusCode=1000, VoucherCode=100
GO
