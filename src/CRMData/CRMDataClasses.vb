' Describes the JSON shape of CRM records as Newtonsoft.Json model classes. Each JsonProperty
' attribute binds a property to a snake_case key, so a property can be renamed freely, but
' changing the attribute string breaks the mapping. Account is the root and holds payor Person
' entries and Child entries. Child and Relationships inherit every Person field, so each carries a
' full person record. The classes hold no logic or shared state: scalar defaults of -1, "" or
' False remain when the JSON omits a key, while lists and nested objects stay Nothing.
Imports Newtonsoft.Json

Namespace CRMData
#Region " CRMEnrollmentCenter "
    ''' <summary>
    ''' Carries only the numeric "id" key. It has no initializer, so Id reads 0 when the key is
    ''' absent, unlike the -1 starting value used by the other classes.
    ''' </summary>
    Public Class CRMEnrollmentCenter

        <JsonProperty("id")>
        Public Property Id As Integer

    End Class
#End Region

#Region " CRMSchedules "
    ''' <summary>
    ''' Holds one CRM_AMPM per weekday. A day missing from the JSON leaves its property Nothing, so
    ''' check it before reading Am or Pm.
    ''' </summary>
    Public Class CRMSchedule

        <JsonProperty("monday")>
        Public Property Monday As CRM_AMPM

        <JsonProperty("tuesday")>
        Public Property Tuesday As CRM_AMPM

        <JsonProperty("wednesday")>
        Public Property Wednesday As CRM_AMPM

        <JsonProperty("thursday")>
        Public Property Thursday As CRM_AMPM

        <JsonProperty("friday")>
        Public Property Friday As CRM_AMPM

        <JsonProperty("saturday")>
        Public Property Saturday As CRM_AMPM

        <JsonProperty("sunday")>
        Public Property Sunday As CRM_AMPM


    End Class

    ''' <summary>
    ''' Holds two half-day flags for a single day; both stay False unless the JSON sets them true.
    ''' </summary>
    Public Class CRM_AMPM
        <JsonProperty("am")>
        Public Property Am As Boolean

        <JsonProperty("pm")>
        Public Property Pm As Boolean


    End Class
#End Region


#Region " SchoolInfo "
    ''' <summary>
    ''' The "school_id" key feeds LocationId, so the JSON key and the property name differ here;
    ''' keep the attribute when renaming.
    ''' </summary>
    Public Class SchoolInfo
        <JsonProperty("school_id")>
        Public Property LocationId As String = ""

        ''' <summary>
        ''' Each open and close value starts at -1, so a day the JSON leaves out can still be told
        ''' apart after deserialization. A JSON null cannot convert to Integer, so it fails rather
        ''' than keeping -1.
        ''' </summary>
        <JsonProperty("monday_open_time")>
        Public Property MondayOpenTime As Integer = -1

        <JsonProperty("monday_close_time")>
        Public Property MondayCloseTime As Integer = -1

        <JsonProperty("tuesday_open_time")>
        Public Property TuesdayOpenTime As Integer = -1

        <JsonProperty("tuesday_close_time")>
        Public Property TuesdayCloseTime As Integer = -1

        <JsonProperty("wednesday_open_time")>
        Public Property WednesdayOpenTime As Integer = -1

        <JsonProperty("wednesday_close_time")>
        Public Property WednesdayCloseTime As Integer = -1

        <JsonProperty("thursday_open_time")>
        Public Property ThursdayOpenTime As Integer = -1

        <JsonProperty("thursday_close_time")>
        Public Property ThursdayCloseTime As Integer = -1

        <JsonProperty("friday_open_time")>
        Public Property FridayOpenTime As Integer = -1

        <JsonProperty("friday_close_time")>
        Public Property FridayCloseTime As Integer = -1

        <JsonProperty("saturday_open_time")>
        Public Property SaturdayOpenTime As Integer = -1

        <JsonProperty("saturday_close_time")>
        Public Property SaturdayCloseTime As Integer = -1

        <JsonProperty("sunday_open_time")>
        Public Property SundayOpenTime As Integer = -1

        <JsonProperty("sunday_close_time")>
        Public Property SundayCloseTime As Integer = -1

    End Class
#End Region

#Region " Account "
    Public Class Account

        ''' <summary>
        ''' Skipped in both directions by the serializer, so its value must be assigned by calling
        ''' code and never appears in serialized output.
        ''' </summary>
        <JsonIgnore()>
        Public Property AccountId As Integer

        ''' <summary>
        ''' Payors and Children have no initializer, so each is Nothing when its key is absent; test
        ''' for Nothing before looping.
        ''' </summary>
        <JsonProperty("payors")>
        Public Property Payors As List(Of Person)

        <JsonProperty("children")>
        Public Property Children As List(Of Child)

    End Class
#End Region

#Region " Classroom "
    Public Class Classroom
        <JsonProperty("classroom_id")>
        Public Property ClassroomId As Integer = -1

        <JsonProperty("classroom_name")>
        Public Property ClassroomName As String = ""

        ''' <summary>
        ''' Declared Double, so a fractional ratio such as 4.5 keeps its fraction.
        ''' </summary>
        <JsonProperty("child_teacher_ratio")>
        Public Property ChildTeacherRatio As Double = -1

        <JsonProperty("max_children")>
        Public Property MaxChildren As Integer = -1

        <JsonProperty("in_minute")>
        Public Property InMinute As Integer = -1

        <JsonProperty("out_minute")>
        Public Property OutMinute As Integer = -1

    End Class
#End Region


#Region " Person "
    Public Class Person

        <JsonProperty("person_id")>
        Public Property PersonId As Integer = -1

        <JsonProperty("person_global_id")>
        Public Property PersonGlobalId As String = ""

        <JsonProperty("first_name")>
        Public Property FirstName As String = ""

        <JsonProperty("middle_initial")>
        Public Property MiddleInitial As String = ""

        <JsonProperty("last_name")>
        Public Property LastName As String = ""

        <JsonProperty("gender")>
        Public Property Gender As String = ""

        ''' <summary>
        ''' Nullable, so a missing or null "date_of_birth" stays Nothing instead of becoming a
        ''' default date.
        ''' </summary>
        <JsonProperty("date_of_birth")>
        Public Property DateOfBirth As Date? = Nothing

        <JsonProperty("email")>
        Public Property Email As String = ""

        <JsonProperty("sort_order")>
        Public Property SortOrder As Integer = -1

        ''' <summary>
        ''' Addresses and Phones also stay Nothing when their keys are absent.
        ''' </summary>
        <JsonProperty("addresses")>
        Public Property Addresses As List(Of Address)

        <JsonProperty("phones")>
        Public Property Phones As List(Of Phone)

    End Class
#End Region

#Region " Address "
    Public Class Address
        <JsonProperty("address1")>
        Public Property Address1 As String = ""

        <JsonProperty("address2")>
        Public Property Address2 As String = ""

        <JsonProperty("city")>
        Public Property City As String = ""

        <JsonProperty("region")>
        Public Property Region As String = ""

        <JsonProperty("postal_code")>
        Public Property PostalCode As String = ""

        <JsonProperty("is_mailing")>
        Public Property IsMailing As Boolean = False

        <JsonProperty("is_primary_physical")>
        Public Property IsPrimaryPhysical As Boolean = False

        <JsonProperty("sort_order")>
        Public Property SortOrder As Integer = -1

    End Class
#End Region

#Region " Phone "
    ''' <summary>
    ''' Area code and number are separate strings, so digits such as leading zeros are kept exactly
    ''' as sent.
    ''' </summary>
    Public Class Phone
        <JsonProperty("type")>
        Public Property Type As String = ""

        <JsonProperty("area_code")>
        Public Property AreaCode As String = ""

        <JsonProperty("phone")>
        Public Property Phone As String = ""

        <JsonProperty("sort_order")>
        Public Property SortOrder As Integer = -1

    End Class
#End Region

#Region " Child "
    ''' <summary>
    ''' Adds school, classroom and enrollment fields on top of every Person field, so a child's JSON
    ''' object also accepts person_id, the name keys, addresses and phones.
    ''' </summary>
    Public Class Child
        Inherits Person

        <JsonProperty("child_school_id")>
        Public Property ChildSchoolId As Integer = -1

        ''' <summary>
        ''' Each entry is a Relationships, itself a Person, so the related person's own details
        ''' arrive together with the relationship flags.
        ''' </summary>
        <JsonProperty("relationships")>
        Public Property Relationships As List(Of Relationships)

        <JsonProperty("primary_classroom_id")>
        Public Property PrimaryClassroomId As Integer = -1

        <JsonProperty("enrollments")>
        Public Property Enrollments As List(Of Enrollment)

    End Class
#End Region

#Region " Relationships "
    ''' <summary>
    ''' Type is a plain string that is taken as sent. IsLivesWith, IsEmergency and IsPickup each
    ''' default to False when omitted.
    ''' </summary>
    Public Class Relationships
        Inherits Person

        <JsonProperty("type")>
        Public Property Type As String = ""

        <JsonProperty("is_lives_with")>
        Public Property IsLivesWith As Boolean = False

        <JsonProperty("is_emergency")>
        Public Property IsEmergency As Boolean = False

        <JsonProperty("is_pickup")>
        Public Property IsPickup As Boolean = False

    End Class
#End Region


End Namespace
