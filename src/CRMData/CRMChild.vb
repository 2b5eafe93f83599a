Imports Newtonsoft.Json

Namespace CRMData

    ''' <summary>
    '''     the details/status box of the Child information that handles the enrolled/expected dates and the wait-list dates and
    '''     info
    ''' </summary>
    Public Class CRMStatusDetails

        ''' <summary>
        '''     the date that the child was enrolled (this does NOT set the child status to active UNLESS they were never set as
        '''     enrolled
        '''     AND the wait list date was active)
        ''' </summary>
        <JsonProperty("enrolled_date")>
        Public Property EnrolledDate As String

        ''' <summary>
        '''     used as a default until we determine what this ACTUALLY does inside of processing because it could be either a
        '''     date
        '''     when the enrollment/expected enrollment occurs, or a date where they've gotten an enrollment before
        ''' </summary>
        <JsonProperty("enrolled_reason")>
        Public Property Type As CRMType

        ''' <summary>
        '''     the date that the client can 'expect' to see the child start childcare. This date does NOT make the child active,
        '''     but does
        '''     show up if the child is inactive and can be used with the enrolled_reason 'return'.
        ''' </summary>
        <JsonProperty("expected_start_date")>
        Public Property ExpectedStartDate As String

        ''' <summary>
        '''     the date that the child will be put on the wait list. If the wait_list date is AFTER today's date, it will make
        '''     the child
        '''     inactive with the status date of current date for cancelled.
        ''' </summary>
        <JsonProperty("wait_list_date")>
        Public Property WaitListDate As String

        ''' <summary>
        '''     this still isn't clear to me yet as to it's actual use other than a record of where the child was on the wait list.
        '''     it's
        '''     NOT a reason it seems for the child to be automatically taken off of the wait list and does NOT make the child
        '''     active.
        ''' </summary>
        <JsonProperty("wait_list_priority")>
        Public Property WaitListPriority As CRMType

    End Class

    ''' <summary>
    '''     the class that handles the Child information and what needs to be sent to the API system.
    '''     NOte that all dates probably need to be sent as actual zalnevel DateTime format which means you include the date and
    '''     also any times that need to be noted
    '''     this also means that time-zones will need to be sent as part of the return object.
    ''' </summary>
    Public Class CRMChild
        Inherits CRMPerson

        ''' <summary>
        '''     The preferred name of the child record
        ''' </summary>
        <JsonProperty("preferred_name")>
        Public Property PreferredName As String

        ''' <summary>
        '''     the indicator that the BirthDate (DOB) is fully correct, or is an estimate with only some of the values (month-year
        '''     for example)
        '''     filled in. False indicates this is an accurate DOB, True says that this needs an estimate notation to be shown
        ''' </summary>
        <JsonProperty("is_estimated_date_of_birth")>
        Public Property IsEstimatedDateOfBirth As Boolean

        ''' <summary>
        ''' Nullable, so a missing or null "system_date" stays Nothing instead of becoming
        ''' Date.MinValue. Check HasValue before reading it. This differs from the dates in
        ''' CRMStatusDetails, which are plain strings.
        ''' </summary>
        <JsonProperty("system_date")>
        Public Property SystemDate As Date? = Nothing

        ''' <summary>
        ''' The child's own notes. These are separate from the family-level Comments on
        ''' CRMPendingExport, even though both use the "comments" key at different levels.
        ''' </summary>
        <JsonProperty("comments")>
        Public Property Comments As String

        ''' <summary>
        '''     Status of the child
        ''' </summary>
        <JsonProperty("status")>
        Public Property Status As CRMType

        ''' <summary>
        ''' Nothing when the JSON has no "status_details", so check it before reading the dates
        ''' inside. Those dates are plain strings and are not parsed.
        ''' </summary>
        <JsonProperty("status_details")>
        Public Property StatusDetails As CRMStatusDetails

        ''' <summary>
        '''     the display used to see if the child is a staffs children (not verified if this is automatic or manual)
        ''' </summary>
        <JsonProperty("is_child_of_staff")>
        Public Property IsChildOfStaff As Boolean

        ''' <summary>
        '''     the custom type 1 field (??) that shows the gender preference info "I just want safe and reliable care for my
        '''     child."
        ''' </summary>
        <JsonProperty("custom_type_1")>
        Public Property CustomType1 As CRMType

        ''' <summary>
        '''     the free-form entry of the child's prior likes (not all lines will be displayed without some paging/scrolling
        '''                                                     action)
        ''' </summary>
        <JsonProperty("prior_likes")>
        Public Property PriorLikes As String

        ''' <summary>
        '''     the free-form entry of the child's prior Dislikes (not all lines will be displayed without some paging/scrolling
        '''     action)
        ''' </summary>
        <JsonProperty("prior_dislikes")>
        Public Property PriorDislikes As String

        ''' <summary>
        '''     the free-form entry of the child's prior child-care situation (not all lines will be displayed without some
        '''     paging/scrolling
        '''     action)
        ''' </summary>
        <JsonProperty("prior_situation_comment")>
        Public Property PriorSituationComment As String

        ''' <summary>
        ''' A lookup like Status: an id plus a value/name pair, where the stored value may differ
        ''' from the visible name.
        ''' </summary>
        <JsonProperty("reason_for_change")>
        Public Property ReasonForChange As CRMType

        ''' <summary>
        '''     a select field (text) that shows if the child had prior childcare
        ''' </summary>
        <JsonProperty("prior_child_care")>
        Public Property PriorChildCare As String

        ''' <summary>
        '''     a select field (text) that shows the location of the child's prior childcare
        ''' </summary>
        <JsonProperty("prior_location")>
        Public Property PriorLocation As String

        ''' <summary>
        ''' The JSON key is "enrollments" while the property is EnrollmentsLink, so search the
        ''' payload by the key. This is Nothing when the key is absent.
        ''' </summary>
        <JsonProperty("enrollments")>
        Public Property EnrollmentsLink As List(Of CRMEnrollment)
    End Class

End Namespace
