-- Company database (CompanyInfo): the company, its users and their settings, and the menus of each package.
-- Plain SQL for SQL Server and for the stand-in in stubs/.
CREATE TABLE Company (Company_Code int PRIMARY KEY, Company_Name nvarchar(100), GS_Group_Code int);
CREATE TABLE User_Det (User_Code int PRIMARY KEY, User_Name nvarchar(50), Group_Code int, GS_Group_Code int, Supervisor bit DEFAULT 0);
CREATE TABLE User_Access_Rights (User_Code int, Access_Right nvarchar(50), Access_Value nvarchar(10));
CREATE TABLE User_Gs_Groups (Group_Code int PRIMARY KEY, Setting ntext);
CREATE TABLE Global_Setting (Setting_Type nvarchar(10) PRIMARY KEY, Setting ntext);
CREATE TABLE Menu_P (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
CREATE TABLE Menu_Retails (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
CREATE TABLE Menu_Ph (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
CREATE TABLE Menu_Fmcg (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
CREATE TABLE Menu_Trade (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
CREATE TABLE Menu_POS (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
CREATE TABLE Menu_LAcct (Code int IDENTITY(1,1) PRIMARY KEY, Prog_Category nvarchar(10), Rpt_Category nvarchar(50), Class_Name nvarchar(100));
INSERT INTO Company (Company_Code, Company_Name, GS_Group_Code) VALUES (1, 'Logic Retail', 0);
INSERT INTO User_Det (User_Code, User_Name, Group_Code, GS_Group_Code, Supervisor) VALUES (1, 'ADMIN', 0, 0, 1);
