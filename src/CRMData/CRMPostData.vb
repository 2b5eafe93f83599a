' Defines the shapes of outgoing JSON payloads built with Newtonsoft.Json: one grouped by status,
' one with classrooms and plain accounts, and one listing only centers. JsonProperty attributes
' fix the snake_case keys that are written. JsonIgnore keeps counters and status ids in memory
' only, so callers can filter or count by them without them appearing in the serialized body. The
' by-status payload nests accounts, each holding payors and ChildByStatus entries, which in turn
' hold Enrollment records. The classes hold no logic, so whatever fills them decides their
' contents.
Imports Newtonsoft.Json
Imports TelmeTia.CRMData

Namespace CRMData
''' <summary>
''' Root of the by-status payload. Only school_info, accounts and classrooms reach the JSON; the
''' three totals are JsonIgnore and stay in memory for callers to read.
''' </summary>
Public Class CRMPostDataByStatus
   Private _SchoolInfo As SchoolInfo
   Private _Accounts As List(Of AccountByStatus)
   Private _Classrooms As List(Of Classroom)
   Private _TotalAccounts As Integer
   ''' <summary>
   ''' Starts at 0 explicitly. TotalAccounts and TotalPayors get Integer's default of 0 as well, so
   ''' all three read zero until set.
   ''' </summary>
   Private _GrandTotalAccounts As Integer = 0
   Private _TotalPayors As Integer

   <JsonProperty("school_info")>
   Public Property SchoolInfo As SchoolInfo
      Get
         Return _SchoolInfo
      End Get
      Set(value As SchoolInfo)
         _SchoolInfo = value
      End Set
   End Property
   <JsonProperty("accounts")>
   Public Property Accounts As List(Of AccountByStatus)
      Get
         Return _Accounts
      End Get
      Set(value As List(Of AccountByStatus))
         _Accounts = value
      End Set
   End Property
   <JsonProperty("classrooms")>
   Public Property Classrooms As List(Of Classroom)
      Get
         Return _Classrooms
      End Get
      Set(value As List(Of Classroom))
         _Classrooms = value
      End Set
   End Property

   <JsonIgnore>
   Public Property TotalAccounts As Integer
      Get
         Return _TotalAccounts
      End Get
      Set(value As Integer)
         _TotalAccounts = value
      End Set
   End Property

   <JsonIgnore>
   Public Property GrandTotalAccounts As Integer
      Get
         Return _GrandTotalAccounts
      End Get
      Set(value As Integer)
         _GrandTotalAccounts = value
      End Set
   End Property

   <JsonIgnore>
   Public Property TotalPayors As Integer
      Get
         Return _TotalPayors
      End Get
      Set(value As Integer)
         _TotalPayors = value
      End Set
   End Property

End Class

''' <summary>
''' Only payors and children are serialized. The account id and the three status ids stay out of the
''' JSON, so changing them never changes the written body.
''' </summary>
Public Class AccountByStatus
   Private _AccountId As Integer
   Private _EnrollmentStatusTID As Integer?
   Private _CRMStatusID As Integer?
   Private _CRMStatusReasonID As Integer?
   Private _Payors As List(Of Person)
   Private _Children As List(Of ChildByStatus)

   <JsonIgnore>
   Public Property AccountId As Integer
      Get
         Return _AccountId
      End Get
      Set(value As Integer)
         _AccountId = value
      End Set
   End Property

   <JsonIgnore>
   Public Property EnrollmentStatusTID As Integer?
      Get
         Return _EnrollmentStatusTID
      End Get
      Set(value As Integer?)
         _EnrollmentStatusTID = value
      End Set
   End Property
   <JsonIgnore>
   Public Property CRMStatusID As Integer?
      Get
         Return _CRMStatusID
      End Get
      Set(value As Integer?)
         _CRMStatusID = value
      End Set
   End Property
   <JsonIgnore>
   Public Property CRMStatusReasonID As Integer?
      Get
         Return _CRMStatusReasonID
      End Get
      Set(value As Integer?)
         _CRMStatusReasonID = value
      End Set
   End Property
   <JsonProperty("payors")>
   Public Property Payors As List(Of Person)
      Get
         Return _Payors
      End Get
      Set(value As List(Of Person))
         _Payors = value
      End Set
   End Property
   <JsonProperty("children")>
   Public Property Children As List(Of ChildByStatus)
      Get
         Return _Children
      End Get
      Set(value As List(Of ChildByStatus))
         _Children = value
      End Set
   End Property

End Class

''' <summary>
''' Inherits Person and adds school-specific keys to the same JSON object.
''' </summary>
Public Class ChildByStatus
   Inherits Person
   ''' <summary>
   ''' -1 marks an unset value for both ids, so a child whose school id or primary classroom is
   ''' never assigned is written as -1 rather than 0.
   ''' </summary>
   Private _ChildSchoolId As Integer = -1
   Private _Relationships As List(Of Relationships)
   Private _PrimaryClassroomId As Integer = -1
   Private _Enrollments As List(Of Enrollment)
   Private _EnrollmentStatusTID As Integer?
   Private _CRMStatusID As Integer?
   ''' <summary>
   ''' Unlike the other status ids, this one is both serialized, as status_reason, and starts at -1,
   ''' so an unset reason is written as -1. Assigning Nothing instead writes null under the
   ''' serializer's default null handling.
   ''' </summary>
   Private _CRMStatusReasonId As Integer? = -1

   <JsonProperty("child_school_id")>
   Public Property ChildSchoolId As Integer
      Get
         Return _ChildSchoolId
      End Get
      Set(value As Integer)
         _ChildSchoolId = value
      End Set
   End Property
   <JsonProperty("relationships")>
   Public Property Relationships As List(Of Relationships)
      Get
         Return _Relationships
      End Get
      Set(value As List(Of Relationships))
         _Relationships = value
      End Set
   End Property
   <JsonProperty("primary_classroom_id")>
   Public Property PrimaryClassroomId As Integer

      Get
         Return _PrimaryClassroomId
      End Get
      Set(value As Integer)
         _PrimaryClassroomId = value
      End Set
   End Property
   <JsonProperty("enrollments")>
   Public Property Enrollments As List(Of Enrollment)
      Get
         Return _Enrollments
      End Get
      Set(value As List(Of Enrollment))
         _Enrollments = value
      End Set
   End Property

   ''' <summary>
   ''' Kept out of the JSON like the account-level copy; for a child only status_reason is written.
   ''' </summary>
   <JsonIgnore>
   Public Property EnrollmentStatusTID As Integer?
      Get
         Return _EnrollmentStatusTID
      End Get
      Set(value As Integer?)
         _EnrollmentStatusTID = value
      End Set
   End Property

   <JsonIgnore>
   Public Property CRMStatusID As Integer?
      Get
         Return _CRMStatusID
      End Get
      Set(value As Integer?)
         _CRMStatusID = value
      End Set
   End Property

   <JsonProperty("status_reason")>
   Public Property CRMStatusReasonId As Integer?
      Get
         Return _CRMStatusReasonId
      End Get
      Set(value As Integer?)
         _CRMStatusReasonId = value
      End Set
   End Property

End Class


''' <summary>
''' A variant payload whose accounts use the plain Account type instead of AccountByStatus.
''' </summary>
Public Class CRMClassroomsPostData
   Private _SchoolInfo As SchoolInfo
   Private _Accounts As List(Of Account)
   Private _Classrooms As List(Of Classroom)
   ''' <summary>
   ''' Accounts starts as an empty list, so callers can Add without a null check and an empty
   ''' payload serializes accounts as [] instead of null. Classrooms is left Nothing and must be
   ''' assigned before anything is added to it.
   ''' </summary>
   Public Sub New()
      SchoolInfo = Nothing
      Accounts = New List(Of Account)
   End Sub


   <JsonProperty("school_info")>
   Public Property SchoolInfo As SchoolInfo
      Get
         Return _SchoolInfo
      End Get
      Set(value As SchoolInfo)
         _SchoolInfo = value
      End Set
   End Property
   <JsonProperty("accounts")>
   Public Property Accounts As List(Of Account)
      Get
         Return _Accounts
      End Get
      Set(value As List(Of Account))
         _Accounts = value
      End Set
   End Property
   <JsonProperty("classrooms")>
   Public Property Classrooms As List(Of Classroom)
      Get
         Return _Classrooms
      End Get
      Set(value As List(Of Classroom))
         _Classrooms = value
      End Set
   End Property

End Class

''' <summary>
''' The smallest payload: a single centers array of SchoolInfo, with no accounts or classrooms.
''' </summary>
Public Class CRMPostDataCentersOnly
   Private _SchoolInfoList As List(Of SchoolInfo)
   <JsonProperty("centers")>
   Public Property SchoolInfoList As List(Of SchoolInfo)
      Get
         Return _SchoolInfoList
      End Get
      Set(value As List(Of SchoolInfo))
         _SchoolInfoList = value
      End Set
   End Property

End Class
End Namespace
