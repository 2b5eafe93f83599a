''' <summary>
''' Context for CRM error messages: the last CRM url called and the key values of the school being worked on.
''' </summary>
Public NotInheritable Class ErrorHelper

    Public Shared Property Url As String = String.Empty

    ''' <summary>
    ''' One line per value that is known; empty values and a centre id below 0 are left out.
    ''' </summary>
    Public Shared Function GetAdditionalInfo(ByVal schoolId As Integer, ByVal crmLocationId As String, ByVal crmOrganizationId As String, ByVal userName As String, ByVal crmCenterId As Integer?) As String
        Dim info As New System.Text.StringBuilder
        info.AppendLine(String.Format("School ID: {0}", schoolId))
        If Not String.IsNullOrEmpty(crmLocationId) Then info.AppendLine(String.Format("CRM Location ID: {0}", crmLocationId))
        If Not String.IsNullOrEmpty(crmOrganizationId) Then info.AppendLine(String.Format("CRM Organization ID: {0}", crmOrganizationId))
        If crmCenterId.HasValue AndAlso crmCenterId.Value >= 0 Then info.AppendLine(String.Format("CRM Center ID: {0}", crmCenterId.Value))
        If Not String.IsNullOrEmpty(userName) Then info.AppendLine(String.Format("User: {0}", userName))
        If Not String.IsNullOrEmpty(Url) Then info.AppendLine(String.Format("Last CRM url: {0}", Url))
        Return info.ToString
    End Function

End Class
