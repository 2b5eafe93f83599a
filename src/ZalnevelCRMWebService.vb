' Client-side proxy that calls a remote SOAP web service over HTTP. It exposes eight operations
' for login, location mapping, family lookup, enrollment posting and data export, and each one can
' be called in three ways. The first is a blocking call through Invoke. The second is a Begin/End
' pair built on IAsyncResult, where the End call returns the result. The third is an event-based
' Async method: it lazily caches a SendOrPostCallback in a private field, starts InvokeAsync, and
' later raises the matching Completed event from the cached On...OperationCompleted handler. The
' SoapHttpClientProtocol base class does all serialization, transport and tracking of pending
' operations, and the Url set in the constructor applies to every call.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' The binding namespace here and the SoapDocumentMethod attributes below make up the wire
''' contract, so element names, namespaces and action strings must match what the server expects
''' exactly. DebuggerStepThrough makes the debugger step over these members instead of into them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.0.30319.1"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="ZalnevelCRMWebServiceSoap", [Namespace]:="http://zalnevel.com/")>  _
Public Class ZalnevelCRMWebService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Each of these delegate fields stays Nothing until the first event-based Async call for its
    ''' operation, which fills it. Later calls reuse the same delegate, so starting many operations
    ''' does not allocate a new callback each time.
    ''' </summary>
    Private AuthenticateWithLoginOperationCompleted As System.Threading.SendOrPostCallback
    
    Private AuthenticateWithLoginByIDOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GetLoacationMappingByIntegrationIDOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GetFamilyByCRMLocationIDOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GetFamilyByCrmLocationIdV2OperationCompleted As System.Threading.SendOrPostCallback
    
    Private PostEnrollmentOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GetStatsDataOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GetBamCRMIntegrationIDCrossReferenceOperationCompleted As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Sub New()
        ' The base constructor sets up the HTTP and SOAP client state before Url is assigned.
        MyBase.New
        ' The default endpoint is a local development address, so callers targeting any other
        ' server must set Url after construction and before the first call.
        Me.Url = "http://localhost:51906/ZalnevelCRMWebService.asmx"
    End Sub
    
    '''<remarks/>
    Public Event AuthenticateWithLoginCompleted As AuthenticateWithLoginCompletedEventHandler
    
    '''<remarks/>
    Public Event AuthenticateWithLoginByIDCompleted As AuthenticateWithLoginByIDCompletedEventHandler
    
    '''<remarks/>
    Public Event GetLoacationMappingByIntegrationIDCompleted As GetLoacationMappingByIntegrationIDCompletedEventHandler
    
    '''<remarks/>
    Public Event GetFamilyByCRMLocationIDCompleted As GetFamilyByCRMLocationIDCompletedEventHandler
    
    '''<remarks/>
    Public Event GetFamilyByCrmLocationIdV2Completed As GetFamilyByCrmLocationIdV2CompletedEventHandler
    
    '''<remarks/>
    Public Event PostEnrollmentCompleted As PostEnrollmentCompletedEventHandler
    
    '''<remarks/>
    Public Event GetStatsDataCompleted As GetStatsDataCompletedEventHandler
    
    '''<remarks/>
    Public Event GetBamCRMIntegrationIDCrossReferenceCompleted As GetBamCRMIntegrationIDCrossReferenceCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/AuthenticateWithLogin", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function AuthenticateWithLogin(ByVal username As String, ByVal password As String) As String
        ' Invoke finds this method by name through reflection and reads its SOAP attribute to
        ' build the request, so the string must equal this method's own name. The array must list
        ' the arguments in signature order. A SOAP fault from the server surfaces here as an
        ' exception.
        Dim results() As Object = Me.Invoke("AuthenticateWithLogin", New Object() {username, password})
        ' results(0) holds the single return value of the response. Option Strict requires the
        ' explicit CType, and a nil response element comes back as Nothing.
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginAuthenticateWithLogin(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The IAsyncResult returned here must later be passed to EndAuthenticateWithLogin to get
        ' the string result and to surface any error raised during the call.
        Return Me.BeginInvoke("AuthenticateWithLogin", New Object() {username, password}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndAuthenticateWithLogin(ByVal asyncResult As System.IAsyncResult) As String
        ' EndInvoke waits if the call is still running and rethrows any failure, so results(0) is
        ' reached only on success.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub AuthenticateWithLoginAsync(ByVal username As String, ByVal password As String)
        ' Passing Nothing as userState means this particular call cannot be singled out later
        ' through CancelAsync.
        Me.AuthenticateWithLoginAsync(username, password, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub AuthenticateWithLoginAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
        ' The completion delegate is created once and then reused, as described for the fields
        ' above.
        If (Me.AuthenticateWithLoginOperationCompleted Is Nothing) Then
            Me.AuthenticateWithLoginOperationCompleted = AddressOf Me.OnAuthenticateWithLoginOperationCompleted
        End If
        ' The base class tracks pending event-based calls by userState, so a non-Nothing userState
        ' should be unique among the operations still running. The callback runs through the
        ' synchronization context captured here; on a UI thread, that means the UI thread.
        Me.InvokeAsync("AuthenticateWithLogin", New Object() {username, password}, Me.AuthenticateWithLoginOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' The callback is passed an InvokeCompletedEventArgs boxed as Object, carrying the results,
    ''' the error, the cancelled flag and the caller's userState.
    ''' </summary>
    Private Sub OnAuthenticateWithLoginOperationCompleted(ByVal arg As Object)
        ' AuthenticateWithLoginCompletedEvent is the hidden backing delegate that VB creates for
        ' the event. Testing it skips the cast and the allocation of event arguments when no
        ' handler is attached.
        If (Not (Me.AuthenticateWithLoginCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The four values are forwarded unchanged, so subscribers must check Error and
            ' Cancelled themselves before they use the result.
            RaiseEvent AuthenticateWithLoginCompleted(Me, New AuthenticateWithLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/AuthenticateWithLoginByID", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function AuthenticateWithLoginByID(ByVal IntegrationID As String) As String
        ' Same single-string-in, string-out shape as AuthenticateWithLogin, but the one-element
        ' array carries only the integration ID.
        Dim results() As Object = Me.Invoke("AuthenticateWithLoginByID", New Object() {IntegrationID})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginAuthenticateWithLoginByID(ByVal IntegrationID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("AuthenticateWithLoginByID", New Object() {IntegrationID}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndAuthenticateWithLoginByID(ByVal asyncResult As System.IAsyncResult) As String
        ' As with the other End methods, any failure is rethrown here instead of being returned as
        ' a value.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub AuthenticateWithLoginByIDAsync(ByVal IntegrationID As String)
        Me.AuthenticateWithLoginByIDAsync(IntegrationID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub AuthenticateWithLoginByIDAsync(ByVal IntegrationID As String, ByVal userState As Object)
        If (Me.AuthenticateWithLoginByIDOperationCompleted Is Nothing) Then
            Me.AuthenticateWithLoginByIDOperationCompleted = AddressOf Me.OnAuthenticateWithLoginByIDOperationCompleted
        End If
        ' With only IntegrationID in the argument array, the request element carries a single
        ' child value.
        Me.InvokeAsync("AuthenticateWithLoginByID", New Object() {IntegrationID}, Me.AuthenticateWithLoginByIDOperationCompleted, userState)
    End Sub
    
    Private Sub OnAuthenticateWithLoginByIDOperationCompleted(ByVal arg As Object)
        ' The handler does nothing when no subscriber is attached to
        ' AuthenticateWithLoginByIDCompleted.
        If (Not (Me.AuthenticateWithLoginByIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent AuthenticateWithLoginByIDCompleted(Me, New AuthenticateWithLoginByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/GetLoacationMappingByIntegrationID", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetLoacationMappingByIntegrationID(ByVal integrationID As String) As String
        ' The operation name string, the SOAP action in the attribute and this method's name must
        ' stay identical as written; changing one of them alone breaks the reflection lookup or
        ' the server dispatch.
        Dim results() As Object = Me.Invoke("GetLoacationMappingByIntegrationID", New Object() {integrationID})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginGetLoacationMappingByIntegrationID(ByVal integrationID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetLoacationMappingByIntegrationID", New Object() {integrationID}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetLoacationMappingByIntegrationID(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetLoacationMappingByIntegrationIDAsync(ByVal integrationID As String)
        Me.GetLoacationMappingByIntegrationIDAsync(integrationID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetLoacationMappingByIntegrationIDAsync(ByVal integrationID As String, ByVal userState As Object)
        If (Me.GetLoacationMappingByIntegrationIDOperationCompleted Is Nothing) Then
            Me.GetLoacationMappingByIntegrationIDOperationCompleted = AddressOf Me.OnGetLoacationMappingByIntegrationIDOperationCompleted
        End If
        ' The request carries one argument, and the result arrives as a string through
        ' GetLoacationMappingByIntegrationIDCompleted.
        Me.InvokeAsync("GetLoacationMappingByIntegrationID", New Object() {integrationID}, Me.GetLoacationMappingByIntegrationIDOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetLoacationMappingByIntegrationIDOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetLoacationMappingByIntegrationIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The event is raised with this proxy as sender, so one handler can serve several
            ' proxy instances.
            RaiseEvent GetLoacationMappingByIntegrationIDCompleted(Me, New GetLoacationMappingByIntegrationIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/GetFamilyByCRMLocationID", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetFamilyByCRMLocationID(ByVal IntegrationID As String, ByVal CRMLocationID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Because of the base64Binary data type on the return element, the serializer decodes the
        ' response text into bytes, and results(0) already holds a Byte array when it reaches this
        ' cast.
        Dim results() As Object = Me.Invoke("GetFamilyByCRMLocationID", New Object() {IntegrationID, CRMLocationID})
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Function BeginGetFamilyByCRMLocationID(ByVal IntegrationID As String, ByVal CRMLocationID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Two string arguments are sent in the order IntegrationID, then CRMLocationID, matching
        ' the server's parameter order.
        Return Me.BeginInvoke("GetFamilyByCRMLocationID", New Object() {IntegrationID, CRMLocationID}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetFamilyByCRMLocationID(ByVal asyncResult As System.IAsyncResult) As Byte()
        Dim results() As Object = Me.EndInvoke(asyncResult)
        ' An empty response element can come back as Nothing, so callers should test the array
        ' before reading it.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetFamilyByCRMLocationIDAsync(ByVal IntegrationID As String, ByVal CRMLocationID As String)
        Me.GetFamilyByCRMLocationIDAsync(IntegrationID, CRMLocationID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetFamilyByCRMLocationIDAsync(ByVal IntegrationID As String, ByVal CRMLocationID As String, ByVal userState As Object)
        If (Me.GetFamilyByCRMLocationIDOperationCompleted Is Nothing) Then
            Me.GetFamilyByCRMLocationIDOperationCompleted = AddressOf Me.OnGetFamilyByCRMLocationIDOperationCompleted
        End If
        ' The argument order matches the synchronous call, and the result type is Byte array here
        ' as well.
        Me.InvokeAsync("GetFamilyByCRMLocationID", New Object() {IntegrationID, CRMLocationID}, Me.GetFamilyByCRMLocationIDOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetFamilyByCRMLocationIDOperationCompleted(ByVal arg As Object)
        ' The cast on the next line assumes the base class always delivers
        ' InvokeCompletedEventArgs, which it does for callbacks passed to InvokeAsync.
        If (Not (Me.GetFamilyByCRMLocationIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetFamilyByCRMLocationIDCompleted(Me, New GetFamilyByCRMLocationIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/GetFamilyByCrmLocationIdV2", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetFamilyByCrmLocationIdV2(ByVal integrationId As String, ByVal crmLocationId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' This is a separate server operation with its own SOAP action, not an overload of
        ' GetFamilyByCRMLocationID. It takes the same two string inputs and returns base64-decoded
        ' bytes the same way.
        Dim results() As Object = Me.Invoke("GetFamilyByCrmLocationIdV2", New Object() {integrationId, crmLocationId})
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Function BeginGetFamilyByCrmLocationIdV2(ByVal integrationId As String, ByVal crmLocationId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The action name includes the V2 suffix, so it routes to the second family lookup on the
        ' server.
        Return Me.BeginInvoke("GetFamilyByCrmLocationIdV2", New Object() {integrationId, crmLocationId}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetFamilyByCrmLocationIdV2(ByVal asyncResult As System.IAsyncResult) As Byte()
        Dim results() As Object = Me.EndInvoke(asyncResult)
        ' The Byte array cast relies on the base64Binary return attribute on the synchronous
        ' method.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetFamilyByCrmLocationIdV2Async(ByVal integrationId As String, ByVal crmLocationId As String)
        Me.GetFamilyByCrmLocationIdV2Async(integrationId, crmLocationId, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetFamilyByCrmLocationIdV2Async(ByVal integrationId As String, ByVal crmLocationId As String, ByVal userState As Object)
        If (Me.GetFamilyByCrmLocationIdV2OperationCompleted Is Nothing) Then
            Me.GetFamilyByCrmLocationIdV2OperationCompleted = AddressOf Me.OnGetFamilyByCrmLocationIdV2OperationCompleted
        End If
        ' The completion delegate for V2 is kept apart from the one for the first lookup, so the
        ' two events never receive each other's results.
        Me.InvokeAsync("GetFamilyByCrmLocationIdV2", New Object() {integrationId, crmLocationId}, Me.GetFamilyByCrmLocationIdV2OperationCompleted, userState)
    End Sub
    
    Private Sub OnGetFamilyByCrmLocationIdV2OperationCompleted(ByVal arg As Object)
        If (Not (Me.GetFamilyByCrmLocationIdV2CompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Subscribers to GetFamilyByCrmLocationIdV2Completed receive only V2 results.
            RaiseEvent GetFamilyByCrmLocationIdV2Completed(Me, New GetFamilyByCrmLocationIdV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/PostEnrollment", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function PostEnrollment(ByVal BamID As String, ByVal SchoolID As Integer, ByVal integrationID As String, ByVal crmChildrenInfo As String, ByVal SponsorInfo As String) As String
        ' The five arguments are boxed into the array in signature order, so SchoolID, an Integer,
        ' is serialized as an int element. Reordering the array would send values under the wrong
        ' element names.
        Dim results() As Object = Me.Invoke("PostEnrollment", New Object() {BamID, SchoolID, integrationID, crmChildrenInfo, SponsorInfo})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginPostEnrollment(ByVal BamID As String, ByVal SchoolID As Integer, ByVal integrationID As String, ByVal crmChildrenInfo As String, ByVal SponsorInfo As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The Begin form takes the same five values in the same order, followed by the callback
        ' and asyncState.
        Return Me.BeginInvoke("PostEnrollment", New Object() {BamID, SchoolID, integrationID, crmChildrenInfo, SponsorInfo}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndPostEnrollment(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub PostEnrollmentAsync(ByVal BamID As String, ByVal SchoolID As Integer, ByVal integrationID As String, ByVal crmChildrenInfo As String, ByVal SponsorInfo As String)
        ' Forwarding with Nothing userState leaves this enrollment call without a cancellation
        ' key.
        Me.PostEnrollmentAsync(BamID, SchoolID, integrationID, crmChildrenInfo, SponsorInfo, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub PostEnrollmentAsync(ByVal BamID As String, ByVal SchoolID As Integer, ByVal integrationID As String, ByVal crmChildrenInfo As String, ByVal SponsorInfo As String, ByVal userState As Object)
        If (Me.PostEnrollmentOperationCompleted Is Nothing) Then
            Me.PostEnrollmentOperationCompleted = AddressOf Me.OnPostEnrollmentOperationCompleted
        End If
        ' Only the argument order here matters on the wire; the userState never leaves the client.
        Me.InvokeAsync("PostEnrollment", New Object() {BamID, SchoolID, integrationID, crmChildrenInfo, SponsorInfo}, Me.PostEnrollmentOperationCompleted, userState)
    End Sub
    
    Private Sub OnPostEnrollmentOperationCompleted(ByVal arg As Object)
        If (Not (Me.PostEnrollmentCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The string result reaches subscribers through PostEnrollmentCompletedEventArgs
            ' together with any error raised during the call.
            RaiseEvent PostEnrollmentCompleted(Me, New PostEnrollmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/GetStatsData", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetStatsData() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' New Object(-1) {} has an upper bound of -1 and therefore zero elements, which is how a
        ' parameterless operation is invoked; the request element is sent with no children.
        Dim results() As Object = Me.Invoke("GetStatsData", New Object(-1) {})
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Function BeginGetStatsData(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The Begin form also sends the zero-length argument array, so only the callback and
        ' asyncState vary.
        Return Me.BeginInvoke("GetStatsData", New Object(-1) {}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetStatsData(ByVal asyncResult As System.IAsyncResult) As Byte()
        Dim results() As Object = Me.EndInvoke(asyncResult)
        ' The base64 response is returned as a decoded Byte array, or Nothing if the element is
        ' empty.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetStatsDataAsync()
        Me.GetStatsDataAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetStatsDataAsync(ByVal userState As Object)
        If (Me.GetStatsDataOperationCompleted Is Nothing) Then
            Me.GetStatsDataOperationCompleted = AddressOf Me.OnGetStatsDataOperationCompleted
        End If
        ' The Async overload with no parameters forwards Nothing, so only this overload lets a
        ' caller attach a userState.
        Me.InvokeAsync("GetStatsData", New Object(-1) {}, Me.GetStatsDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetStatsDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetStatsDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The event carries the decoded bytes, the error and the cancellation status of the
            ' statistics call.
            RaiseEvent GetStatsDataCompleted(Me, New GetStatsDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalnevel.com/GetBamCRMIntegrationIDCrossReference", RequestNamespace:="http://zalnevel.com/", ResponseNamespace:="http://zalnevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetBamCRMIntegrationIDCrossReference() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' Like GetStatsData, this takes no arguments and returns base64-decoded bytes, but it uses
        ' its own SOAP action.
        Dim results() As Object = Me.Invoke("GetBamCRMIntegrationIDCrossReference", New Object(-1) {})
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Function BeginGetBamCRMIntegrationIDCrossReference(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The operation name must stay in step with the method carrying the SOAP attribute, or
        ' BeginInvoke cannot find the call's metadata.
        Return Me.BeginInvoke("GetBamCRMIntegrationIDCrossReference", New Object(-1) {}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetBamCRMIntegrationIDCrossReference(ByVal asyncResult As System.IAsyncResult) As Byte()
        Dim results() As Object = Me.EndInvoke(asyncResult)
        ' Any failure from the cross-reference request is rethrown here.
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetBamCRMIntegrationIDCrossReferenceAsync()
        Me.GetBamCRMIntegrationIDCrossReferenceAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetBamCRMIntegrationIDCrossReferenceAsync(ByVal userState As Object)
        If (Me.GetBamCRMIntegrationIDCrossReferenceOperationCompleted Is Nothing) Then
            Me.GetBamCRMIntegrationIDCrossReferenceOperationCompleted = AddressOf Me.OnGetBamCRMIntegrationIDCrossReferenceOperationCompleted
        End If
        ' A zero-length argument array is sent here too, and the result arrives through
        ' GetBamCRMIntegrationIDCrossReferenceCompleted.
        Me.InvokeAsync("GetBamCRMIntegrationIDCrossReference", New Object(-1) {}, Me.GetBamCRMIntegrationIDCrossReferenceOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetBamCRMIntegrationIDCrossReferenceOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetBamCRMIntegrationIDCrossReferenceCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are passed through without inspection.
            RaiseEvent GetBamCRMIntegrationIDCrossReferenceCompleted(Me, New GetBamCRMIntegrationIDCrossReferenceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Shadows hides the base member while forwarding to it, so cancellation stays keyed on the
        ' same userState that was passed to an Async method. A cancelled operation then reports
        ' Cancelled in its Completed event.
        MyBase.CancelAsync(userState)
    End Sub
End Class
