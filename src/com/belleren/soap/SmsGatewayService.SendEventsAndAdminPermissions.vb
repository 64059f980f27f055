' Client-side proxy for a SOAP web service. It declares a completion event for each asynchronous
' operation and implements three administrative permission calls: get, set and fix a user's
' permission for a product. Each call is offered three ways that share one wire operation name and
' one argument order: blocking (Invoke), Begin/End (BeginInvoke/EndInvoke) and event-based
' (InvokeAsync plus a completion callback that raises the matching event). In the event-based
' path, a lazily created callback delegate is passed to InvokeAsync. When the call finishes, that
' delegate wraps the results and raises the Completed event.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' In the event-based pattern used below, each Completed event is raised from a private
        ''' On...OperationCompleted callback. InvokeAsync posts that callback through the
        ''' synchronization context captured when the call started, so handlers can run on the
        ''' calling UI thread.
        ''' </summary>
        Public Event CreateSubUserWithCreditsCompleted As CreateSubUserWithCreditsCompletedEventHandler
        
        Public Event CreateSubUserCompleted As CreateSubUserCompletedEventHandler
        
        Public Event DeleteSubUserCompleted As DeleteSubUserCompletedEventHandler
        
        Public Event ListSubAccountsCompleted As ListSubAccountsCompletedEventHandler
        
        Public Event SubAccountCreditsAvailableCompleted As SubAccountCreditsAvailableCompletedEventHandler
        
        Public Event SubAccountGetUserAccountNameCompleted As SubAccountGetUserAccountNameCompletedEventHandler
        
        Public Event CreditsAvailableCompleted As CreditsAvailableCompletedEventHandler
        
        Public Event SendEmailCompleted As SendEmailCompletedEventHandler
        
        Public Event SendPersonalizedEmailCompleted As SendPersonalizedEmailCompletedEventHandler
        
        Public Event SendMultiPersonalizedMultiDestinationEmailCompleted As SendMultiPersonalizedMultiDestinationEmailCompletedEventHandler
        
        Public Event SendSmsMultiDestinationMTCompleted As SendSmsMultiDestinationMTCompletedEventHandler
        
        Public Event SendSmsMultiDestinationCompleted As SendSmsMultiDestinationCompletedEventHandler
        
        Public Event QueuePersonalizedMultiDestinationCompleted As QueuePersonalizedMultiDestinationCompletedEventHandler
        
        Public Event QueueMultiPersonalizedMultiDestinationCompleted As QueueMultiPersonalizedMultiDestinationCompletedEventHandler
        
        Public Event new_QueueMultiPersonalizedMultiDestinationCompleted As new_QueueMultiPersonalizedMultiDestinationCompletedEventHandler
        
        Public Event SendPersonalizedMultiDestinationCompleted As SendPersonalizedMultiDestinationCompletedEventHandler
        
        Public Event SendMultiPersonalizedMultiDestinationCompleted As SendMultiPersonalizedMultiDestinationCompletedEventHandler
        
        Public Event QueueSmsMultiDestinationCompleted As QueueSmsMultiDestinationCompletedEventHandler
        
        Public Event SendSmsFromCompleted As SendSmsFromCompletedEventHandler
        
        Public Event SendSmsUnicodeCompleted As SendSmsUnicodeCompletedEventHandler
        
        Public Event SendSmsCompleted As SendSmsCompletedEventHandler
        
        Public Event SendSmsWithGatewayCompleted As SendSmsWithGatewayCompletedEventHandler
        
        Public Event SendCDMASmsCompleted As SendCDMASmsCompletedEventHandler
        
        Public Event SendSmsWithWapPushCompleted As SendSmsWithWapPushCompletedEventHandler
        
        Public Event SendMTSmsWithWapPushCompleted As SendMTSmsWithWapPushCompletedEventHandler
        
        Public Event SendMTSmsCompleted As SendMTSmsCompletedEventHandler
        
        Public Event SendSmsAVMultiDestinationCompleted As SendSmsAVMultiDestinationCompletedEventHandler
        
        Public Event SendMMSCompleted As SendMMSCompletedEventHandler
        
        Public Event SendMultiPersonalizedSAVMultiDestinationCompleted As SendMultiPersonalizedSAVMultiDestinationCompletedEventHandler
        
        Public Event SendSAVCompleted As SendSAVCompletedEventHandler
        
        Public Event DecryptSAVCompleted As DecryptSAVCompletedEventHandler
        
        Public Event GetTotalCreditsUsedCompleted As GetTotalCreditsUsedCompletedEventHandler
        
        Public Event QueueSmsFromCompleted As QueueSmsFromCompletedEventHandler
        
        Public Event SendSmsManualCompleted As SendSmsManualCompletedEventHandler
        
        Public Event makeCallFromCompleted As makeCallFromCompletedEventHandler
        
        Public Event GetUsersContactNumCompleted As GetUsersContactNumCompletedEventHandler
        
        ''' <summary>
        ''' The empty action string and RPC style make the request an RPC-encoded SOAP call. The
        ''' request and response elements use different namespaces, and the return value is read
        ''' from the element named by the SoapElement attribute on the return type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminGetUserPermission(ByVal user As String, ByVal product As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminGetUserPermissionReturn")> Boolean
            ' Invoke serializes the array positionally, so its order must match the parameter
            ' order. The call blocks until the response arrives, and a SOAP fault surfaces as an
            ' exception. There are no ByRef parameters, so the return value is the array's only
            ' element.
            Dim results() As Object = Me.Invoke("AdminGetUserPermission", New Object() {user, product, soapAdmin, soapAdminPassword})
            ' CType unboxes the deserialized return value. The proxy layer has already typed it as
            ' Boolean from the method signature.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This starts the same call without blocking. The callback fires when the call completes,
        ''' and asyncState is handed back through IAsyncResult.AsyncState. Every Begin call should
        ''' be paired with EndAdminGetUserPermission to collect the result or the error.
        ''' </summary>
        Public Function BeginAdminGetUserPermission(ByVal user As String, ByVal product As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminGetUserPermission", New Object() {user, product, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminGetUserPermission(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke waits if the call is still running. Any exception raised during the call
            ' is rethrown here, so callers must handle errors at this point rather than in Begin.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub AdminGetUserPermissionAsync(ByVal user As String, ByVal product As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' This overload passes Nothing as userState, so completion handlers get no
            ' caller-supplied token for telling concurrent calls apart.
            Me.AdminGetUserPermissionAsync(user, product, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
        Public Overloads Sub AdminGetUserPermissionAsync(ByVal user As String, ByVal product As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' The callback delegate is created on first use and stored. Later calls reuse it
            ' instead of allocating a new delegate each time.
            If (Me.AdminGetUserPermissionOperationCompleted Is Nothing) Then
                Me.AdminGetUserPermissionOperationCompleted = AddressOf Me.OnAdminGetUserPermissionOperationCompleted
            End If
            ' InvokeAsync returns immediately. userState is the key for CancelAsync, and it comes
            ' back in the completed arguments.
            Me.InvokeAsync("AdminGetUserPermission", New Object() {user, product, soapAdmin, soapAdminPassword}, Me.AdminGetUserPermissionOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminGetUserPermissionOperationCompleted(ByVal arg As Object)
            ' Testing the event's backing field skips building the arguments object when no
            ' handler is attached. In that case the result of the call is simply dropped.
            If (Not (Me.AdminGetUserPermissionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array, Error, Cancelled flag and UserState are forwarded
                ' unchanged. The typed event-args class is responsible for extracting the Boolean
                ' from Results.
                RaiseEvent AdminGetUserPermissionCompleted(Me, New AdminGetUserPermissionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes one more argument than the get call, the Boolean permission to apply, and
        ''' returns an Integer. The meaning of that integer is defined by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminSetUserPermission(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminSetUserPermissionReturn")> Integer
            ' The permission flag sits third, between product and the admin credentials.
            ' Reordering the array would silently send values under the wrong parameters.
            Dim results() As Object = Me.Invoke("AdminSetUserPermission", New Object() {user, product, permission, soapAdmin, soapAdminPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAdminSetUserPermission(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same arguments and order as the blocking call. The returned IAsyncResult must be
            ' passed to EndAdminSetUserPermission.
            Return Me.BeginInvoke("AdminSetUserPermission", New Object() {user, product, permission, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminSetUserPermission(ByVal asyncResult As System.IAsyncResult) As Integer
            ' This rethrows any error from the call and converts the single returned value to
            ' Integer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminSetUserPermissionAsync(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' Forwards to the full overload with a Nothing userState.
            Me.AdminSetUserPermissionAsync(user, product, permission, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
        Public Overloads Sub AdminSetUserPermissionAsync(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' Same lazy, one-time delegate setup as the get operation, kept in this operation's
            ' own field.
            If (Me.AdminSetUserPermissionOperationCompleted Is Nothing) Then
                Me.AdminSetUserPermissionOperationCompleted = AddressOf Me.OnAdminSetUserPermissionOperationCompleted
            End If
            ' The arguments are sent in the same positional order as the synchronous call.
            Me.InvokeAsync("AdminSetUserPermission", New Object() {user, product, permission, soapAdmin, soapAdminPassword}, Me.AdminSetUserPermissionOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminSetUserPermissionOperationCompleted(ByVal arg As Object)
            ' The event is raised only when at least one handler is subscribed. Otherwise the
            ' completion is ignored.
            If (Not (Me.AdminSetUserPermissionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminSetUserPermissionCompleted(Me, New AdminSetUserPermissionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The signature and argument layout are identical to AdminSetUserPermission, but the call
        ''' targets a different server operation name. Any difference in behaviour comes from the
        ''' server, not from this proxy.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminFixUserPermission(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminFixUserPermissionReturn")> Integer
            ' The arguments follow the same positional order as the set call: user, product,
            ' permission, then the admin credentials.
            Dim results() As Object = Me.Invoke("AdminFixUserPermission", New Object() {user, product, permission, soapAdmin, soapAdminPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAdminFixUserPermission(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin half of the call. Collect the result with EndAdminFixUserPermission.
            Return Me.BeginInvoke("AdminFixUserPermission", New Object() {user, product, permission, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminFixUserPermission(ByVal asyncResult As System.IAsyncResult) As Integer
            ' This blocks until completion if needed, rethrows any call error and returns the
            ' server's Integer result.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminFixUserPermissionAsync(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' Supplies Nothing as userState and defers to the overload that accepts a state
            ' object.
            Me.AdminFixUserPermissionAsync(user, product, permission, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
    End Class
    
End Namespace
