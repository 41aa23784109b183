-- The start's tables (login, company, year, security): only the columns the code uses.
USE ALNOZAMAIN
GO
CREATE TABLE Company (CompCode varchar(20), CompName varchar(100), Add1 varchar(100), Add2 varchar(100), Area varchar(100), City varchar(50), Phone varchar(50), Email varchar(100))
CREATE TABLE Branch (compcode varchar(20), Branch int, BranchName varchar(100))
CREATE TABLE Operator (Oper_Code int, OperName varchar(50), OperPass nvarchar(50), Active char(1), Retd char(1), OperLevel char(1), Lok char(1))
CREATE TABLE OperDepartMent (Oper_Code int, Branch int, EndDate datetime, De char(1))
CREATE TABLE ParamControl (ParamCode varchar(50), ParamText varchar(200), ParamLong numeric(18,2))
CREATE TABLE ViewMaster (Node_Id varchar(4))
CREATE TABLE Code (re1 varchar(50), re2 varchar(50))
CREATE TABLE CashCounter (Node_Id varchar(4))
CREATE TABLE sksunyear (rno int IDENTITY(1,1), fromdate datetime, todate datetime, active char(1))
CREATE TABLE OperatorLog (Rno int IDENTITY(1,1), OperName varchar(50), Oper_Code int, ServerDate datetime, UpDated datetime, UpTime varchar(20), InOut char(1), Remarks varchar(100), ReleaseOper_Code int, Node_ID varchar(4), Transfered char(1), TransferedDate datetime, TransferedTime varchar(20))
CREATE TABLE SecurityMast (Oper_Code int, Frdate datetime, Todate datetime, ControlCode varchar(100), MainMenuName varchar(200), SubMenuName varchar(200), MenuName varchar(200), visible char(1), Access char(1), Active char(1), upstaff int, updated datetime, uptime varchar(20), edi char(1), de char(1))
GO
USE ALNOZABACK
GO
CREATE TABLE LANVALIOMessage (Message varchar(500), Node_ID varchar(4), InsertDate datetime, InsertTime datetime)
CREATE TABLE EstSales (DelReason varchar(100), De char(1), Destaff int, dedated datetime, detime varchar(20), Node_Id varchar(4), Hold char(1), RefNo int)
GO
USE ALNOZATRAN2627
GO
CREATE TABLE OutStanding (Amount numeric(18,2), RecIss char(1), CusCode int, de char(1), projectcode int, Rdate datetime)
GO
