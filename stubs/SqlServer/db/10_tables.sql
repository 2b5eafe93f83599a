-- Stand-in for the host system's SQL Server database: the tables the program implies (MariaDB).
-- Booleans are BOOLEAN (tinyint(1), sent as SQL bit), money/ratios DECIMAL(19,4), binaries LONGBLOB.
-- Case-insensitive text comparison, as in SQL Server.
ALTER DATABASE CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;

CREATE TABLE ExtendedProperties (
    Name VARCHAR(128) NOT NULL PRIMARY KEY,
    Value VARCHAR(4000) NULL
);

-- People ----------------------------------------------------------------------------------------

CREATE TABLE G_Person (
    PersonID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    FirstName VARCHAR(100) NOT NULL DEFAULT '',
    MiddleInit VARCHAR(20) NOT NULL DEFAULT '',
    LastName VARCHAR(100) NOT NULL DEFAULT '',
    DOB DATETIME NOT NULL DEFAULT '1900-01-01',
    Gender CHAR(1) NOT NULL DEFAULT 'U',
    Email VARCHAR(255) NOT NULL DEFAULT '',
    PhotoData LONGBLOB NULL,
    PhotoDate DATETIME NOT NULL DEFAULT '1900-01-01',
    Comment VARCHAR(4000) NOT NULL DEFAULT '',
    IdentificationNumber VARCHAR(50) NOT NULL DEFAULT '',
    KESCode VARCHAR(50) NOT NULL DEFAULT '',
    PersonGlobalID CHAR(36) NOT NULL DEFAULT (UUID()),
    KEY IX_G_Person_LastName (LastName, FirstName)
);

CREATE TABLE G_PersonAddress (
    AddressID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    PersonID INT NOT NULL,
    Address1 VARCHAR(255) NOT NULL DEFAULT '',
    Address2 VARCHAR(255) NOT NULL DEFAULT '',
    City VARCHAR(100) NOT NULL DEFAULT '',
    Region VARCHAR(100) NOT NULL DEFAULT '',
    PostalCode VARCHAR(20) NOT NULL DEFAULT '',
    isMailing BOOLEAN NOT NULL DEFAULT 0,
    isPrimaryPhysical BOOLEAN NOT NULL DEFAULT 0,
    Comment VARCHAR(4000) NOT NULL DEFAULT '',
    SortOrder INT NOT NULL DEFAULT 0,
    KEY IX_G_PersonAddress_PersonID (PersonID)
);

CREATE TABLE G_PersonPhoneNumber (
    PhoneID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    PersonID INT NOT NULL,
    PhoneNumberTID INT NOT NULL DEFAULT 0,
    AreaCode VARCHAR(20) NOT NULL DEFAULT '',
    Phone VARCHAR(50) NOT NULL DEFAULT '',
    Comment VARCHAR(4000) NOT NULL DEFAULT '',
    SortOrder INT NOT NULL DEFAULT 0,
    KEY IX_G_PersonPhoneNumber_PersonID (PersonID)
);

-- Schools, regions, hours, meals ----------------------------------------------------------------

CREATE TABLE G_Regions (
    RegionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    RegionName VARCHAR(100) NOT NULL DEFAULT '',
    Logo LONGBLOB NULL
);

CREATE TABLE G_Schools (
    SchoolID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    RegionID INT NOT NULL DEFAULT 0,
    Code VARCHAR(20) NOT NULL DEFAULT '',
    Director VARCHAR(100) NOT NULL DEFAULT '',
    EmailAddress VARCHAR(255) NOT NULL DEFAULT '',
    SchoolName VARCHAR(100) NOT NULL DEFAULT '',
    Address1 VARCHAR(255) NOT NULL DEFAULT '',
    Address2 VARCHAR(255) NOT NULL DEFAULT '',
    City VARCHAR(100) NOT NULL DEFAULT '',
    Region VARCHAR(100) NOT NULL DEFAULT '',
    PostalCode VARCHAR(20) NOT NULL DEFAULT '',
    AreaCode1 VARCHAR(20) NOT NULL DEFAULT '',
    PhoneNumber1 VARCHAR(50) NOT NULL DEFAULT '',
    AreaCode2 VARCHAR(20) NOT NULL DEFAULT '',
    PhoneNumber2 VARCHAR(50) NOT NULL DEFAULT '',
    AreaCodeFax VARCHAR(20) NOT NULL DEFAULT '',
    FaxNumber VARCHAR(50) NOT NULL DEFAULT '',
    SortOrder INT NOT NULL DEFAULT 0,
    Logo LONGBLOB NULL,
    BAMID INT NOT NULL DEFAULT 0
);

-- Opening hours per weekday: DayOfWeek 1 = Monday ... 7 = Sunday; minutes after midnight.
CREATE TABLE G_SchoolHours (
    SchoolID INT NOT NULL,
    DayOfWeek INT NOT NULL,
    OpenMinute INT NOT NULL,
    CloseMinute INT NOT NULL,
    PRIMARY KEY (SchoolID, DayOfWeek)
);

-- Meal types a school serves (G_Schools_GetInfoDetailAll lists them as MTMealIDs / MTMealAbbs).
CREATE TABLE G_MealTypes (
    MealTypeID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Abbreviation VARCHAR(20) NOT NULL DEFAULT '',
    Description VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE G_SchoolMealTypes (
    SchoolID INT NOT NULL,
    MealTypeID INT NOT NULL,
    PRIMARY KEY (SchoolID, MealTypeID)
);

CREATE TABLE G_StateList (
    StateListID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Abbreviation VARCHAR(10) NOT NULL DEFAULT '',
    LongName VARCHAR(100) NOT NULL DEFAULT '',
    Active BOOLEAN NOT NULL DEFAULT 1
);

-- Types, options, users -------------------------------------------------------------------------

CREATE TABLE G_TypesTable (
    TypeID INT NOT NULL PRIMARY KEY,
    GroupName VARCHAR(50) NOT NULL,
    TypeDescription VARCHAR(100) NOT NULL,
    SortOrder INT NOT NULL DEFAULT 0,
    Comment VARCHAR(255) NOT NULL DEFAULT '',
    Active BOOLEAN NOT NULL DEFAULT 1,
    SysItem BOOLEAN NOT NULL DEFAULT 0,
    UNIQUE KEY UX_G_TypesTable_Group (GroupName, TypeDescription)
);

CREATE TABLE G_OptionsDefault (
    OptionsDefaultID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Description VARCHAR(100) NOT NULL,
    Value VARCHAR(4000) NOT NULL DEFAULT '',
    ToolTip VARCHAR(1000) NOT NULL DEFAULT '',
    Sys BOOLEAN NOT NULL DEFAULT 0,
    UNIQUE KEY UX_G_OptionsDefault_Description (Description)
);

CREATE TABLE G_OptionsSchool (
    OptionsSchoolID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    OptionsDefaultID INT NOT NULL,
    SchoolID INT NOT NULL,
    Value VARCHAR(4000) NOT NULL DEFAULT '',
    Sys BOOLEAN NOT NULL DEFAULT 0,
    UNIQUE KEY UX_G_OptionsSchool (OptionsDefaultID, SchoolID)
);

-- A user's names come from its G_Person row.
CREATE TABLE G_ZalneVelUser (
    ZalneVelUserID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Title VARCHAR(100) NOT NULL DEFAULT '',
    Identifier VARCHAR(50) NOT NULL DEFAULT '',
    UserName VARCHAR(100) NOT NULL DEFAULT '',
    PersonID INT NOT NULL,
    UserGroupTID INT NOT NULL,
    IsActive BOOLEAN NOT NULL DEFAULT 1
);

-- Tracking and user-defined data ----------------------------------------------------------------

-- TargetType: 'Child' (TargetID = ChildSchoolID) or 'Account' (TargetID = AccountID).
CREATE TABLE G_TrackingCategory (
    TrackingCategoryID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CategoryName VARCHAR(100) NOT NULL DEFAULT '',
    TargetType VARCHAR(20) NOT NULL DEFAULT 'Child'
);

CREATE TABLE G_TrackingItem (
    TrackingItemID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    TrackingCategoryID INT NOT NULL,
    ItemName VARCHAR(100) NOT NULL DEFAULT ''
);

-- TrackingExTID is a G_TypesTable row (group 'TrackingExplanation') explaining the entry.
CREATE TABLE G_TrackingData (
    TrackingDataID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    TrackingItemID INT NOT NULL,
    TrackingExTID INT NOT NULL DEFAULT 0,
    TargetID INT NOT NULL,
    KEY IX_G_TrackingData_TargetID (TargetID)
);

-- DataClass: 'txt', 'dat', 'boo' or 'dec'. TargetType: 'Child', 'Parent' or 'Account'.
CREATE TABLE G_UserDefinedField (
    UserDefinedFieldID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    SchoolID INT NOT NULL DEFAULT 0,
    Label VARCHAR(100) NOT NULL DEFAULT '',
    DataClass CHAR(3) NOT NULL DEFAULT 'txt',
    DefaultValue VARCHAR(255) NOT NULL DEFAULT '',
    TargetType VARCHAR(20) NOT NULL DEFAULT 'Child'
);

CREATE TABLE G_UserDefinedData (
    UserDefinedDataID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    UserDefinedFieldID INT NOT NULL,
    TargetID INT NOT NULL,
    TxtValue VARCHAR(255) NULL,
    DatValue DATETIME NULL,
    BooValue BOOLEAN NULL,
    DecValue DECIMAL(19,4) NULL,
    KEY IX_G_UserDefinedData_TargetID (TargetID)
);

-- Extras: CRM credentials, CRM centre, sync flag (ExtraID 60). Column order is read by position.
CREATE TABLE G_ExtrasData (
    ExtraDataID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ExtraID INT NOT NULL,
    RecordType INT NOT NULL,
    SchoolID INT NOT NULL DEFAULT 0,
    KeyValue VARCHAR(255) NOT NULL DEFAULT '',
    Data1 VARCHAR(4000) NOT NULL DEFAULT '',
    Data2 VARCHAR(4000) NULL,
    KEY IX_G_ExtrasData (ExtraID, SchoolID, RecordType)
);

CREATE TABLE G_ExternalSystemMap (
    ExternalSystemMapID INT NOT NULL PRIMARY KEY,
    ExtraID INT NOT NULL,
    ExternalKeyName VARCHAR(100) NOT NULL,
    InternalTable VARCHAR(100) NOT NULL DEFAULT '',
    SchoolID INT NULL
);

CREATE TABLE G_ExternalSystemKey (
    ExternalSystemKeyID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ExternalSystemMapID INT NOT NULL,
    SchoolID INT NOT NULL,
    InternalIntID INT NOT NULL,
    ExternalSystemKeyVal VARCHAR(255) NOT NULL DEFAULT '',
    CreatedDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    KEY IX_G_ExternalSystemKey (ExternalSystemMapID, SchoolID, InternalIntID)
);

-- Accounts, children, enrolment -----------------------------------------------------------------

CREATE TABLE AR_Account (
    AccountID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    SchoolID INT NOT NULL,
    AccountKey VARCHAR(8) NOT NULL DEFAULT '',
    IsHidden BOOLEAN NOT NULL DEFAULT 0,
    Comment VARCHAR(200) NOT NULL DEFAULT '',
    Alert VARCHAR(50) NOT NULL DEFAULT '',
    KEY IX_AR_Account_School (SchoolID, AccountKey)
);

CREATE TABLE AR_AccountPayorRel (
    AccountPayorRelID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AccountID INT NOT NULL,
    PersonID INT NOT NULL,
    SortOrder INT NOT NULL DEFAULT 0,
    KEY IX_AR_AccountPayorRel (AccountID, SortOrder)
);

CREATE TABLE AR_AccountLedgerRel (
    AccountLedgerRelID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AccountID INT NOT NULL,
    AgencyID INT NOT NULL DEFAULT 0,
    AccountLedgerRelTID INT NOT NULL DEFAULT 0
);

CREATE TABLE AR_ChildSchool (
    ChildSchoolID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    SchoolID INT NOT NULL,
    PersonID INT NOT NULL,
    FoodStatusID INT NOT NULL DEFAULT 0,
    PrimaryWorkAreaID INT NOT NULL DEFAULT 0,
    UNIQUE KEY UX_AR_ChildSchool (SchoolID, PersonID)
);

CREATE TABLE AR_AccountChildRel (
    AccountChildRelID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AccountID INT NOT NULL,
    ChildSchoolID INT NOT NULL,
    KEY IX_AR_AccountChildRel (AccountID, ChildSchoolID)
);

CREATE TABLE AR_ChildRel (
    ChildRelID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ChildSchoolID INT NOT NULL,
    PersonID INT NOT NULL,
    ChildRelTID INT NOT NULL DEFAULT 0,
    IsLivesWith BOOLEAN NOT NULL DEFAULT 0,
    IsEmergency BOOLEAN NOT NULL DEFAULT 0,
    IsPickup BOOLEAN NOT NULL DEFAULT 0,
    ViewOrder INT NOT NULL DEFAULT 0,
    PUSortOrder INT NOT NULL DEFAULT 999999,
    KEY IX_AR_ChildRel (ChildSchoolID, PersonID)
);

-- Classrooms (work areas). InMinute/OutMinute are minutes after midnight.
CREATE TABLE AR_Classroom (
    WorkAreaID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    SchoolID INT NOT NULL,
    WorkAreaName VARCHAR(100) NOT NULL DEFAULT '',
    ChildTeacherRatio DECIMAL(19,4) NOT NULL DEFAULT 0,
    MaxChildren INT NOT NULL DEFAULT 0,
    InMinute INT NOT NULL DEFAULT 0,
    OutMinute INT NOT NULL DEFAULT 0,
    SortOrder INT NOT NULL DEFAULT 0,
    isActive BOOLEAN NOT NULL DEFAULT 1,
    KEY IX_AR_Classroom_School (SchoolID)
);

CREATE TABLE AR_Enrollment (
    EnrollmentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ChildSchoolID INT NOT NULL,
    StartDate DATETIME NOT NULL,
    EndDate DATETIME NOT NULL DEFAULT '2070-12-31 23:59:00',
    EnrollmentStatusTID INT NOT NULL,
    KEY IX_AR_Enrollment (ChildSchoolID, StartDate)
);

CREATE TABLE AR_LogTableAccount (
    LogTableAccountID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AccountID INT NOT NULL,
    CommentDate DATETIME NOT NULL,
    OriginalDate DATETIME NOT NULL,
    LogSheetTID INT NOT NULL DEFAULT 0,
    IsRestricted BOOLEAN NOT NULL DEFAULT 0,
    Comment VARCHAR(4000) NOT NULL DEFAULT '',
    ZalneVelUserID INT NOT NULL DEFAULT 0
);

CREATE TABLE AR_LogTableChild (
    LogTableChildID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ChildSchoolID INT NOT NULL,
    CommentDate DATETIME NOT NULL,
    OriginalDate DATETIME NOT NULL,
    LogSheetTID INT NOT NULL DEFAULT 0,
    IsRestricted BOOLEAN NOT NULL DEFAULT 0,
    Comment VARCHAR(4000) NOT NULL DEFAULT '',
    ZalneVelUserID INT NOT NULL DEFAULT 0
);

CREATE TABLE AR_AccountDocument (
    AccountDocumentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AccountID INT NOT NULL,
    AccountDocument LONGBLOB NULL
);

CREATE TABLE AR_ChildDocument (
    ChildDocumentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ChildSchoolID INT NOT NULL,
    ChildDocument LONGBLOB NULL
);

-- CRM mappings -----------------------------------------------------------------------------------

CREATE TABLE CRM_Locations (
    CRMLocationsID VARCHAR(100) NOT NULL PRIMARY KEY,
    CRMLocationName VARCHAR(255) NOT NULL DEFAULT ''
);

CREATE TABLE CRM_SchoolMapping (
    SchoolID INT NOT NULL PRIMARY KEY,
    CRMLocationsID VARCHAR(100) NOT NULL
);

CREATE TABLE CRM_StatusMapping (
    CRMStatusMappingId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    EnrollmentStatusTID INT NOT NULL,
    CRMStatusId INT NOT NULL,
    CRMReasonId INT NOT NULL DEFAULT -1,
    UNIQUE KEY UX_CRM_StatusMapping (EnrollmentStatusTID)
);
