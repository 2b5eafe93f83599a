Imports System.Web

Namespace Support.Services

    ''' <summary>
    ''' Factory for accessing the proxy created for the ZalnevelCRM Service.
    ''' </summary>
    Public Class ZalnevelCRMServiceFactory

#Region " Service Proxy "

        ''' <summary>
        ''' Creates a WaitList service proxy bound to the configured service URL.
        ''' </summary>
        ''' <remarks>When no URL is cached yet, it is loaded from the default options.</remarks>
        ''' <returns>ZalnevelCRMWebService: a web service proxy bound to the configured URL</returns>
        Public Shared Function GeneratorWaitListServiceProxy() As ZalnevelCRMWebService

            Dim proxy As New ZalnevelCRMWebService

            ' The URL is cached in a shared field. Later calls reuse it without reading the
            ' options again.
            If ZalnevelCRMServiceUrl Is Nothing OrElse ZalnevelCRMServiceUrl.Trim().Length = 0 Then
                ZalnevelCRMServiceUrl = Global.TelmeTia.Support.OptionsDefault.Load_Value_ByDescription("ZalnevelCRMServiceURL")
                ' A blank loaded value leaves the field blank, so the next call retries the
                ' options lookup.
                If ZalnevelCRMServiceUrl Is Nothing OrElse ZalnevelCRMServiceUrl.Trim().Length = 0 Then
                    Throw New System.ArgumentException("Zalnevel CRM Service URL not found")
                End If
            End If

            ' Each call returns a new proxy; only the URL is shared.
            proxy.Url = ZalnevelCRMServiceUrl

            Return proxy

        End Function

        ''' <summary>
        ''' Cached service URL, loaded from the default options when empty.
        ''' </summary>
        Public Shared ZalnevelCRMServiceUrl As String

#End Region

    End Class

End Namespace
