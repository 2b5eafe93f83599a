' Holds one enrollment period, written as start_date and end_date. The three status ids are
' JsonIgnore, so they are carried alongside for in-memory use but never written.
Imports Newtonsoft.Json
Imports TelmeTia.CRMData

Namespace CRMData
Public Class Enrollment
   ''' <summary>
   ''' Both dates are nullable, so an open-ended or unknown period is written as null under default
   ''' settings. The text format of the dates is left to the serializer's settings.
   ''' </summary>
   Private _StartDate As Date?
   Private _EndDate As Date?
   Private _EnrollmentStatusTID As Integer?
   Private _CRMStatusID As Integer?
   Private _CRMStatusReasonID As Integer?

   <JsonProperty("start_date")>
   Public Property StartDate As Date?
      Get
         Return _StartDate
      End Get
      Set(value As Date?)
         _StartDate = value
      End Set
   End Property

   <JsonProperty("end_date")>
   Public Property EndDate As Date?
      Get
         Return _EndDate
      End Get
      Set(value As Date?)
         _EndDate = value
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
End Class
End Namespace
