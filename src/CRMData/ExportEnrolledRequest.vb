' Maps one enrollment record from JSON through Newtonsoft attributes: its id, the child it belongs
' to, a center and a schedule.
Imports Newtonsoft.Json

Namespace CRMData
    Public Class CRMEnrollments
        <JsonProperty("id")>
        Public Property Id As Integer

        <JsonProperty("child")>
        Public Property Child As CRMEnrollmentChild

        <JsonProperty("center")>
        Public Property Center As CRMEnrollmentCenter

        <JsonProperty("schedule")>
        Public Property Schedule As CRMSchedule
    End Class

    ''' <summary>
    ''' Maps only the child's id, so any other fields in the nested child JSON are not kept on this
    ''' object.
    ''' </summary>
    Public Class CRMEnrollmentChild
        <JsonProperty("id")>
        Public Property Id As Integer
    End Class

End Namespace
