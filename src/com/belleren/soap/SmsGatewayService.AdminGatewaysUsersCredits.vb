' Client-side calls to the administrative operations of an SMS gateway SOAP service. These cover
' user permissions, default and backup gateways per prefix, payment references, user creation,
' credits, sub-user parents and SMS replies. Each operation posts the same RPC-encoded request
' through the inherited SoapHttpClientProtocol in up to three shapes: a blocking call that returns
' the first result element, a Begin/End pair for the IAsyncResult pattern, and event-based Async
' overloads. The event-based path caches one callback delegate per operation and proxy instance,
' creates it on first use, and uses it to turn the base class's completion into the matching
' Completed event. Admin credentials travel as ordinary string parameters, so their position in
' each argument array is part of the request contract.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub AdminFixUserPermissionAsync(ByVal user As String, ByVal product As String, ByVal permission As Boolean, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' The completion delegate is created once per proxy instance and then reused by later
            ' async calls of this operation, so no new delegate is allocated per call.
            If (Me.AdminFixUserPermissionOperationCompleted Is Nothing) Then
                Me.AdminFixUserPermissionOperationCompleted = AddressOf Me.OnAdminFixUserPermissionOperationCompleted
            End If
            ' InvokeAsync returns at once. When the response, fault or cancellation arrives, the
            ' base class calls the cached delegate with an InvokeCompletedEventArgs, posted
            ' through the synchronization context captured here when one exists. userState comes
            ' back unchanged as the event's UserState.
            Me.InvokeAsync("AdminFixUserPermission", New Object() {user, product, permission, soapAdmin, soapAdminPassword}, Me.AdminFixUserPermissionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished async call of this operation, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnAdminFixUserPermissionOperationCompleted(ByVal arg As Object)
            ' Not applies to the whole Is test, so this checks that the event's backing field has
            ' at least one handler. With no subscriber, the outcome, including any error, is
            ' discarded without notice.
            If (Not (Me.AdminFixUserPermissionCompletedEvent) Is Nothing) Then
                ' The argument is the InvokeCompletedEventArgs that the base class passes to its
                ' callback. Results holds the response values, and Error, Cancelled and UserState
                ' describe how the call ended.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is handed to the operation-specific args class. Any typed
                ' result is read from it there, and the sender is this proxy, so one handler can
                ' serve several proxies.
                RaiseEvent AdminFixUserPermissionCompleted(Me, New AdminFixUserPermissionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminSetDefaultGateway(ByVal prefix As String, ByVal gateway As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminSetDefaultGatewayReturn")> Integer
            ' Invoke blocks until the response arrives. A SOAP fault surfaces as a SoapException
            ' and a transport failure as a WebException, so no integer is returned in those cases.
            ' The name string must equal this method's own name, because the base class finds the
            ' RPC attribute and parameter names through it.
            Dim results() As Object = Me.Invoke("AdminSetDefaultGateway", New Object() {prefix, gateway, soapAdmin, soapAdminPassword})
            ' Index 0 is the single return element named AdminSetDefaultGatewayReturn. CType
            ' converts it to Integer and throws InvalidCastException if the deserialized value
            ' cannot be converted.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminSetDefaultGateway(ByVal prefix As String, ByVal gateway As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking. The returned IAsyncResult must later be
            ' passed to EndAdminSetDefaultGateway, and asyncState comes back on that IAsyncResult
            ' for the caller's own use.
            Return Me.BeginInvoke("AdminSetDefaultGateway", New Object() {prefix, gateway, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminSetDefaultGateway(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits if the call has not finished yet and rethrows any fault or transport
            ' error, so failures of a Begin call appear here rather than at Begin.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as the blocking call: the first result element becomes the Integer
            ' return value.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminSetDefaultGatewayAsync(ByVal prefix As String, ByVal gateway As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' Passing Nothing as the token means CancelAsync cannot single this call out later.
            ' Callers that need to cancel or match completions should use the overload that takes
            ' userState.
            Me.AdminSetDefaultGatewayAsync(prefix, gateway, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminSetDefaultGatewayAsync(ByVal prefix As String, ByVal gateway As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' The delegate field stays Nothing until the first event-based call of this operation.
            If (Me.AdminSetDefaultGatewayOperationCompleted Is Nothing) Then
                Me.AdminSetDefaultGatewayOperationCompleted = AddressOf Me.OnAdminSetDefaultGatewayOperationCompleted
            End If
            ' While one call with a given non-Nothing token is still pending, starting another
            ' with the same token makes the base class throw. Concurrent calls therefore need
            ' distinct tokens.
            Me.InvokeAsync("AdminSetDefaultGateway", New Object() {prefix, gateway, soapAdmin, soapAdminPassword}, Me.AdminSetDefaultGatewayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class completion to AdminSetDefaultGatewayCompleted, with the same
        ''' structure as the other completion handlers here.
        ''' </summary>
        Private Sub OnAdminSetDefaultGatewayOperationCompleted(ByVal arg As Object)
            ' Skips building the event args entirely when nobody listens, so an error from this
            ' call is lost in that case.
            If (Not (Me.AdminSetDefaultGatewayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the Integer result through
                ' AdminSetDefaultGatewayCompletedEventArgs. They should check Error and Cancelled
                ' first, since Results is only meaningful for a successful call.
                RaiseEvent AdminSetDefaultGatewayCompleted(Me, New AdminSetDefaultGatewayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminGetDefaultGateway(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminGetDefaultGatewayReturn")> Integer
            ' The request carries only the prefix and credentials, one fewer value than the set
            ' operation. The positional order prefix, admin name, admin password must match the
            ' server's parameter order.
            Dim results() As Object = Me.Invoke("AdminGetDefaultGateway", New Object() {prefix, soapAdmin, soapAdminPassword})
            ' Reads the AdminGetDefaultGatewayReturn element and converts it to Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminGetDefaultGateway(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking start of the get request. Pair it with EndAdminGetDefaultGateway using
            ' the returned IAsyncResult.
            Return Me.BeginInvoke("AdminGetDefaultGateway", New Object() {prefix, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminGetDefaultGateway(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any error from the request and otherwise yields the response values for
            ' conversion.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminGetDefaultGatewayAsync(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' Convenience overload that sends no token, so completions cannot be told apart by
            ' UserState.
            Me.AdminGetDefaultGatewayAsync(prefix, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminGetDefaultGatewayAsync(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' Lazily creates the completion delegate, which is then reused for the life of this
            ' proxy.
            If (Me.AdminGetDefaultGatewayOperationCompleted Is Nothing) Then
                Me.AdminGetDefaultGatewayOperationCompleted = AddressOf Me.OnAdminGetDefaultGatewayOperationCompleted
            End If
            ' Queues the request. The result arrives later through
            ' AdminGetDefaultGatewayCompleted, never as a return value.
            Me.InvokeAsync("AdminGetDefaultGateway", New Object() {prefix, soapAdmin, soapAdminPassword}, Me.AdminGetDefaultGatewayOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminGetDefaultGatewayOperationCompleted(ByVal arg As Object)
            ' Completion is raised only when a handler is attached.
            If (Not (Me.AdminGetDefaultGatewayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the full Results array plus error, cancellation flag and
                ' token from the finished call.
                RaiseEvent AdminGetDefaultGatewayCompleted(Me, New AdminGetDefaultGatewayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminSwitchToBackupGateway(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminSwitchToBackupGatewayReturn")> Integer
            ' Takes the same three values as the get operation, but under a different operation
            ' name, which decides which server method runs. The Integer reply is read from
            ' AdminSwitchToBackupGatewayReturn.
            Dim results() As Object = Me.Invoke("AdminSwitchToBackupGateway", New Object() {prefix, soapAdmin, soapAdminPassword})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminSwitchToBackupGateway(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the switch request asynchronously. EndAdminSwitchToBackupGateway must receive
            ' this exact IAsyncResult.
            Return Me.BeginInvoke("AdminSwitchToBackupGateway", New Object() {prefix, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminSwitchToBackupGateway(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until completion if needed, then returns the response values or throws the
            ' call's error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminSwitchToBackupGatewayAsync(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' Delegates to the token-taking overload with Nothing as the token.
            Me.AdminSwitchToBackupGatewayAsync(prefix, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminSwitchToBackupGatewayAsync(ByVal prefix As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' The completion delegate for this operation is stored separately from the others, so
            ' each operation raises only its own event.
            If (Me.AdminSwitchToBackupGatewayOperationCompleted Is Nothing) Then
                Me.AdminSwitchToBackupGatewayOperationCompleted = AddressOf Me.OnAdminSwitchToBackupGatewayOperationCompleted
            End If
            ' Sends prefix, admin name and admin password in that order. The token is not part of
            ' the request.
            Me.InvokeAsync("AdminSwitchToBackupGateway", New Object() {prefix, soapAdmin, soapAdminPassword}, Me.AdminSwitchToBackupGatewayOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminSwitchToBackupGatewayOperationCompleted(ByVal arg As Object)
            ' No subscriber means the switch result is dropped silently.
            If (Not (Me.AdminSwitchToBackupGatewayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in AdminSwitchToBackupGatewayCompletedEventArgs for handlers.
                RaiseEvent AdminSwitchToBackupGatewayCompleted(Me, New AdminSwitchToBackupGatewayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminCreateBPayReference(ByVal username As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminCreateBPayReferenceReturn")> Integer
            ' Sends only a username and admin credentials. The Integer reply comes from the
            ' AdminCreateBPayReferenceReturn element.
            Dim results() As Object = Me.Invoke("AdminCreateBPayReference", New Object() {username, soapAdmin, soapAdminPassword})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminCreateBPayReference(ByVal username As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Asynchronous start. Complete it with EndAdminCreateBPayReference.
            Return Me.BeginInvoke("AdminCreateBPayReference", New Object() {username, soapAdmin, soapAdminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminCreateBPayReference(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Errors from the request surface here when the End call runs.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminCreateBPayReferenceAsync(ByVal username As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String)
            ' Sends no token, so this call cannot be cancelled individually by token.
            Me.AdminCreateBPayReferenceAsync(username, soapAdmin, soapAdminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminCreateBPayReferenceAsync(ByVal username As String, ByVal soapAdmin As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            ' First event-based call of this operation creates and caches its completion delegate.
            If (Me.AdminCreateBPayReferenceOperationCompleted Is Nothing) Then
                Me.AdminCreateBPayReferenceOperationCompleted = AddressOf Me.OnAdminCreateBPayReferenceOperationCompleted
            End If
            ' The username is the first value in the request, matching its first position in the
            ' synchronous signature.
            Me.InvokeAsync("AdminCreateBPayReference", New Object() {username, soapAdmin, soapAdminPassword}, Me.AdminCreateBPayReferenceOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminCreateBPayReferenceOperationCompleted(ByVal arg As Object)
            ' Raises the event only if handlers exist.
            If (Not (Me.AdminCreateBPayReferenceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the result from AdminCreateBPayReferenceCompletedEventArgs after
                ' checking Error.
                RaiseEvent AdminCreateBPayReferenceCompleted(Me, New AdminCreateBPayReferenceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminCreateNewUser(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal serial As String, ByVal referral As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminCreateNewUserReturn")> Integer
            ' All 24 values go out by position, so inserting or reordering a parameter shifts
            ' every later field on the server. Here userState is a plain string field of the user
            ' record, not an async token. Numeric-looking fields such as userLowLimit are sent as
            ' strings, with no client-side checks.
            Dim results() As Object = Me.Invoke("AdminCreateNewUser", New Object() {userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, serial, referral, adminName, adminPassword})
            ' The Integer reply is read from AdminCreateNewUserReturn.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminCreateNewUser(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal serial As String, ByVal referral As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same 24-value payload as the blocking call. callback and asyncState are not part of
            ' the request.
            Return Me.BeginInvoke("AdminCreateNewUser", New Object() {userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, serial, referral, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminCreateNewUser(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any fault from creating the user, otherwise returns the values for
            ' conversion.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminCreateNewUserAsync(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal serial As String, ByVal referral As String, ByVal adminName As String, ByVal adminPassword As String)
            ' Nothing fills the trailing token slot userState1. The string userState is still sent
            ' inside the request like any other field.
            Me.AdminCreateNewUserAsync(userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, serial, referral, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminCreateNewUserAsync(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal serial As String, ByVal referral As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState1 As Object)
            ' The completion delegate is shared by every AdminCreateNewUser async call on this
            ' proxy.
            If (Me.AdminCreateNewUserOperationCompleted Is Nothing) Then
                Me.AdminCreateNewUserOperationCompleted = AddressOf Me.OnAdminCreateNewUserOperationCompleted
            End If
            ' The token is the separate userState1 argument, because userState already names a
            ' string in the payload. Swapping the two would send the token object as a user field
            ' and return the string as UserState.
            Me.InvokeAsync("AdminCreateNewUser", New Object() {userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, serial, referral, adminName, adminPassword}, Me.AdminCreateNewUserOperationCompleted, userState1)
        End Sub
        
        Private Sub OnAdminCreateNewUserOperationCompleted(ByVal arg As Object)
            ' Event raised only when something is subscribed.
            If (Not (Me.AdminCreateNewUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState here is the userState1 token, not the user record's string field.
                RaiseEvent AdminCreateNewUserCompleted(Me, New AdminCreateNewUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAddCredits(ByVal username As String, ByVal credits As Integer, ByVal amount As Single, ByVal currency As String, ByVal type As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAddCreditsReturn")> Integer
            ' credits is an Integer while amount is a Single, which holds about seven significant
            ' digits. For example, 123456.78 is stored as 123456.78125, the nearest Single, before
            ' it is serialized.
            Dim results() As Object = Me.Invoke("AdminAddCredits", New Object() {username, credits, amount, currency, type, adminName, adminPassword})
            ' Converts the AdminAddCreditsReturn element to Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminAddCredits(ByVal username As String, ByVal credits As Integer, ByVal amount As Single, ByVal currency As String, ByVal type As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same seven-value payload, started without blocking. Pair it with EndAdminAddCredits.
            Return Me.BeginInvoke("AdminAddCredits", New Object() {username, credits, amount, currency, type, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminAddCredits(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for and rethrows any error from the credit request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminAddCreditsAsync(ByVal username As String, ByVal credits As Integer, ByVal amount As Single, ByVal currency As String, ByVal type As String, ByVal adminName As String, ByVal adminPassword As String)
            ' Sends no token. Use the next overload to identify or cancel the call.
            Me.AdminAddCreditsAsync(username, credits, amount, currency, type, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminAddCreditsAsync(ByVal username As String, ByVal credits As Integer, ByVal amount As Single, ByVal currency As String, ByVal type As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' Delegate is created on first use and reused afterwards.
            If (Me.AdminAddCreditsOperationCompleted Is Nothing) Then
                Me.AdminAddCreditsOperationCompleted = AddressOf Me.OnAdminAddCreditsOperationCompleted
            End If
            ' Because credits and amount are boxed into the object array, their types decide the
            ' SOAP types written for them, Integer and Single here.
            Me.InvokeAsync("AdminAddCredits", New Object() {username, credits, amount, currency, type, adminName, adminPassword}, Me.AdminAddCreditsOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminAddCreditsOperationCompleted(ByVal arg As Object)
            ' Skips notification when the event has no handlers.
            If (Not (Me.AdminAddCreditsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The credit result reaches handlers through AdminAddCreditsCompletedEventArgs.
                RaiseEvent AdminAddCreditsCompleted(Me, New AdminAddCreditsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAdoptSubUser(ByVal username As String, ByVal newParent As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAdoptSubUserReturn")> Integer
            ' Sends the username, the new parent and admin credentials in that order. Swapping the
            ' first two would re-parent the wrong account.
            Dim results() As Object = Me.Invoke("AdminAdoptSubUser", New Object() {username, newParent, adminName, adminPassword})
            ' Converts the AdminAdoptSubUserReturn element to Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminAdoptSubUser(ByVal username As String, ByVal newParent As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking start. Complete it with EndAdminAdoptSubUser.
            Return Me.BeginInvoke("AdminAdoptSubUser", New Object() {username, newParent, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminAdoptSubUser(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Surfaces any fault from the request when called.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminAdoptSubUserAsync(ByVal username As String, ByVal newParent As String, ByVal adminName As String, ByVal adminPassword As String)
            ' Passes Nothing as the token.
            Me.AdminAdoptSubUserAsync(username, newParent, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminAdoptSubUserAsync(ByVal username As String, ByVal newParent As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' Caches the completion delegate for this operation.
            If (Me.AdminAdoptSubUserOperationCompleted Is Nothing) Then
                Me.AdminAdoptSubUserOperationCompleted = AddressOf Me.OnAdminAdoptSubUserOperationCompleted
            End If
            ' Queues the request. The result comes back through AdminAdoptSubUserCompleted.
            Me.InvokeAsync("AdminAdoptSubUser", New Object() {username, newParent, adminName, adminPassword}, Me.AdminAdoptSubUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminAdoptSubUserOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a subscriber.
            If (Not (Me.AdminAdoptSubUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the Integer result through AdminAdoptSubUserCompletedEventArgs.
                RaiseEvent AdminAdoptSubUserCompleted(Me, New AdminAdoptSubUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAddSmsReplyCampaign(ByVal username As String, ByVal MSIDN As String, ByVal campaign As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAddSmsReplyCampaignReturn")> Integer
            ' MSIDN, campaign and credentials follow the username positionally, and the server
            ' receives each value under its parameter name. The reply is the Integer
            ' AdminAddSmsReplyCampaignReturn element.
            Dim results() As Object = Me.Invoke("AdminAddSmsReplyCampaign", New Object() {username, MSIDN, campaign, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminAddSmsReplyCampaign(ByVal username As String, ByVal MSIDN As String, ByVal campaign As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Asynchronous start of the campaign request. Pair it with
            ' EndAdminAddSmsReplyCampaign.
            Return Me.BeginInvoke("AdminAddSmsReplyCampaign", New Object() {username, MSIDN, campaign, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAdminAddSmsReplyCampaign(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any fault from the campaign request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdminAddSmsReplyCampaignAsync(ByVal username As String, ByVal MSIDN As String, ByVal campaign As String, ByVal adminName As String, ByVal adminPassword As String)
            ' Delegates with Nothing as the token.
            Me.AdminAddSmsReplyCampaignAsync(username, MSIDN, campaign, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdminAddSmsReplyCampaignAsync(ByVal username As String, ByVal MSIDN As String, ByVal campaign As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' Creates the campaign completion delegate once per proxy.
            If (Me.AdminAddSmsReplyCampaignOperationCompleted Is Nothing) Then
                Me.AdminAddSmsReplyCampaignOperationCompleted = AddressOf Me.OnAdminAddSmsReplyCampaignOperationCompleted
            End If
            ' Request values are sent in the same order as in the blocking call.
            Me.InvokeAsync("AdminAddSmsReplyCampaign", New Object() {username, MSIDN, campaign, adminName, adminPassword}, Me.AdminAddSmsReplyCampaignOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminAddSmsReplyCampaignOperationCompleted(ByVal arg As Object)
            ' The result is discarded when nobody handles the event.
            If (Not (Me.AdminAddSmsReplyCampaignCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the campaign outcome for handlers.
                RaiseEvent AdminAddSmsReplyCampaignCompleted(Me, New AdminAddSmsReplyCampaignCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAddSmsReply(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAddSmsReplyReturn")> String
            ' Unlike the other operations shown, this one returns a String.
            Dim results() As Object = Me.Invoke("AdminAddSmsReply", New Object() {MSIDN, from, message, adminName, adminPassword})
            ' CType on a Nothing element yields Nothing, so callers must handle a Nothing reply as
            ' well as text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginAdminAddSmsReply(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the reply request without blocking. The returned IAsyncResult identifies this
            ' call when it is ended.
            Return Me.BeginInvoke("AdminAddSmsReply", New Object() {MSIDN, from, message, adminName, adminPassword}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace
