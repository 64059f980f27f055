' Wraps a set of remote SOAP operations as ordinary methods of the client proxy class: user email
' and mobile verification, admin existence checks, admin delete and send calls, and version and
' broadcast queries. Most operations come in three shapes: a blocking method that calls Invoke, a
' Begin/End pair over BeginInvoke/EndInvoke, and an event-based Async form that calls InvokeAsync
' with a completion delegate stored in a field of the class. When an Async call finishes, its
' private On...OperationCompleted method turns the library's InvokeCompletedEventArgs into the
' operation's own event arguments and raises the matching Completed event. In every shape, the
' operation name string and the order of the object array must line up with the attributed
' synchronous method, because the library builds the SOAP message from that method's signature and
' attributes.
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
        ''' Runs as the InvokeAsync completion delegate for UserEmailVerified calls. The test on the
        ''' event's hidden backing field skips building event arguments when nobody has subscribed.
        ''' </summary>
        Private Sub OnUserEmailVerifiedOperationCompleted(ByVal arg As Object)
            If (Not (Me.UserEmailVerifiedCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs typed as Object, so
                ' this cast holds for callbacks registered through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on the synchronization context that InvokeAsync captured
                ' when the call began, so a UI subscriber can handle it on its own thread. A
                ' failed call arrives here with Error set instead of being thrown.
                RaiseEvent UserEmailVerifiedCompleted(Me, New UserEmailVerifiedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' RPC style means the parameters are sent as positional encoded parts. Request and
        ''' response use different XML namespaces, and the reply is read against the response
        ''' namespace given here, so changing either value changes which elements the proxy sends
        ''' and accepts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function VerifyUserEmailAddress(ByVal userId As String, ByVal email As String, ByVal verify As String) As <System.Xml.Serialization.SoapElementAttribute("VerifyUserEmailAddressReturn")> Boolean
            ' Invoke blocks until the reply arrives. It throws SoapException on a SOAP fault and
            ' WebException on a transport failure. The array order userId, email, verify is
            ' matched by position to this method's declared parameters, so reordering it would
            ' send values under the wrong part names.
            Dim results() As Object = Me.Invoke("VerifyUserEmailAddress", New Object() {userId, email, verify})
            ' results(0) holds the deserialized VerifyUserEmailAddressReturn part. Under Option
            ' Strict Off this CType is a runtime conversion, so a Nothing result becomes False
            ' rather than throwing.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The string must stay the name of the
        ''' synchronous method, because the library reads that method's attributes and parameter
        ''' list to build the message. The returned IAsyncResult is what EndVerifyUserEmailAddress
        ''' needs.
        ''' </summary>
        Public Function BeginVerifyUserEmailAddress(ByVal userId As String, ByVal email As String, ByVal verify As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("VerifyUserEmailAddress", New Object() {userId, email, verify}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for the call started by BeginVerifyUserEmailAddress and rethrows any fault or
        ''' transport error from it. Pass only an IAsyncResult that came from that Begin method.
        ''' </summary>
        Public Function EndVerifyUserEmailAddress(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload without user state. With Nothing as the state, the completed event cannot tell
        ''' this call apart from others, and CancelAsync cannot target it alone.
        ''' </summary>
        Public Overloads Sub VerifyUserEmailAddressAsync(ByVal userId As String, ByVal email As String, ByVal verify As String)
            Me.VerifyUserEmailAddressAsync(userId, email, verify, Nothing)
        End Sub
        
        ''' <summary>
        ''' A non-Nothing userState keys the pending call. Reusing a state object that is still
        ''' pending makes InvokeAsync throw InvalidOperationException. The object comes back
        ''' unchanged as UserState in the completed event.
        ''' </summary>
        Public Overloads Sub VerifyUserEmailAddressAsync(ByVal userId As String, ByVal email As String, ByVal verify As String, ByVal userState As Object)
            ' The delegate is created on first use and reused for later calls. It has to be set
            ' before the next line reads the field, or InvokeAsync would get Nothing and report no
            ' completion.
            If (Me.VerifyUserEmailAddressOperationCompleted Is Nothing) Then
                Me.VerifyUserEmailAddressOperationCompleted = AddressOf Me.OnVerifyUserEmailAddressOperationCompleted
            End If
            Me.InvokeAsync("VerifyUserEmailAddress", New Object() {userId, email, verify}, Me.VerifyUserEmailAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the outcome of VerifyUserEmailAddressAsync. Results carries the Boolean reply
        ''' only when Error is Nothing and Cancelled is False.
        ''' </summary>
        Private Sub OnVerifyUserEmailAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.VerifyUserEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VerifyUserEmailAddressCompleted(Me, New VerifyUserEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends four string parts in the order userId, userContactNum, msidn, verify. The reply
        ''' part is expected under the element name VerifyUserMobileNumberReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function VerifyUserMobileNumber(ByVal userId As String, ByVal userContactNum As String, ByVal msidn As String, ByVal verify As String) As <System.Xml.Serialization.SoapElementAttribute("VerifyUserMobileNumberReturn")> Boolean
            ' The four-entry array maps one to one onto the declared parameters. For example,
            ' swapping userContactNum and msidn here would send each value under the other's name.
            Dim results() As Object = Me.Invoke("VerifyUserMobileNumber", New Object() {userId, userContactNum, msidn, verify})
            ' A Nothing reply value converts to False, so a False result does not by itself tell a
            ' negative answer apart from an empty reply.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same four values in the same order as the blocking call, plus the standard callback and
        ''' state that flow into the IAsyncResult.
        ''' </summary>
        Public Function BeginVerifyUserMobileNumber(ByVal userId As String, ByVal userContactNum As String, ByVal msidn As String, ByVal verify As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("VerifyUserMobileNumber", New Object() {userId, userContactNum, msidn, verify}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be called once for the IAsyncResult from BeginVerifyUserMobileNumber. Errors from
        ''' the remote call surface here as exceptions, not in the IAsyncResult.
        ''' </summary>
        Public Function EndVerifyUserMobileNumber(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub VerifyUserMobileNumberAsync(ByVal userId As String, ByVal userContactNum As String, ByVal msidn As String, ByVal verify As String)
            Me.VerifyUserMobileNumberAsync(userId, userContactNum, msidn, verify, Nothing)
        End Sub
        
        ''' <summary>
        ''' Raises VerifyUserMobileNumberCompleted through the delegate stored in
        ''' VerifyUserMobileNumberOperationCompleted. The delegate field is shared by every call on
        ''' this proxy instance, so it is assigned only once.
        ''' </summary>
        Public Overloads Sub VerifyUserMobileNumberAsync(ByVal userId As String, ByVal userContactNum As String, ByVal msidn As String, ByVal verify As String, ByVal userState As Object)
            If (Me.VerifyUserMobileNumberOperationCompleted Is Nothing) Then
                Me.VerifyUserMobileNumberOperationCompleted = AddressOf Me.OnVerifyUserMobileNumberOperationCompleted
            End If
            Me.InvokeAsync("VerifyUserMobileNumber", New Object() {userId, userContactNum, msidn, verify}, Me.VerifyUserMobileNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for VerifyUserMobileNumberAsync. No event arguments are built when no
        ''' handler is attached.
        ''' </summary>
        Private Sub OnVerifyUserMobileNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.VerifyUserMobileNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VerifyUserMobileNumberCompleted(Me, New VerifyUserMobileNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Checks a username on the service. soapAdminUser and soapAdminPassword are ordinary
        ''' message parameters that follow the looked-up name, and this proxy passes them through
        ''' without any local check.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminUserExists(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminUserExistsReturn")> Boolean
            ' Array positions: 0 username, 1 soapAdminUser, 2 soapAdminPassword, matching the
            ' declared parameter order the serializer relies on.
            Dim results() As Object = Me.Invoke("AdminUserExists", New Object() {username, soapAdminUser, soapAdminPassword})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginAdminUserExists(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminUserExists", New Object() {username, soapAdminUser, soapAdminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Converts the first result to Boolean exactly as the blocking form does, so an empty
        ''' reply again reads as False.
        ''' </summary>
        Public Function EndAdminUserExists(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as state, so only one state-less AdminUserExists call can be told apart
        ''' in its completed handler.
        ''' </summary>
        Public Overloads Sub AdminUserExistsAsync(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String)
            Me.AdminUserExistsAsync(username, soapAdminUser, soapAdminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is created lazily, then InvokeAsync starts the call and returns at once.
        ''' The result reaches callers only through AdminUserExistsCompleted.
        ''' </summary>
        Public Overloads Sub AdminUserExistsAsync(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            If (Me.AdminUserExistsOperationCompleted Is Nothing) Then
                Me.AdminUserExistsOperationCompleted = AddressOf Me.OnAdminUserExistsOperationCompleted
            End If
            Me.InvokeAsync("AdminUserExists", New Object() {username, soapAdminUser, soapAdminPassword}, Me.AdminUserExistsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the InvokeCompletedEventArgs for AdminUserExistsAsync callers. Error and Cancelled
        ''' should be checked before reading any result.
        ''' </summary>
        Private Sub OnAdminUserExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminUserExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminUserExistsCompleted(Me, New AdminUserExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same admin-credential pattern as AdminUserExists, but the looked-up value is an email
        ''' address sent as the first part.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminEmailExists(ByVal email As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminEmailExistsReturn")> Boolean
            ' Positions: 0 email, 1 soapAdminUser, 2 soapAdminPassword.
            Dim results() As Object = Me.Invoke("AdminEmailExists", New Object() {email, soapAdminUser, soapAdminPassword})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginAdminEmailExists(ByVal email As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminEmailExists", New Object() {email, soapAdminUser, soapAdminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminEmailExists(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub AdminEmailExistsAsync(ByVal email As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String)
            Me.AdminEmailExistsAsync(email, soapAdminUser, soapAdminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate in AdminEmailExistsOperationCompleted is set on the first Async
        ''' call and reused afterwards.
        ''' </summary>
        Public Overloads Sub AdminEmailExistsAsync(ByVal email As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            If (Me.AdminEmailExistsOperationCompleted Is Nothing) Then
                Me.AdminEmailExistsOperationCompleted = AddressOf Me.OnAdminEmailExistsOperationCompleted
            End If
            Me.InvokeAsync("AdminEmailExists", New Object() {email, soapAdminUser, soapAdminPassword}, Me.AdminEmailExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminEmailExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminEmailExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminEmailExistsCompleted(Me, New AdminEmailExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a phone value with admin credentials. The reply element is named
        ''' AdminContactNumberExistsReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminContactNumberExists(ByVal phone As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminContactNumberExistsReturn")> Boolean
            ' Positions: 0 phone, 1 soapAdminUser, 2 soapAdminPassword.
            Dim results() As Object = Me.Invoke("AdminContactNumberExists", New Object() {phone, soapAdminUser, soapAdminPassword})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginAdminContactNumberExists(ByVal phone As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminContactNumberExists", New Object() {phone, soapAdminUser, soapAdminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminContactNumberExists(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub AdminContactNumberExistsAsync(ByVal phone As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String)
            Me.AdminContactNumberExistsAsync(phone, soapAdminUser, soapAdminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts AdminContactNumberExists without blocking. A userState that is still pending on
        ''' another call makes InvokeAsync throw.
        ''' </summary>
        Public Overloads Sub AdminContactNumberExistsAsync(ByVal phone As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            If (Me.AdminContactNumberExistsOperationCompleted Is Nothing) Then
                Me.AdminContactNumberExistsOperationCompleted = AddressOf Me.OnAdminContactNumberExistsOperationCompleted
            End If
            Me.InvokeAsync("AdminContactNumberExists", New Object() {phone, soapAdminUser, soapAdminPassword}, Me.AdminContactNumberExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminContactNumberExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminContactNumberExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminContactNumberExistsCompleted(Me, New AdminContactNumberExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer whose meaning is defined by the service. Here the admin credentials
        ''' are named adminName and adminPassword rather than soapAdmin...
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminDeleteUser(ByVal username As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminDeleteUserReturn")> Integer
            Dim results() As Object = Me.Invoke("AdminDeleteUser", New Object() {username, adminName, adminPassword})
            ' Under Option Strict Off, a Nothing reply converts to 0 here rather than raising an
            ' error.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAdminDeleteUser(ByVal username As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminDeleteUser", New Object() {username, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Integer counterpart of the Begin call above, with the same conversion, so a Nothing
        ''' reply gives 0.
        ''' </summary>
        Public Function EndAdminDeleteUser(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminDeleteUserAsync(ByVal username As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminDeleteUserAsync(username, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of AdminDeleteUser. The Integer outcome reaches the
        ''' AdminDeleteUserCompleted subscribers.
        ''' </summary>
        Public Overloads Sub AdminDeleteUserAsync(ByVal username As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminDeleteUserOperationCompleted Is Nothing) Then
                Me.AdminDeleteUserOperationCompleted = AddressOf Me.OnAdminDeleteUserOperationCompleted
            End If
            Me.InvokeAsync("AdminDeleteUser", New Object() {username, adminName, adminPassword}, Me.AdminDeleteUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminDeleteUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminDeleteUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminDeleteUserCompleted(Me, New AdminDeleteUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven parameters. [to] and [from] are bracketed because To and From are Visual Basic
        ''' keywords, while the part names sent remain to and from. retries is the only non-string
        ''' part.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminSendQueuedMessage(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal username As String, ByVal retries As Integer, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminSendQueuedMessageReturn")> Integer
            ' Positions 0 to 6 are to, from, message, username, retries, adminName, adminPassword.
            ' For example, retries = 3 travels as the integer part at index 4.
            Dim results() As Object = Me.Invoke("AdminSendQueuedMessage", New Object() {[to], [from], message, username, retries, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAdminSendQueuedMessage(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal username As String, ByVal retries As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminSendQueuedMessage", New Object() {[to], [from], message, username, retries, adminName, adminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminSendQueuedMessage(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminSendQueuedMessageAsync(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal username As String, ByVal retries As Integer, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminSendQueuedMessageAsync([to], [from], message, username, retries, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passes the same seven values as the blocking form, plus userState. Completion goes
        ''' through OnAdminSendQueuedMessageOperationCompleted, assigned on the first call.
        ''' </summary>
        Public Overloads Sub AdminSendQueuedMessageAsync(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal username As String, ByVal retries As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminSendQueuedMessageOperationCompleted Is Nothing) Then
                Me.AdminSendQueuedMessageOperationCompleted = AddressOf Me.OnAdminSendQueuedMessageOperationCompleted
            End If
            Me.InvokeAsync("AdminSendQueuedMessage", New Object() {[to], [from], message, username, retries, adminName, adminPassword}, Me.AdminSendQueuedMessageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises AdminSendQueuedMessageCompleted with the Integer reply, or the error, of the
        ''' asynchronous send.
        ''' </summary>
        Private Sub OnAdminSendQueuedMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminSendQueuedMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminSendQueuedMessageCompleted(Me, New AdminSendQueuedMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six string parameters. subject sits at index 3, after message and before the admin
        ''' credentials, and that order must match the declaration.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminSendEmail(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal subject As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminSendEmailReturn")> Integer
            ' Positions: 0 to, 1 from, 2 message, 3 subject, 4 adminName, 5 adminPassword.
            Dim results() As Object = Me.Invoke("AdminSendEmail", New Object() {[to], [from], message, subject, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAdminSendEmail(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal subject As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminSendEmail", New Object() {[to], [from], message, subject, adminName, adminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAdminSendEmail(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminSendEmailAsync(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal subject As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminSendEmailAsync([to], [from], message, subject, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based AdminSendEmail. The lazily set delegate routes completion to
        ''' OnAdminSendEmailOperationCompleted.
        ''' </summary>
        Public Overloads Sub AdminSendEmailAsync(ByVal [to] As String, ByVal [from] As String, ByVal message As String, ByVal subject As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminSendEmailOperationCompleted Is Nothing) Then
                Me.AdminSendEmailOperationCompleted = AddressOf Me.OnAdminSendEmailOperationCompleted
            End If
            Me.InvokeAsync("AdminSendEmail", New Object() {[to], [from], message, subject, adminName, adminPassword}, Me.AdminSendEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminSendEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminSendEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminSendEmailCompleted(Me, New AdminSendEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters and returns a String under the GatewayVersionReturn element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function GatewayVersion() As <System.Xml.Serialization.SoapElementAttribute("GatewayVersionReturn")> String
            ' New Object(-1) {} has an upper bound of -1, which gives an array of length 0, so the
            ' request carries no parameter parts.
            Dim results() As Object = Me.Invoke("GatewayVersion", New Object(-1) {})
            ' Converting to String leaves a Nothing reply as Nothing, unlike the Boolean and
            ' Integer operations above, which turn it into False or 0.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGatewayVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The empty argument array must still be passed, because BeginInvoke expects one entry
            ' per declared parameter, which is zero here.
            Return Me.BeginInvoke("GatewayVersion", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGatewayVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GatewayVersionAsync()
            Me.GatewayVersionAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The only argument is the optional user state. The call still sends a zero-length
        ''' parameter array.
        ''' </summary>
        Public Overloads Sub GatewayVersionAsync(ByVal userState As Object)
            If (Me.GatewayVersionOperationCompleted Is Nothing) Then
                Me.GatewayVersionOperationCompleted = AddressOf Me.OnGatewayVersionOperationCompleted
            End If
            Me.InvokeAsync("GatewayVersion", New Object(-1) {}, Me.GatewayVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGatewayVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GatewayVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GatewayVersionCompleted(Me, New GatewayVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one string part, productName, and returns the String found in
        ''' GetProductVersionReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function GetProductVersion(ByVal productName As String) As <System.Xml.Serialization.SoapElementAttribute("GetProductVersionReturn")> String
            Dim results() As Object = Me.Invoke("GetProductVersion", New Object() {productName})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetProductVersion(ByVal productName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetProductVersion", New Object() {productName}, callback, asyncState)
        End Function
        
        Public Function EndGetProductVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetProductVersionAsync(ByVal productName As String)
            Me.GetProductVersionAsync(productName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily assigns the GetProductVersion completion delegate, then starts the call with the
        ''' single-entry parameter array.
        ''' </summary>
        Public Overloads Sub GetProductVersionAsync(ByVal productName As String, ByVal userState As Object)
            If (Me.GetProductVersionOperationCompleted Is Nothing) Then
                Me.GetProductVersionOperationCompleted = AddressOf Me.OnGetProductVersionOperationCompleted
            End If
            Me.InvokeAsync("GetProductVersion", New Object() {productName}, Me.GetProductVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductVersionCompleted(Me, New GetProductVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends product, username and password as three positional string parts and returns a
        ''' String that may be Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function GetProductBroadcast(ByVal product As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetProductBroadcastReturn")> String
            ' Positions: 0 product, 1 username, 2 password, matching the declared parameter order.
            Dim results() As Object = Me.Invoke("GetProductBroadcast", New Object() {product, username, password})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetProductBroadcast(ByVal product As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetProductBroadcast", New Object() {product, username, password}, callback, asyncState)
        End Function
        
        Public Function EndGetProductBroadcast(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetProductBroadcastAsync(ByVal product As String, ByVal username As String, ByVal password As String)
            Me.GetProductBroadcastAsync(product, username, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based GetProductBroadcast. The state rules for userState are the same as for the
        ''' other Async methods in this class.
        ''' </summary>
        Public Overloads Sub GetProductBroadcastAsync(ByVal product As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Stores the address of OnGetProductBroadcastOperationCompleted on first use. Later
            ' calls on this instance reuse the same delegate.
            If (Me.GetProductBroadcastOperationCompleted Is Nothing) Then
                Me.GetProductBroadcastOperationCompleted = AddressOf Me.OnGetProductBroadcastOperationCompleted
            End If
            ' InvokeAsync returns at once, and the outcome is delivered later through the stored
            ' delegate on the context captured here.
            Me.InvokeAsync("GetProductBroadcast", New Object() {product, username, password}, Me.GetProductBroadcastOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
