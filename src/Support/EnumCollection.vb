Namespace Support
''' <summary>
''' Denotes whether or not to use short form (i.e. 3mo, 5yr) of age or long form (i.e. 3 Months, 5 Years)
''' </summary>
''' <remarks></remarks>
Public Enum AgeTypeDisplay
    ''' <summary>
    ''' Explicit values. Keep them unchanged if the choice is stored or compared as a number.
    ''' </summary>
    [Short] = 0
    [Long] = 1
End Enum

''' <summary>
''' Identifies which Windows NT Event Log (Application, Maintenance, or Security) an event should be written to
''' </summary>
''' <remarks>The enumeration represents an "EventSourceName", which must be created prior to using it.  These may be created through
''' PC Support's MMC -> Computer Management -> Event Viewer -> 'Source' (e.g. Application)</remarks>
Public Enum EventLogType
    '''<summary>
    ''' Denotes the most common form of Applicaiton logging
    ''' </summary>
    Application
    '''<summary>
    ''' Denotes Security events (i.e. entering/leaving application, ending a session, reopening, etc.)
    ''' </summary>
    Security
    '''<summary>
    ''' Denotes system problems that occur during the startup/shutdown of the application
    ''' </summary>
    Maintenance
End Enum

''' <summary>
''' Dictates which severity Zalnevel should catalog the event as in Windows Event Log.
''' </summary>
''' <remarks></remarks>
Public Enum EventLogSeverity
    ''' <summary>
    ''' Each Description matches a Windows Event Log entry type name, including "Success Audit" and
    ''' "Failure Audit" for the two security members.
    ''' </summary>
    <ComponentModel.Description("Information")> Information
    <ComponentModel.Description("Warning")> Warning
    <ComponentModel.Description("Error")> [Error]
    <ComponentModel.Description("Success Audit")> SecuritySuccess
    <ComponentModel.Description("Failure Audit")> SecurityFailure
End Enum

''' <summary>
''' Determines which component category the Event Log fits within.
''' </summary>
''' <remarks></remarks>
Public Enum EventLogComponent
    ''' <summary>
    ''' Values are implicit and follow declaration order, so inserting or reordering members
    ''' renumbers every later one. Add new members at the end.
    ''' </summary>
    <ComponentModel.Description("Licensing")> Licensing
    <ComponentModel.Description("Family Data")> FamilyData
    <ComponentModel.Description("Family Accounting")> FamilyAccounting
    <ComponentModel.Description("Agency Accounting")> AgencyAccounting
    <ComponentModel.Description("Attendance Tracker")> AttendanceTracker
    <ComponentModel.Description("Meal Tracker")> MealTracker
    <ComponentModel.Description("Employee Data")> EmployeeData
    <ComponentModel.Description("Payroll")> Payroll
    <ComponentModel.Description("Accounts Payable")> AccountsPayable
    <ComponentModel.Description("General Ledger")> GeneralLedger
    <ComponentModel.Description("Tuition Express")> TuitionExpress
    <ComponentModel.Description("Backup/Restore")> BackupRestore
    <ComponentModel.Description("System Configuration")> SystemConfiguration
    <ComponentModel.Description("Data Import")> DataImport
    <ComponentModel.Description("Data Export")> DataExport
    <ComponentModel.Description("Repair")> Repair
    <ComponentModel.Description("Extra - KinderConnect")> KinderConnect
    <ComponentModel.Description("Extra - Minute Menu")> MinuteMenu
    <ComponentModel.Description("Security Questions")> SecurityQuestions
    <ComponentModel.Description("Merge Configuration")> MergeConfiguration
    <ComponentModel.Description("Merge People")> MergePersons
    <ComponentModel.Description("Merge Zalnevel Users")> MergeZalnevelUser
    <ComponentModel.Description("Copy Account")> CopyAccount
    <ComponentModel.Description("Extra - ABC Mouse")> AbcMouse
    <ComponentModel.Description("Support Download")> SupportDownload
    <ComponentModel.Description("Extra - TelmeTia")> TelmeTia
    <ComponentModel.Description("Extra - California CDD-801A")> CaliforniaCDD801A
    <ComponentModel.Description("Extra - School Messenger")> SchoolMessenger
    <ComponentModel.Description("Extra - CNIPasswordManager")> CNIPasswordManager
    <ComponentModel.Description("Extra - KES")> KES
    <ComponentModel.Description("Zalnevel Extra")> ZalnevelExtra
End Enum

''' <summary>
''' Marks an object for sorting on a form and requires it to have a 'SortOrder' property
''' </summary>
''' <remarks></remarks>
Public Interface ISortable
    ''' <summary>
    ''' Implementers expose their position so a form can order them by this number.
    ''' </summary>
    Property SortOrder() As Integer
End Interface

''' <summary>
''' Implicit values 0 to 3 in declaration order. Reordering changes any stored numbers.
''' </summary>
Public Enum LogTableType
    Account
    Child
    Employee
    Vendor
End Enum
End Namespace

Namespace Support.UI
''' <summary>
''' The two values are 1 and -1, so reversing a direction is a negation of its value.
''' </summary>
Public Enum SortDirection
    Down = 1
    Up = -1
End Enum
End Namespace
