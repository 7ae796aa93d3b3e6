-- The dispatch database, as frmTroubleShoot's SQL uses it. T-SQL; batches end with GO.
-- Datetimes of 1900-01-01 mean "not recorded"; flags hold 1 or 0.
DROP VIEW IF EXISTS vwCallHistory;
DROP VIEW IF EXISTS vwAppHistory;
DROP VIEW IF EXISTS vwDALRENOR;
DROP TABLE IF EXISTS CallSheetHistoryDetail;
DROP TABLE IF EXISTS CallSheetHistory;
DROP TABLE IF EXISTS AppHistoryDetail;
DROP TABLE IF EXISTS AppHistory;
DROP TABLE IF EXISTS EmployeeService;
DROP TABLE IF EXISTS Employee;
DROP TABLE IF EXISTS CallSheet;
DROP TABLE IF EXISTS Appointment;
DROP TABLE IF EXISTS Patient;
DROP TABLE IF EXISTS AdminSet;

CREATE TABLE Employee (
    EmployeeID int NOT NULL PRIMARY KEY,
    Name varchar(100),
    Active int);

-- TT: the service's total time in hours.
CREATE TABLE EmployeeService (
    ServiceID int NOT NULL PRIMARY KEY,
    EmployeeID int,
    StartTime datetime,
    EndTime datetime,
    Complete int,
    Assigned int,
    TT numeric(10, 2));

-- PID is Patient.PatientID; PatientID is the patient's code (Patient.SSN).
CREATE TABLE CallSheet (
    Run int NOT NULL PRIMARY KEY,
    CallDate datetime,
    CallReceived datetime,
    Dispatched datetime,
    EnRoute datetime,
    OnScene datetime,
    Contact datetime,
    Transport datetime,
    Arrived datetime,
    Clear datetime,
    Complete int,
    Cancel int,
    Refused int,
    PID int,
    PatientID varchar(50),
    ServiceType int,
    Complaint int,
    CallerType int);

CREATE TABLE Appointment (
    AppointmentID int NOT NULL PRIMARY KEY,
    ServiceType int,
    Complaint int,
    CallerType int);

-- SSN holds the patient's code.
CREATE TABLE Patient (
    PatientID int NOT NULL PRIMARY KEY,
    FirstName varchar(100),
    LastName varchar(100),
    SSN varchar(50),
    DoB datetime,
    LastPickupLocation varchar(200),
    LastPUAddress varchar(200),
    LastDestination varchar(200),
    LastDestAddress varchar(200),
    Active int,
    CallerType int,
    LastServiceType int);

-- Row 1 holds the defaults.
CREATE TABLE AdminSet (
    ID int NOT NULL PRIMARY KEY,
    AppCallerTypeID int,
    AppServiceTypeID int,
    AppComplaintID int);

INSERT INTO AdminSet (ID, AppCallerTypeID, AppServiceTypeID, AppComplaintID) VALUES (1, 1, 1, 1);

CREATE TABLE CallSheetHistory (
    HistoryID int NOT NULL PRIMARY KEY,
    RunID int,
    EmployeeID int,
    Date datetime);

CREATE TABLE CallSheetHistoryDetail (
    HistoryID int,
    FieldName varchar(100),
    PreviousValue varchar(255),
    NewValue varchar(255));

CREATE TABLE AppHistory (
    HistoryID int NOT NULL PRIMARY KEY,
    RunID int,
    EmployeeID int,
    Date datetime);

CREATE TABLE AppHistoryDetail (
    HistoryID int,
    FieldName varchar(100),
    PreviousValue varchar(255),
    NewValue varchar(255));
GO

CREATE VIEW vwCallHistory AS
SELECT h.RunID, e.Name, d.FieldName, d.PreviousValue, d.NewValue, h.Date, h.HistoryID
FROM CallSheetHistory h
JOIN CallSheetHistoryDetail d ON d.HistoryID = h.HistoryID
LEFT JOIN Employee e ON e.EmployeeID = h.EmployeeID;
GO

CREATE VIEW vwAppHistory AS
SELECT h.RunID, e.Name, d.FieldName, d.PreviousValue, d.NewValue, h.Date, h.HistoryID
FROM AppHistory h
JOIN AppHistoryDetail d ON d.HistoryID = h.HistoryID
LEFT JOIN Employee e ON e.EmployeeID = h.EmployeeID;
GO

CREATE VIEW vwDALRENOR AS
SELECT PatientID, FirstName, LastName, SSN, DoB, LastPickupLocation, LastDestination, Active
FROM Patient;
GO
