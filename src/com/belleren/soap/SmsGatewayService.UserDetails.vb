' Wraps a set of remote SOAP operations on user accounts, sub-user and parent accounts, queued
' messages and CLIs. Every operation here has a Begin/End pair built on IAsyncResult and an
' event-based Async overload pair ending in a Completed event, and all but SetUserUpperLimit also
' have a blocking call through Invoke. Each style passes the arguments as an object array whose
' order must match the blocking method's parameter order, and names the operation by a string the
' framework uses to find that method's SOAP attributes. The event-based path keeps one completion
' delegate per operation on the instance, created on first use, and its handler wraps the
' framework's InvokeCompletedEventArgs in an operation-specific args object before raising the
' event.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Function BeginSetUserUpperLimit(ByVal username As String, ByVal password As String, ByVal limit As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke finds the SOAP mapping by the method name string, so "SetUserUpperLimit"
            ' must stay in step with that method's name. The values are sent in array order,
            ' username first and the integer limit last. The call returns at once; callback runs
            ' when the reply arrives, and asyncState comes back as the IAsyncResult's AsyncState.
            Return Me.BeginInvoke("SetUserUpperLimit", New Object() {username, password, limit}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetUserUpperLimit(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke waits if the call begun by BeginSetUserUpperLimit is still running and
            ' rethrows any SOAP fault or transport error from it, so pass only the IAsyncResult
            ' that method returned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The first array element holds the operation's return value; under VB conversion
            ' rules a Nothing element becomes False here rather than throwing.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetUserUpperLimitAsync(ByVal username As String, ByVal password As String, ByVal limit As Integer)
            ' With this overload the user state is Nothing, so a Completed handler can't tell
            ' overlapping calls apart by their state, and no single call can be picked out for
            ' cancelling.
            Me.SetUserUpperLimitAsync(username, password, limit, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetUserUpperLimitAsync(ByVal username As String, ByVal password As String, ByVal limit As Integer, ByVal userState As Object)
            ' The completion delegate is built on first use and kept in a field, so later calls on
            ' this instance reuse it instead of allocating a new one each time.
            If (Me.SetUserUpperLimitOperationCompleted Is Nothing) Then
                Me.SetUserUpperLimitOperationCompleted = AddressOf Me.OnSetUserUpperLimitOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply arrives, the framework posts the stored
            ' delegate through the synchronization context captured for this call, so in a UI
            ' application the handler runs on the thread that started the call.
            Me.InvokeAsync("SetUserUpperLimit", New Object() {username, password, limit}, Me.SetUserUpperLimitOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished request, whether it succeeded, failed or was cancelled. The
        ''' framework hands it the outcome as an Object.
        ''' </summary>
        Private Sub OnSetUserUpperLimitOperationCompleted(ByVal arg As Object)
            ' SetUserUpperLimitCompletedEvent is the backing delegate VB creates for the
            ' SetUserUpperLimitCompleted event. When no handler is attached, the cast and the args
            ' allocation are skipped and the outcome is dropped.
            If (Not (Me.SetUserUpperLimitCompletedEvent) Is Nothing) Then
                ' A direct cast: an argument of any other type would throw InvalidCastException
                ' here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are carried over unchanged so a handler
                ' can tell a failed or cancelled call from one that returned a value, and match
                ' the reply to its request through UserState.
                RaiseEvent SetUserUpperLimitCompleted(Me, New SetUserUpperLimitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function DeleteQueuedMessage(ByVal messageId As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("DeleteQueuedMessageReturn")> Integer
            ' Blocking call. Invoke serializes the three strings into an RPC-style request using
            ' the namespaces from the attribute above and waits for the reply. A SOAP fault
            ' reaches the caller as a SoapException thrown from this line.
            Dim results() As Object = Me.Invoke("DeleteQueuedMessage", New Object() {messageId, adminName, adminPassword})
            ' The integer is read from the response element named DeleteQueuedMessageReturn by the
            ' return attribute; a Nothing in the slot converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginDeleteQueuedMessage(ByVal messageId As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keeps the blocking call's order, messageId first and then the admin name and
            ' password. RPC encoding pairs values with parameter names by position, so reordering
            ' the array would send each value under the wrong name.
            Return Me.BeginInvoke("DeleteQueuedMessage", New Object() {messageId, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDeleteQueuedMessage(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke can be called from the callback or from any other thread; if the call
            ' hasn't finished it waits for it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The element's runtime type comes from the declared Integer return type, so this
            ' unboxing matches what the serializer produced.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteQueuedMessageAsync(ByVal messageId As String, ByVal adminName As String, ByVal adminPassword As String)
            ' Forwards with a Nothing user state.
            Me.DeleteQueuedMessageAsync(messageId, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteQueuedMessageAsync(ByVal messageId As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' Same lazy delegate setup as the other operations. The field is shared by every
            ' DeleteQueuedMessageAsync call on this instance.
            If (Me.DeleteQueuedMessageOperationCompleted Is Nothing) Then
                Me.DeleteQueuedMessageOperationCompleted = AddressOf Me.OnDeleteQueuedMessageOperationCompleted
            End If
            ' userState travels untouched to the Completed event. For example, passing the
            ' messageId itself as state lets a handler tell which deletion finished.
            Me.InvokeAsync("DeleteQueuedMessage", New Object() {messageId, adminName, adminPassword}, Me.DeleteQueuedMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteQueuedMessageOperationCompleted(ByVal arg As Object)
            ' Nothing beyond this check runs if no code has subscribed to
            ' DeleteQueuedMessageCompleted.
            If (Not (Me.DeleteQueuedMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the context the framework captured when InvokeAsync was called,
                ' so UI handlers need no extra marshalling.
                RaiseEvent DeleteQueuedMessageCompleted(Me, New DeleteQueuedMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function SendAccountDetails(ByVal emailAddress As String) As <System.Xml.Serialization.SoapElementAttribute("SendAccountDetailsReturn")> Integer
            ' Takes no credentials, only the email address. It is still wrapped in a one-element
            ' array because Invoke always takes its parameters as Object().
            Dim results() As Object = Me.Invoke("SendAccountDetails", New Object() {emailAddress})
            ' Read from the SendAccountDetailsReturn element; a missing value converts to 0 rather
            ' than failing.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendAccountDetails(ByVal emailAddress As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' asyncState is returned as IAsyncResult.AsyncState, which lets the callback recover
            ' its own context without shared fields.
            Return Me.BeginInvoke("SendAccountDetails", New Object() {emailAddress}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendAccountDetails(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Any error from the request surfaces here, not in BeginSendAccountDetails, which only
            ' reports failures that occur while starting the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendAccountDetailsAsync(ByVal emailAddress As String)
            ' Delegates to the two-argument overload with no user state.
            Me.SendAccountDetailsAsync(emailAddress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendAccountDetailsAsync(ByVal emailAddress As String, ByVal userState As Object)
            ' Built once per instance; concurrent SendAccountDetailsAsync calls all complete
            ' through this one delegate and are told apart only by their user state.
            If (Me.SendAccountDetailsOperationCompleted Is Nothing) Then
                Me.SendAccountDetailsOperationCompleted = AddressOf Me.OnSendAccountDetailsOperationCompleted
            End If
            ' The single address is the only payload, matching the blocking and Begin variants.
            Me.InvokeAsync("SendAccountDetails", New Object() {emailAddress}, Me.SendAccountDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendAccountDetailsOperationCompleted(ByVal arg As Object)
            ' Guards against building args when no one listens to SendAccountDetailsCompleted.
            If (Not (Me.SendAccountDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args expose the integer outcome alongside Error and Cancelled, which a
                ' handler should check first.
                RaiseEvent SendAccountDetailsCompleted(Me, New SendAccountDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function SetUserPassword(ByVal username As String, ByVal newPassword As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SetUserPasswordReturn")> Integer
            ' Parameter order is username, newPassword, password: the new password comes second
            ' and the current one last. Every variant of this operation below keeps the same
            ' order, and swapping the last two would send the new password where the current one
            ' is expected.
            Dim results() As Object = Me.Invoke("SetUserPassword", New Object() {username, newPassword, password})
            ' Read from SetUserPasswordReturn; a Nothing result becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSetUserPassword(ByVal username As String, ByVal newPassword As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same three-value order as the blocking call, new password before current password.
            Return Me.BeginInvoke("SetUserPassword", New Object() {username, newPassword, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetUserPassword(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until completion if needed, and rethrows the call's failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetUserPasswordAsync(ByVal username As String, ByVal newPassword As String, ByVal password As String)
            ' Forwards with a Nothing user state, keeping the argument order intact.
            Me.SetUserPasswordAsync(username, newPassword, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetUserPasswordAsync(ByVal username As String, ByVal newPassword As String, ByVal password As String, ByVal userState As Object)
            ' First use on this instance creates the delegate; later calls reuse it.
            If (Me.SetUserPasswordOperationCompleted Is Nothing) Then
                Me.SetUserPasswordOperationCompleted = AddressOf Me.OnSetUserPasswordOperationCompleted
            End If
            ' The array order again puts newPassword before password.
            Me.InvokeAsync("SetUserPassword", New Object() {username, newPassword, password}, Me.SetUserPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUserPasswordOperationCompleted(ByVal arg As Object)
            ' Skips all work when SetUserPasswordCompleted has no handlers.
            If (Not (Me.SetUserPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in the operation's own args type.
                RaiseEvent SetUserPasswordCompleted(Me, New SetUserPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function SetUserEmail(ByVal username As String, ByVal newEmail As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SetUserEmailReturn")> Integer
            ' Like SetUserPassword, the new value sits in the middle and the current password
            ' last, so all three call styles must keep newEmail second.
            Dim results() As Object = Me.Invoke("SetUserEmail", New Object() {username, newEmail, password})
            ' The integer comes from SetUserEmailReturn, and Nothing becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSetUserEmail(ByVal username As String, ByVal newEmail As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as the blocking call: username, newEmail, password.
            Return Me.BeginInvoke("SetUserEmail", New Object() {username, newEmail, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetUserEmail(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unboxes the Integer that EndInvoke places first in the result array.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetUserEmailAsync(ByVal username As String, ByVal newEmail As String, ByVal password As String)
            ' Forwards with no user state.
            Me.SetUserEmailAsync(username, newEmail, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetUserEmailAsync(ByVal username As String, ByVal newEmail As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the SetUserEmail completion delegate, once per instance.
            If (Me.SetUserEmailOperationCompleted Is Nothing) Then
                Me.SetUserEmailOperationCompleted = AddressOf Me.OnSetUserEmailOperationCompleted
            End If
            ' userState is handed back unchanged in the Completed event.
            Me.InvokeAsync("SetUserEmail", New Object() {username, newEmail, password}, Me.SetUserEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUserEmailOperationCompleted(ByVal arg As Object)
            ' No handler means no args object is built.
            If (Not (Me.SetUserEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the captured synchronization context.
                RaiseEvent SetUserEmailCompleted(Me, New SetUserEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function GetUserEmail(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserEmailReturn")> String
            ' Returns a String. Unlike the Integer and Boolean operations, a Nothing in the result
            ' slot stays Nothing instead of becoming a default value, so callers should allow for
            ' it.
            Dim results() As Object = Me.Invoke("GetUserEmail", New Object() {username, password})
            ' CType here only changes the static type of the element the serializer built; a
            ' String needs no conversion.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserEmail(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Two values only, username then password, matching the blocking call.
            Return Me.BeginInvoke("GetUserEmail", New Object() {username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserEmail(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As with the blocking call, the result may be Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserEmailAsync(ByVal username As String, ByVal password As String)
            ' Forwards with a Nothing user state.
            Me.GetUserEmailAsync(username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserEmailAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Creates the completion delegate only on the first asynchronous GetUserEmail call.
            If (Me.GetUserEmailOperationCompleted Is Nothing) Then
                Me.GetUserEmailOperationCompleted = AddressOf Me.OnGetUserEmailOperationCompleted
            End If
            ' The reply is delivered to OnGetUserEmailOperationCompleted, not returned from this
            ' call.
            Me.InvokeAsync("GetUserEmail", New Object() {username, password}, Me.GetUserEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserEmailOperationCompleted(ByVal arg As Object)
            ' Does nothing when GetUserEmailCompleted has no subscribers.
            If (Not (Me.GetUserEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args let a handler read the returned string once Error and Cancelled
                ' show the call succeeded.
                RaiseEvent GetUserEmailCompleted(Me, New GetUserEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function GetSubUserDetails(ByVal username As String, ByVal parent As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetSubUserDetailsReturn")> String()
            ' Three strings in order: username, parent, password. The response element
            ' GetSubUserDetailsReturn holds an encoded array that the serializer turns into a
            ' String().
            Dim results() As Object = Me.Invoke("GetSubUserDetails", New Object() {username, parent, password})
            ' An absent array comes back as Nothing rather than an empty array, so a caller that
            ' indexes the result must check for it.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Function BeginGetSubUserDetails(ByVal username As String, ByVal parent As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as the blocking call, with parent between username and password.
            Return Me.BeginInvoke("GetSubUserDetails", New Object() {username, parent, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetSubUserDetails(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Returns the array built by the serializer, or Nothing if the response held none.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSubUserDetailsAsync(ByVal username As String, ByVal parent As String, ByVal password As String)
            ' Forwards with no user state.
            Me.GetSubUserDetailsAsync(username, parent, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSubUserDetailsAsync(ByVal username As String, ByVal parent As String, ByVal password As String, ByVal userState As Object)
            ' One delegate per instance for GetSubUserDetails completions.
            If (Me.GetSubUserDetailsOperationCompleted Is Nothing) Then
                Me.GetSubUserDetailsOperationCompleted = AddressOf Me.OnGetSubUserDetailsOperationCompleted
            End If
            ' Argument order matches the blocking and Begin variants.
            Me.InvokeAsync("GetSubUserDetails", New Object() {username, parent, password}, Me.GetSubUserDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSubUserDetailsOperationCompleted(ByVal arg As Object)
            ' Skipped when GetSubUserDetailsCompleted has no handlers.
            If (Not (Me.GetSubUserDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the array result to handlers through the typed args.
                RaiseEvent GetSubUserDetailsCompleted(Me, New GetSubUserDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function GetParentAccount(ByVal username As String, ByVal parent As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetParentAccountReturn")> String
            ' Takes the same three values in the same order as GetSubUserDetails, but reads a
            ' single string from GetParentAccountReturn.
            Dim results() As Object = Me.Invoke("GetParentAccount", New Object() {username, parent, password})
            ' A missing value stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetParentAccount(ByVal username As String, ByVal parent As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keeps the username, parent, password order.
            Return Me.BeginInvoke("GetParentAccount", New Object() {username, parent, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetParentAccount(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' EndInvoke rethrows any failure before this cast runs.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetParentAccountAsync(ByVal username As String, ByVal parent As String, ByVal password As String)
            ' Forwards with a Nothing user state.
            Me.GetParentAccountAsync(username, parent, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetParentAccountAsync(ByVal username As String, ByVal parent As String, ByVal password As String, ByVal userState As Object)
            ' Creates the GetParentAccount completion delegate once per instance.
            If (Me.GetParentAccountOperationCompleted Is Nothing) Then
                Me.GetParentAccountOperationCompleted = AddressOf Me.OnGetParentAccountOperationCompleted
            End If
            ' The userState object comes back unchanged in GetParentAccountCompleted.
            Me.InvokeAsync("GetParentAccount", New Object() {username, parent, password}, Me.GetParentAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetParentAccountOperationCompleted(ByVal arg As Object)
            ' No subscriber, no event args.
            If (Not (Me.GetParentAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the framework's captured synchronization context.
                RaiseEvent GetParentAccountCompleted(Me, New GetParentAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function ValidParentAccount(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("ValidParentAccountReturn")> Boolean
            ' The second and third values are an admin name and password, not the account's own
            ' credentials, and the result is a Boolean read from ValidParentAccountReturn.
            Dim results() As Object = Me.Invoke("ValidParentAccount", New Object() {username, adminUser, adminPassword})
            ' A Nothing result converts to False, so a missing answer can't be told apart from a
            ' real False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginValidParentAccount(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as the blocking call: username, adminUser, adminPassword.
            Return Me.BeginInvoke("ValidParentAccount", New Object() {username, adminUser, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndValidParentAccount(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unboxes the Boolean; any failure was already rethrown by EndInvoke.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidParentAccountAsync(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String)
            ' Forwards with no user state.
            Me.ValidParentAccountAsync(username, adminUser, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidParentAccountAsync(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String, ByVal userState As Object)
            ' Lazily creates the ValidParentAccount completion delegate.
            If (Me.ValidParentAccountOperationCompleted Is Nothing) Then
                Me.ValidParentAccountOperationCompleted = AddressOf Me.OnValidParentAccountOperationCompleted
            End If
            ' Returns at once; the Boolean arrives through ValidParentAccountCompleted.
            Me.InvokeAsync("ValidParentAccount", New Object() {username, adminUser, adminPassword}, Me.ValidParentAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidParentAccountOperationCompleted(ByVal arg As Object)
            ' Does nothing when no handler is attached.
            If (Not (Me.ValidParentAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in ValidParentAccountCompletedEventArgs.
                RaiseEvent ValidParentAccountCompleted(Me, New ValidParentAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function GetUserDetails(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserDetailsReturn")> String()
            ' Sends username then password and returns the encoded string array under
            ' GetUserDetailsReturn. Only the element type is fixed here, not the array's length or
            ' what each index holds.
            Dim results() As Object = Me.Invoke("GetUserDetails", New Object() {username, password})
            ' Nothing is passed through if the response carried no array.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserDetails(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same two values in the same order.
            Return Me.BeginInvoke("GetUserDetails", New Object() {username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserDetails(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unlike the scalar operations, this cast can't fall back to a default.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserDetailsAsync(ByVal username As String, ByVal password As String)
            ' Forwards with a Nothing user state.
            Me.GetUserDetailsAsync(username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserDetailsAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' One delegate per instance, created on first use.
            If (Me.GetUserDetailsOperationCompleted Is Nothing) Then
                Me.GetUserDetailsOperationCompleted = AddressOf Me.OnGetUserDetailsOperationCompleted
            End If
            ' The reply goes to OnGetUserDetailsOperationCompleted.
            Me.InvokeAsync("GetUserDetails", New Object() {username, password}, Me.GetUserDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserDetailsOperationCompleted(ByVal arg As Object)
            ' Skipped if GetUserDetailsCompleted has no handlers.
            If (Not (Me.GetUserDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the string array to handlers through the typed args.
                RaiseEvent GetUserDetailsCompleted(Me, New GetUserDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function GetUserCLIs(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserCLIsReturn")> String()
            ' Returns a string array from GetUserCLIsReturn; an absent array arrives as Nothing.
            Dim results() As Object = Me.Invoke("GetUserCLIs", New Object() {username, password})
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserCLIs(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Username then password, as in the blocking call.
            Return Me.BeginInvoke("GetUserCLIs", New Object() {username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserCLIs(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Any fault was already rethrown by EndInvoke before this cast.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserCLIsAsync(ByVal username As String, ByVal password As String)
            ' Forwards with no user state.
            Me.GetUserCLIsAsync(username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserCLIsAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the GetUserCLIs completion delegate.
            If (Me.GetUserCLIsOperationCompleted Is Nothing) Then
                Me.GetUserCLIsOperationCompleted = AddressOf Me.OnGetUserCLIsOperationCompleted
            End If
            ' userState is returned untouched in GetUserCLIsCompleted.
            Me.InvokeAsync("GetUserCLIs", New Object() {username, password}, Me.GetUserCLIsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserCLIsOperationCompleted(ByVal arg As Object)
            ' No subscriber means the outcome is dropped.
            If (Not (Me.GetUserCLIsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the context captured at the InvokeAsync call.
                RaiseEvent GetUserCLIsCompleted(Me, New GetUserCLIsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGatew"& _ 
            "ay")>  _
        Public Function GetUserDefaultCLI(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserDefaultCLIReturn")> String
            ' Returns a single string from GetUserDefaultCLIReturn; Nothing passes through
            ' unchanged.
            Dim results() As Object = Me.Invoke("GetUserDefaultCLI", New Object() {username, password})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserDefaultCLI(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keeps the username, password order.
            Return Me.BeginInvoke("GetUserDefaultCLI", New Object() {username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserDefaultCLI(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Reads the first element of the result array, as every End method here does.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserDefaultCLIAsync(ByVal username As String, ByVal password As String)
            ' Forwards with a Nothing user state.
            Me.GetUserDefaultCLIAsync(username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserDefaultCLIAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Creates the delegate once and reuses it for later calls.
            If (Me.GetUserDefaultCLIOperationCompleted Is Nothing) Then
                Me.GetUserDefaultCLIOperationCompleted = AddressOf Me.OnGetUserDefaultCLIOperationCompleted
            End If
            ' Returns at once; the string arrives through GetUserDefaultCLICompleted.
            Me.InvokeAsync("GetUserDefaultCLI", New Object() {username, password}, Me.GetUserDefaultCLIOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserDefaultCLIOperationCompleted(ByVal arg As Object)
            ' Skips building args when nothing listens.
            If (Not (Me.GetUserDefaultCLICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in the typed args for handlers to read.
                RaiseEvent GetUserDefaultCLICompleted(Me, New GetUserDefaultCLICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
