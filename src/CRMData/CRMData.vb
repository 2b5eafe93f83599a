Imports Newtonsoft.Json
Namespace CRMData
''' <summary>
''' Authorization request body. Each JsonProperty fixes the wire name, so renaming a .NET property
''' does not change the JSON.
''' </summary>
Public Class CRMAuthorizationRequest
    ''' <summary>
    ''' Newtonsoft includes null properties by default, so any of these four fields left unset is
    ''' posted as JSON null unless the serializer settings say otherwise.
    ''' </summary>
    <JsonProperty("username")>
    Public Property Username As String
    <JsonProperty("password")>
    Public Property Password As String
    <JsonProperty("loginToken")>
    Public Property LoginToken As String
    <JsonProperty("refreshToken")>
    Public Property RefreshToken As String
End Class

''' <summary>
''' The response uses snake_case wire names (refresh_token, server_url), while the request uses
''' camelCase (refreshToken), so the two token properties map to different JSON keys.
''' </summary>
Public Class CRMAuthorizationResponse
    <JsonProperty("token")>
    Public Property Token As String
    <JsonProperty("refresh_token")>
    Public Property RefreshToken As String
    ''' <summary>
    ''' When "links" is absent from the JSON, Newtonsoft leaves this list as Nothing rather than
    ''' empty, so callers should check for Nothing before iterating.
    ''' </summary>
    <JsonProperty("links")>
    Public Property Links As List(Of CRMLinks)
    <JsonProperty("server_url")>
    Public Property ServerUrl As String
End Class


Public Class CRMLinks
    <JsonProperty("href")>
    Public Property Href As String
    <JsonProperty("rel")>
    Public Property Rel As String
    <JsonProperty("type")>
    Public Property Type As String
End Class

Public Class CRMSettingsResponse
    <JsonProperty("is_receive_enabled")>
    Public Property SyncEnabled As Boolean
    ''' <summary>
    ''' Nullable lets a JSON null or a missing last_sync_datetime deserialize to Nothing instead of
    ''' failing; the explicit "= Nothing" matches the default.
    ''' </summary>
    <JsonProperty("last_sync_datetime")>
    Public Property LastSyncDate As Nullable(Of DateTime) = Nothing
End Class

Public Class CRMExportData
    ''' <summary>
    ''' Id is a String here but Int32 on CRMEnrollment, CRMCenter and CRMEnrollmentStatus, so the
    ''' same "id" key carries different types across these classes.
    ''' </summary>
    <JsonProperty("id")>
    Public Property Id As String
    ''' <summary>
    ''' The initializer means a new instance posts integration_partner_id as 1 unless it is
    ''' assigned, and a missing field on deserialization also keeps 1.
    ''' </summary>
    <JsonProperty("integration_partner_id")>
    Public Property IntegrationPartnerId As Integer = 1
End Class

Public Class CRMPostData
    <JsonProperty("school_info")>
    Public Property SchoolInfo As SchoolInfo

    <JsonProperty("accounts")>
    Public Property Accounts As List(Of Account)

    <JsonProperty("classrooms")>
    Public Property Classrooms As List(Of Classroom)

    ''' <summary>
    ''' JsonIgnore keeps these counters out of the posted body; they exist only on the .NET side.
    ''' </summary>
    <JsonIgnore>
    Public Property TotalAccounts As Integer

    <JsonIgnore>
    Public Property GrandTotalAccounts As Integer = 0

    <JsonIgnore>
    Public Property TotalPayors As Integer

End Class

Public Class CRMEnrollment
    <JsonProperty("id")>
    Public Property Id As Int32
    <JsonProperty("links")>
    Public Property Links As List(Of CRMLinks)
End Class

Public Class CRMCenter
    <JsonProperty("id")>
    Public Property Id As Int32
    <JsonProperty("is_active")>
    Public Property IsActive As Boolean
    <JsonProperty("name")>
    Public Property Name As String
    <JsonProperty("code")>
    Public Property Code As String
    <JsonProperty("organization_id")>
    Public Property OrganizationId As Int32
    ''' <summary>
    ''' The JSON key external_system_id binds to CRMLocationId, so searching the payload for the
    ''' property name will not find it.
    ''' </summary>
    <JsonProperty("external_system_id")>
    Public Property CRMLocationId As String
End Class

Public Class CRMEnrollmentStatus
    <JsonProperty("id")>
    Public Property Id As Int32
    <JsonProperty("name")>
    Public Property Name As String
    <JsonProperty("code")>
    Public Property Code As String
    <JsonProperty("child_only")>
    Public Property IsChildOnly As Boolean
    ''' <summary>
    ''' Int32, so sorting by this value orders numerically.
    ''' </summary>
    <JsonProperty("order")>
    Public Property SortOrder As Int32
    <JsonProperty("is_archive")>
    Public Property IsArchive As Boolean
End Class

Public Class CRMEnrollmentStatusReason
    <JsonProperty("id")>
    Public Property Id As Integer
    <JsonProperty("value")>
    Public Property Value As String
    ''' <summary>
    ''' A string here, unlike the Int32 order in CRMEnrollmentStatus, so comparing values as text
    ''' puts "10" before "2".
    ''' </summary>
    <JsonProperty("order")>
    Public Property SortOrder As String
End Class

End Namespace
