CREATE TABLE xSalutation (
    SalutationID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SalutationName nvarchar(50) NULL)
GO
CREATE TABLE xCompanyTypes (
    CompanyTypeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CompanyTypeName nvarchar(50) NULL,
    CompanyTypeShow bit NULL)
GO
CREATE TABLE xCompanies (
    CompanyID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CompanyTypeID decimal(18,0) NULL,
    CompanyCode nvarchar(50) NULL,
    CompanyName nvarchar(100) NULL,
    CompanyIsActive bit NULL,
    CompanyPhone nvarchar(50) NULL,
    CompanyFax nvarchar(50) NULL,
    CompanyEvLog datetime NULL,
    CompanyBenefitsPlans bit NULL,
    CompanyABN nvarchar(50) NULL,
    AddressID bigint NULL,
    CompanyGUID nvarchar(50) NULL)
GO
CREATE TABLE xDepartment (
    DepartmentID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DepartmentCode nvarchar(50) NULL,
    DepartmentName nvarchar(100) NULL)
GO
CREATE TABLE xAddressTypes (
    AddressTypeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AddressTypeName nvarchar(50) NULL,
    AddressTypeShow bit NULL)
GO
CREATE TABLE xCountries (
    CountryID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CountryName nvarchar(100) NULL,
    CountryCode nvarchar(10) NULL)
GO
CREATE TABLE xPostcodes (
    PostcodeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PostcodeNumber nvarchar(10) NULL)
GO
CREATE TABLE xStates (
    StateID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StateName nvarchar(50) NULL)
GO
CREATE TABLE xStatus (
    StatusID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StatusDescription nvarchar(100) NULL)
GO
CREATE TABLE xSuburbs (
    SuburbID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SuburbName nvarchar(100) NULL)
GO
CREATE TABLE xAddresses (
    AddressID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AddressLine1 nvarchar(100) NULL,
    AddressLine2 nvarchar(100) NULL,
    SuburbID bigint NULL,
    CarerID1 bigint NULL,
    CarerID2 bigint NULL,
    CarerID3 bigint NULL,
    CarerID4 bigint NULL,
    CarerID5 bigint NULL)
GO
CREATE TABLE xContacts (
    ContactID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ContactCode nvarchar(50) NULL,
    ContactPosition nvarchar(50) NULL,
    ContactFirstName nvarchar(50) NULL,
    ContactLastName nvarchar(50) NULL,
    ContactInitials nvarchar(10) NULL,
    ContactPhone1 nvarchar(50) NULL,
    ContactPhone2 nvarchar(50) NULL,
    ContactMobile nvarchar(50) NULL,
    ContactFax nvarchar(50) NULL,
    ContactEmail nvarchar(100) NULL,
    ContactNote nvarchar(max) NULL,
    ContactIsActive bit NULL,
    SalutationID bigint NULL,
    CompanyID bigint NULL,
    DepartmentID bigint NULL,
    ContactPicture image NULL,
    PaymentTypeID decimal(18,0) NULL,
    ContactEmployeeNumber nvarchar(50) NULL,
    ContactEmployeeCode nvarchar(50) NULL,
    ContactDisplayAs nvarchar(100) NULL,
    ContactAlphaKey nvarchar(50) NULL,
    ContactSalutation nvarchar(50) NULL,
    ContactIsConsultant bit NULL,
    AddressHomeID bigint NULL,
    AddressPostalID bigint NULL,
    ContactSex decimal(18,0) NULL,
    ContactDOB nvarchar(50) NULL,
    ContactGUID nvarchar(50) NULL)
GO
CREATE TABLE xPriviledge (
    PriviledgeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PriviledgeName nvarchar(50) NULL)
GO
CREATE TABLE xUsers (
    UserID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UserName nvarchar(50) NULL,
    UserPassword nvarchar(50) NULL,
    ContactID bigint NULL,
    PriviledgeID decimal(18,0) NULL,
    UserIsActive bit NULL,
    UserFirstName nvarchar(50) NULL,
    UserSurname nvarchar(50) NULL,
    UserIsInstructor bit NULL,
    UserNormalHours decimal(18,2) NULL)
GO
CREATE TABLE PERSON (
    PERSONID nvarchar(50) NOT NULL PRIMARY KEY,
    REGISTRATIONNO bigint NULL,
    LASTNAME nvarchar(100) NULL,
    ISINSTRUCTOR int NULL,
    LASTMODIFIEDDATE datetime NULL,
    NORMALHOURS decimal(18,2) NULL,
    STATUS nvarchar(50) NULL)
GO
CREATE TABLE TEMPLATES (
    TEMPLATEID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TEMPLATECODE nvarchar(50) NOT NULL,
    FINGERSELECT nvarchar(50) NULL,
    VALIDCODE decimal(18,0) NULL,
    FMT decimal(18,0) NULL,
    GUAR image NULL,
    RESIDENTID decimal(18,0) NULL)
GO
CREATE TABLE tConfiguration (
    ConfigurationID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ConfigurationKey varchar(50) NULL,
    ConfigurationValue varchar(255) NULL,
    ConfigurationDescription varchar(255) NULL)
GO
CREATE TABLE tPublicHolidays (
    PublicHolidayID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PublicHolidayDescription varchar(255) NULL,
    PublicHolidayDateTime datetime NULL,
    PublicHolidayIsActive bit NULL,
    PublicHolidayIsExpired bit NULL,
    PublicHolidayEndDateTime datetime NULL,
    PublicHolidayIsResolved bit NULL,
    PublicHolidayResolvedDate datetime NULL)
GO
CREATE TABLE tPaymentType (
    PaymentTypeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PaymentTypeDescription varchar(50) NULL,
    PaymentTypeMYOBPayroll varchar(50) NULL,
    PaymentTypeOthers decimal(18,2) NULL,
    PaymentTypeNormalHours decimal(18,2) NULL,
    PaymentTypeOneHalf decimal(18,2) NULL,
    PaymentTypeTwo decimal(18,2) NULL,
    PaymentTypeTwoHalf decimal(18,2) NULL,
    PaymentTypeDefaultBreak decimal(18,2) NULL,
    PaymentTypeBreakApply decimal(18,2) NULL,
    PaymentTypeIsCompulsory bit NULL,
    PaymentTypeSatNormal decimal(18,2) NULL,
    PaymentTypeSatOneHalf decimal(18,2) NULL,
    PaymentTypeSatTwo decimal(18,2) NULL,
    PaymentTypeSatTwoHalf decimal(18,2) NULL,
    PaymentTypeSatDefaultBreak decimal(18,2) NULL,
    PaymentTypeSatBreakApply decimal(18,2) NULL,
    PaymentTypeSatIsCompulsory bit NULL,
    PaymentTypeSunNormal decimal(18,2) NULL,
    PaymentTypeSunOneHalf decimal(18,2) NULL,
    PaymentTypeSunTwo decimal(18,2) NULL,
    PaymentTypeSunTwoHalf decimal(18,2) NULL,
    PaymentTypeSunDefaultBreak decimal(18,2) NULL,
    PaymentTypeSunBreakApply decimal(18,2) NULL,
    PaymentTypeSunIsCompulsory bit NULL,
    PaymentTypePubNormal decimal(18,2) NULL,
    PaymentTypePubOneHalf decimal(18,2) NULL,
    PaymentTypePubTwo decimal(18,2) NULL,
    PaymentTypePubTwoHalf decimal(18,2) NULL,
    PaymentTypePubDefaultBreak decimal(18,2) NULL,
    PaymentTypePubBreakApply decimal(18,2) NULL,
    PaymentTypePubIsCompulsory bit NULL,
    PaymentTypeFriNormal decimal(18,2) NULL,
    PaymentTypeFriOneHalf decimal(18,2) NULL,
    PaymentTypeFriTwo decimal(18,2) NULL,
    PaymentTypeFriTwoHalf decimal(18,2) NULL,
    PaymentTypeFriDefaultBreak decimal(18,2) NULL,
    PaymentTypeFriBreakApply decimal(18,2) NULL,
    PaymentTypeFriIsCompulsory bit NULL,
    PaymentTypeRDOIsActive bit NULL,
    PaymentTypeSatExceptionIsActive bit NULL)
GO
CREATE TABLE tAbsentType (
    AbsentTypeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AbsentTypeDescription varchar(50) NULL)
GO
CREATE TABLE tTransactionTypes (
    TransactionTypeID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TransactionTypeDescription varchar(50) NULL,
    TransactionTypeIsActive bit NULL,
    TransactionTypeDate datetime NULL)
GO
CREATE TABLE tTransactions (
    TransactionID uniqueidentifier NOT NULL PRIMARY KEY,
    TransactionDateTime datetime NULL,
    TransactionTypeID decimal(18,0) NULL,
    TransactionIsActive bit NULL,
    TransactionDate datetime NULL,
    TransactionComment varchar(255) NULL,
    TransactionIsImported bit NULL,
    ContactID decimal(18,0) NULL,
    AbsentTypeID decimal(18,0) NULL,
    TransactionsIsSent bit NULL)
GO
CREATE TABLE tJobs (
    JobID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    JobNumber nvarchar(50) NULL,
    JobCode nvarchar(50) NULL,
    JobDescription nvarchar(255) NULL,
    JobDate datetime NULL,
    JobIsActive bit NULL,
    JobIsComplete bit NULL,
    CompanyID bigint NULL,
    JobCompeteDate datetime NULL,
    JobFollowUpCall bit NULL,
    JobFollowUpCallDate datetime NULL,
    StatusID bigint NULL)
GO
CREATE TABLE tlnkJobTransactions (
    lnkJobTransactionID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    JobID decimal(18,0) NULL,
    TransactionID uniqueidentifier NULL,
    lnkJobTransactionDate datetime NULL,
    lnkJobTransactionIsActive bit NULL,
    lnkJobTransactionIsCheck bit NULL,
    lnkJobTransactionIsSent bit NULL)
GO
CREATE TABLE tJournals (
    JournalID uniqueidentifier NOT NULL PRIMARY KEY,
    JournalDescription varchar(255) NULL,
    JournalDateTime datetime NULL,
    JournalCode varchar(50) NULL,
    JournalIsImported bit NULL,
    TransactionTypeID decimal(18,0) NULL,
    TransactionID uniqueidentifier NULL)
GO
CREATE TABLE tLoggingDebug (
    LoggingDebugID uniqueidentifier NOT NULL PRIMARY KEY,
    LoggingDescription varchar(max) NULL,
    LoggingCreated datetime NULL,
    LoggingStart datetime NULL,
    LoggingEnd datetime NULL)
GO
CREATE TABLE tRDO (
    RDOID uniqueidentifier NOT NULL PRIMARY KEY,
    ContactID bigint NULL,
    RDODate datetime NULL,
    RDOAccumulation decimal(18,2) NULL,
    RDOTotal decimal(18,2) NULL)
GO
CREATE TABLE tLeave (
    LeaveID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AbsentTypeID decimal(18,0) NULL,
    LeaveDescription varchar(255) NULL,
    LeaveStartDate datetime NULL,
    LeaveEndDate datetime NULL,
    LeaveIsApprove bit NULL,
    LeaveIsActive bit NULL,
    LeaveIsRejected bit NULL,
    LeaveResponseNote varchar(255) NULL,
    ContactID decimal(18,0) NULL,
    LeaveApproveBy varchar(50) NULL,
    LeaveIsSentToMYOB bit NULL,
    LeaveTotalHours varchar(50) NULL,
    LeaveSentToMYOBDate datetime NULL,
    LeaveIsSent bit NULL,
    LeaveIsAllDay bit NULL)
GO
CREATE TABLE tTimeSheet (
    TimeSheetID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ContactID decimal(18,0) NULL,
    TimeSheetStartTime datetime NULL,
    TimeSheetEndTime datetime NULL,
    TimeSheetShiftTotal decimal(18,2) NULL,
    TimeSheetBreakTotal decimal(18,2) NULL,
    TimeSheetNormalTime decimal(18,2) NULL,
    TimeSheetOneHalfTimes decimal(18,2) NULL,
    TimeSheetTwoTimes decimal(18,2) NULL,
    TimeSheetTwoHalfTimes decimal(18,2) NULL,
    TimeSheetOverTime decimal(18,2) NULL,
    TimeSheetSickTime decimal(18,2) NULL,
    TimeSheetAnnualTime decimal(18,2) NULL,
    TimeSheetOtherTime decimal(18,2) NULL,
    TimeSheetRDO decimal(18,2) NULL,
    TimeSheetComment varchar(255) NULL,
    TimeSheetIsSentToMYOB bit NULL,
    TimeSheetSentToMYOBDate datetime NULL)
GO
CREATE TABLE tJobTimeSheet (
    JobTimeSheetID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    JobID decimal(18,0) NULL,
    TimeSheetID decimal(18,0) NULL,
    JobTimeSheetStart datetime NULL,
    JobTimeSheetEnd datetime NULL,
    JobTimeSheetIsActive bit NULL,
    JobTimeSheetComment varchar(255) NULL,
    JobTimeSheetBreak decimal(18,2) NULL,
    JobTimeSheetTotal decimal(18,2) NULL)
GO
CREATE TABLE tContactOptions (
    ContactID bigint NOT NULL PRIMARY KEY,
    ContactOptionsAutoLogOn bit NULL,
    ContactRFiDCode nvarchar(50) NULL,
    ContactStartTimeMon nvarchar(50) NULL,
    ContactStartTimeTues nvarchar(50) NULL,
    ContactStartTimeWed nvarchar(50) NULL,
    ContactStartTimeThurs nvarchar(50) NULL,
    ContactStartTimeFri nvarchar(50) NULL,
    ContactStartTimeSat nvarchar(50) NULL,
    ContactStartTimeSun nvarchar(50) NULL)
GO
CREATE TABLE tDefaultContactJob (
    DefaultContactJobID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ContactID bigint NULL,
    JobID decimal(18,0) NULL,
    DefaultContactJobIsActive bit NULL,
    DefaultContactJobComment varchar(255) NULL)
GO
CREATE TABLE tContactOnSite (
    ContactOnSiteID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ContactOnSiteDate datetime NULL,
    ContactID decimal(18,0) NULL,
    ContactOnSiteIsOnSite bit NULL,
    ContactOnSiteIsActive bit NULL,
    ContactOnSiteLeftSiteDate datetime NULL)
GO
CREATE TABLE tDigitalOutput (
    TriggerID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TriggerName varchar(50) NULL,
    TriggerState bit NULL,
    TriggerIsActive bit NULL,
    TriggerOrder decimal(18,0) NULL)
GO
CREATE TABLE tTriggerTimer (
    TriggerTimerID decimal(18,0) IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TriggerID decimal(18,0) NULL,
    TriggerTimerOnTime datetime NULL,
    TriggerTimerDuration decimal(18,0) NULL,
    TriggerTimerIsActive bit NULL,
    TriggerTimerMon bit NULL,
    TriggerTimerTues bit NULL,
    TriggerTimerWed bit NULL,
    TriggerTimerThurs bit NULL,
    TriggerTimerFri bit NULL,
    TriggerTimerSat bit NULL,
    TriggerTimerSun bit NULL)
GO
