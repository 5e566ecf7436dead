-- Stand-in for the master program's database (a Jet file), which can't be had here: the SQLite
-- tables the DD.Master.Business records read and write, and the saved queries (views) the program
-- lists them through. Make a database with: sqlite3 FILE < stubs/schema/master.sql
-- Every column is NOT NULL with a default (text '', numbers and flags 0, dates 1900-01-01), but
-- the dates of a worker and a farm's balance year end, which may be empty (NULL).

CREATE TABLE tblCoinGroup (
    CoinGroupId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListCoinGroup AS SELECT * FROM tblCoinGroup;

CREATE TABLE tblCompany (
    CompanyId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    PAYERefNumber TEXT NOT NULL DEFAULT '',
    UIFRefNumber TEXT NOT NULL DEFAULT '',
    CompanyRegistration TEXT NOT NULL DEFAULT '',
    DiplomaticIndemnity BOOLEAN NOT NULL DEFAULT 0,
    IRP5Number TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListCompany AS SELECT * FROM tblCompany;

CREATE TABLE tblFarm (
    FarmId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    CompanyId TEXT NOT NULL DEFAULT '',
    DistrictId TEXT NOT NULL DEFAULT '',
    BankCompanyAccountTypeId TEXT NOT NULL DEFAULT '',
    Description TEXT NOT NULL DEFAULT '',
    ContactPerson TEXT NOT NULL DEFAULT '',
    Telephone TEXT NOT NULL DEFAULT '',
    Fax TEXT NOT NULL DEFAULT '',
    Email TEXT NOT NULL DEFAULT '',
    PostalAddress1 TEXT NOT NULL DEFAULT '',
    PostalAddress2 TEXT NOT NULL DEFAULT '',
    PostalAddress3 TEXT NOT NULL DEFAULT '',
    PostalAddress4 TEXT NOT NULL DEFAULT '',
    PostalCode TEXT NOT NULL DEFAULT '',
    PhysicalAddress1 TEXT NOT NULL DEFAULT '',
    PhysicalAddress2 TEXT NOT NULL DEFAULT '',
    PhysicalAddress3 TEXT NOT NULL DEFAULT '',
    PhysicalAddress4 TEXT NOT NULL DEFAULT '',
    PhysicalCode TEXT NOT NULL DEFAULT '',
    BalanceYearEndDate DATETIME DEFAULT '1900-01-01',
    ClearTotalsDate DATETIME NOT NULL DEFAULT '1900-01-01',
    EnvelopeR50Change BOOLEAN NOT NULL DEFAULT 0,
    EnvelopeBigBankNote INT NOT NULL DEFAULT 0,
    CompanyCode TEXT NOT NULL DEFAULT '',
    CompName TEXT NOT NULL DEFAULT '',
    CompanyAccountNumber TEXT NOT NULL DEFAULT '',
    UserRef TEXT NOT NULL DEFAULT '',
    ACBService TEXT NOT NULL DEFAULT '',
    BankLanguage TEXT NOT NULL DEFAULT '',
    BankClass TEXT NOT NULL DEFAULT '',
    BankCode TEXT NOT NULL DEFAULT '',
    TaxCode TEXT NOT NULL DEFAULT '',
    BatchNo TEXT NOT NULL DEFAULT '',
    Test TEXT NOT NULL DEFAULT '',
    PayMethod TEXT NOT NULL DEFAULT '',
    SickDaysInFirstMonths REAL NOT NULL DEFAULT 0,
    SickFirstMonths INT NOT NULL DEFAULT 0,
    VacationType TEXT NOT NULL DEFAULT '',
    VacationDays REAL NOT NULL DEFAULT 0,
    HourVacationForHoursWorked REAL NOT NULL DEFAULT 0,
    DayVacationForDaysWorked REAL NOT NULL DEFAULT 0,
    DayVacPerPeriod REAL NOT NULL DEFAULT 0,
    SickDaysInYearsCycle REAL NOT NULL DEFAULT 0,
    SickYearsCycle INT NOT NULL DEFAULT 0,
    AllocReportFMA TEXT NOT NULL DEFAULT '',
    CostingPath TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListFarm AS SELECT * FROM tblFarm;

CREATE TABLE tblJobType (
    JobTypeId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    JobTypeCode TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListJobType AS SELECT * FROM tblJobType;

CREATE TABLE tblLanguage (
    LanguageId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListLanguage AS SELECT * FROM tblLanguage;

CREATE TABLE tblPayField (
    PayFieldId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    [Number] INT NOT NULL DEFAULT 0,
    [Type] INT NOT NULL DEFAULT 0,
    Description TEXT NOT NULL DEFAULT '',
    Editable BOOLEAN NOT NULL DEFAULT 0,
    NegativeBalance BOOLEAN NOT NULL DEFAULT 0,
    PrintWage BOOLEAN NOT NULL DEFAULT 0,
    PrintNotZero TEXT NOT NULL DEFAULT '',
    ClearPeriodEnd BOOLEAN NOT NULL DEFAULT 0,
    ClearYearEnd BOOLEAN NOT NULL DEFAULT 0,
    FormatHour BOOLEAN NOT NULL DEFAULT 0,
    Decimals INT NOT NULL DEFAULT 0,
    Factor INT NOT NULL DEFAULT 0,
    PercentageTaxable INT NOT NULL DEFAULT 0,
    CalculateSick BOOLEAN NOT NULL DEFAULT 0,
    IncludeBenefits BOOLEAN NOT NULL DEFAULT 0,
    ForeColor INT NOT NULL DEFAULT 0,
    BackColor INT NOT NULL DEFAULT 0,
    SColor INT NOT NULL DEFAULT 0,
    CalculateLeavePeriods BOOLEAN NOT NULL DEFAULT 0,
    Changed BOOLEAN NOT NULL DEFAULT 0,
    FullHours BOOLEAN NOT NULL DEFAULT 0,
    Formula TEXT NOT NULL DEFAULT '',
    CalculateUIF BOOLEAN NOT NULL DEFAULT 0,
    Equity BOOLEAN NOT NULL DEFAULT 0,
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListPayField AS SELECT * FROM tblPayField;

CREATE TABLE tblEmployeeGroup (
    EmployeeGroupId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    Code TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListEmployeeGroup AS SELECT * FROM tblEmployeeGroup;

CREATE TABLE tblEmployee (
    EmployeeId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    EmployeeNumber INT NOT NULL DEFAULT 0,
    FirstName TEXT NOT NULL DEFAULT '',
    Initials TEXT NOT NULL DEFAULT '',
    Surname TEXT NOT NULL DEFAULT '',
    Nickname TEXT NOT NULL DEFAULT '',
    IdNumber TEXT NOT NULL DEFAULT '',
    PassportNumber TEXT NOT NULL DEFAULT '',
    CoinNumber TEXT NOT NULL DEFAULT '',
    TaxNumber TEXT NOT NULL DEFAULT '',
    CCTrustNumber TEXT NOT NULL DEFAULT '',
    DirectiveNumber TEXT NOT NULL DEFAULT '',
    BirthDate DATETIME DEFAULT '1900-01-01',
    StartDate DATETIME DEFAULT '1900-01-01',
    ResignationDate DATETIME DEFAULT '1900-01-01',
    HasResignDate BOOLEAN NOT NULL DEFAULT 0,
    PhysicalAddress1 TEXT NOT NULL DEFAULT '',
    PhysicalAddress2 TEXT NOT NULL DEFAULT '',
    PhysicalAddress3 TEXT NOT NULL DEFAULT '',
    PhysicalAddress4 TEXT NOT NULL DEFAULT '',
    PhysicalAddressCode TEXT NOT NULL DEFAULT '',
    BankBranch TEXT NOT NULL DEFAULT '',
    BankAccountNumber TEXT NOT NULL DEFAULT '',
    BankAccountName TEXT NOT NULL DEFAULT '',
    PaymentMethod TEXT NOT NULL DEFAULT '',
    OvertimeOn TEXT NOT NULL DEFAULT '',
    RoundCent INT NOT NULL DEFAULT 0,
    UIFReason TEXT NOT NULL DEFAULT '',
    StartWage REAL NOT NULL DEFAULT 0,
    CurrentWage REAL NOT NULL DEFAULT 0,
    PeriodLength REAL NOT NULL DEFAULT 0,
    AnnualLeave REAL NOT NULL DEFAULT 0,
    PAYERate REAL NOT NULL DEFAULT 0,
    UnionRate REAL NOT NULL DEFAULT 0,
    NatureOfPerson TEXT NOT NULL DEFAULT '',
    Annuity1 TEXT NOT NULL DEFAULT '',
    Annuity2 TEXT NOT NULL DEFAULT '',
    Annuity3 TEXT NOT NULL DEFAULT '',
    Annuity4 TEXT NOT NULL DEFAULT '',
    Notes TEXT NOT NULL DEFAULT '',
    EnvelopeMessage TEXT NOT NULL DEFAULT '',
    TaxYearEndDate DATETIME DEFAULT '1900-01-01',
    LeavePeriods REAL NOT NULL DEFAULT 0,
    LeaveDays REAL NOT NULL DEFAULT 0,
    LastActiveDate DATETIME DEFAULT '1900-01-01',
    LastBruto REAL NOT NULL DEFAULT 0,
    LastEdit REAL NOT NULL DEFAULT 0,
    LastDeduct REAL NOT NULL DEFAULT 0,
    LastNetto REAL NOT NULL DEFAULT 0,
    TempCoinGroup TEXT NOT NULL DEFAULT '',
    IsActive BOOLEAN NOT NULL DEFAULT 0,
    Status TEXT NOT NULL DEFAULT '',
    RoundOff BOOLEAN NOT NULL DEFAULT 0,
    DeductPAYE BOOLEAN NOT NULL DEFAULT 0,
    DeductUnion BOOLEAN NOT NULL DEFAULT 0,
    DeductUIF BOOLEAN NOT NULL DEFAULT 0,
    Benefits BOOLEAN NOT NULL DEFAULT 0,
    IsTemporaryWorker BOOLEAN NOT NULL DEFAULT 0,
    OverDeduct BOOLEAN NOT NULL DEFAULT 0,
    IsContractor BOOLEAN NOT NULL DEFAULT 0,
    NewEmployee BOOLEAN NOT NULL DEFAULT 0,
    OldActive BOOLEAN NOT NULL DEFAULT 0,
    Payslip TEXT NOT NULL DEFAULT '',
    IsLabourBroker BOOLEAN NOT NULL DEFAULT 0,
    VacationType TEXT NOT NULL DEFAULT '',
    CoinGroupId TEXT NOT NULL DEFAULT '',
    FarmId TEXT NOT NULL DEFAULT '',
    LanguageId TEXT NOT NULL DEFAULT '',
    JobTypeId TEXT NOT NULL DEFAULT '',
    EmployeeGroupId TEXT NOT NULL DEFAULT '',
    BankAccountTypeId TEXT NOT NULL DEFAULT '',
    TaxYearStartDate DATETIME DEFAULT '1900-01-01',
    Annuity5 TEXT NOT NULL DEFAULT '',
    Gender INT NOT NULL DEFAULT 0,
    Selected BOOLEAN NOT NULL DEFAULT 0,
    Photo TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListEmployee AS SELECT * FROM tblEmployee;

CREATE TABLE tblEmployeePayField (
    EmployeePayFieldId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    EmployeeId TEXT NOT NULL DEFAULT '',
    PayFieldId TEXT NOT NULL DEFAULT '',
    FieldIni REAL NOT NULL DEFAULT 0,
    FieldValue REAL NOT NULL DEFAULT 0,
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE TABLE tblSetting (
    SettingId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    SettingName TEXT NOT NULL DEFAULT '',
    SettingValue TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW ListSetting AS SELECT * FROM tblSetting;

CREATE TABLE tblPayPeriod (
    PayPeriodId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    StartDate DATETIME NOT NULL DEFAULT '1900-01-01',
    EndDate DATETIME NOT NULL DEFAULT '1900-01-01',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE TABLE tblUser (
    UserId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Username TEXT NOT NULL DEFAULT '',
    [Password] TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE TABLE tblDistrict (
    DistrictId TEXT NOT NULL DEFAULT '' PRIMARY KEY,
    Description TEXT NOT NULL DEFAULT '',
    LegacyId TEXT NOT NULL DEFAULT '',
    LegacyDbId TEXT NOT NULL DEFAULT ''
);

CREATE VIEW GetUser AS SELECT * FROM tblUser;

-- The district that an XML import puts farms in.
INSERT INTO tblDistrict (DistrictId, Description) VALUES ('00000000-0000-0000-0000-000000000001', 'Default');
