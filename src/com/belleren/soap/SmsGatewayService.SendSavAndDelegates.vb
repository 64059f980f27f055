Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        
        '''<remarks/>
        Public Overloads Sub SendMultiPersonalizedSAVMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations As String(), ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String, ByVal userState As Object)
            ' The completion callback is built lazily on the first async call and cached in the
            ' SendMultiPersonalizedSAVMultiDestinationOperationCompleted field. Every later call
            ' on this proxy instance reuses the same callback instead of allocating a new
            ' delegate. The Nothing test is what limits the assignment to once per instance.
            If (Me.SendMultiPersonalizedSAVMultiDestinationOperationCompleted Is Nothing) Then
                ' AddressOf binds the private handler below. InvokeAsync calls that handler with
                ' an InvokeCompletedEventArgs when the request finishes, fails or is cancelled.
                Me.SendMultiPersonalizedSAVMultiDestinationOperationCompleted = AddressOf Me.OnSendMultiPersonalizedSAVMultiDestinationOperationCompleted
            End If
            ' The eleven values are packed in the operation's parameter order. The
            ' personalizations array stays one element, not spread out, so it is serialized as a
            ' single array parameter. Pending async calls are tracked by userState, so overlapping
            ' calls need distinct state objects, and the same object is the key CancelAsync uses.
            ' The method returns at once, and the outcome arrives only through the completed
            ' event.
            Me.InvokeAsync("SendMultiPersonalizedSAVMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, key, timeoutSeconds, emailNotification, phoneNotification}, Me.SendMultiPersonalizedSAVMultiDestinationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async request ends, on the synchronization context captured when
        ''' InvokeAsync was called, such as the UI thread in a forms application. It turns the
        ''' generic completion data into this operation's typed event.
        ''' </summary>
        Private Sub OnSendMultiPersonalizedSAVMultiDestinationOperationCompleted(ByVal arg As Object)
            ' SendMultiPersonalizedSAVMultiDestinationCompletedEvent is the backing field Visual
            ' Basic creates implicitly for the event, and it is Nothing while no handler is
            ' attached. In that case the outcome, including any error, is dropped without notice.
            If (Not (Me.SendMultiPersonalizedSAVMultiDestinationCompletedEvent) Is Nothing) Then
                ' The cast relies on arg being the InvokeCompletedEventArgs that InvokeAsync
                ' passes to its callback. Any other object would throw InvalidCastException here,
                ' on the callback's thread.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries the deserialized response values, and Error is set when the
                ' request failed or returned a SOAP fault. Cancelled is True after CancelAsync was
                ' called with this call's userState. All four values pass through unchanged, so a
                ' handler must check Error and Cancelled before it reads the result.
                RaiseEvent SendMultiPersonalizedSAVMultiDestinationCompleted(Me, New SendMultiPersonalizedSAVMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSAV(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String) As <System.Xml.Serialization.SoapElementAttribute("SendSAVReturn")> Integer
            ' Invoke blocks the calling thread until the reply arrives. It looks up the attributed
            ' SendSAV method by this exact name for its serialization metadata, then sends the
            ' nine values positionally against that method's parameters. A transport failure or
            ' SOAP fault surfaces as an exception here, not as a return code.
            Dim results() As Object = Me.Invoke("SendSAV", New Object() {[to], from, message, username, password, key, timeoutSeconds, emailNotification, phoneNotification})
            ' Element 0 holds the value read from the SendSAVReturn element. CType unboxes it to
            ' Integer, and under Option Strict Off a Nothing element would convert to 0 rather
            ' than throw.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSAV(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking and returns an IAsyncResult. The callback
            ' runs when the call ends, and asyncState can be read back from the IAsyncResult. The
            ' integer result is only available by passing that IAsyncResult to EndSendSAV.
            Return Me.BeginInvoke("SendSAV", New Object() {[to], from, message, username, password, key, timeoutSeconds, emailNotification, phoneNotification}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSAV(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits if the request begun by BeginSendSAV is still running. Any failure
            ' from that request is rethrown here, so errors of the begin/end pair show up in this
            ' call, not in BeginSendSAV.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Uses the same conversion as SendSAV, so the synchronous and begin/end paths yield
            ' the same integer for the same response.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSAVAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String)
            ' This overload passes Nothing as userState. Since pending calls are keyed by their
            ' state, a second call made through this overload while the first is still pending
            ' shares that key and is refused.
            Me.SendSAVAsync([to], from, message, username, password, key, timeoutSeconds, emailNotification, phoneNotification, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSAVAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String, ByVal userState As Object)
            ' Same one-time lazy creation of the cached completion callback as the other async
            ' methods. The field belongs to the proxy instance, so each SmsGatewayService object
            ' builds its own.
            If (Me.SendSAVOperationCompleted Is Nothing) Then
                ' Binds OnSendSAVOperationCompleted, which is the only route from a finished
                ' SendSAV async request to the SendSAVCompleted event.
                Me.SendSAVOperationCompleted = AddressOf Me.OnSendSAVOperationCompleted
            End If
            ' Uses the same argument order as SendSAV and BeginSendSAV; only how the result is
            ' delivered differs. Changing the order in just one of these three arrays would send
            ' mismatched values for that path alone.
            Me.InvokeAsync("SendSAV", New Object() {[to], from, message, username, password, key, timeoutSeconds, emailNotification, phoneNotification}, Me.SendSAVOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion of an async SendSAV call to SendSAVCompleted. When no handler is
        ''' attached, the outcome is discarded.
        ''' </summary>
        Private Sub OnSendSAVOperationCompleted(ByVal arg As Object)
            ' Testing the event's implicit backing field skips building event args when nobody is
            ' listening.
            If (Not (Me.SendSAVCompletedEvent) Is Nothing) Then
                ' Safe only because InvokeAsync always hands its callback an
                ' InvokeCompletedEventArgs; the cast has no fallback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is handed to SendSAVCompletedEventArgs along with the
                ' error, cancellation flag and caller state, which is how a handler matches a
                ' completion to the call that started it.
                RaiseEvent SendSAVCompleted(Me, New SendSAVCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function DecryptSAV(ByVal message As String, ByVal key As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("DecryptSAVReturn")> Integer
            ' Sends message, key, username and password in that order and blocks until the reply.
            ' Invoke matches the array positionally to the attributed DecryptSAV signature, so
            ' reordering the array without changing the signature would swap values on the wire.
            Dim results() As Object = Me.Invoke("DecryptSAV", New Object() {message, key, username, password})
            ' The DecryptSAVReturn value comes back as an Integer status, converted the same way
            ' as SendSAV's result.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginDecryptSAV(ByVal message As String, ByVal key As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking start of DecryptSAV with the same four values. The caller must keep the
            ' returned IAsyncResult to collect the result later through EndDecryptSAV.
            Return Me.BeginInvoke("DecryptSAV", New Object() {message, key, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDecryptSAV(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until the DecryptSAV request finishes, if it has not already, and rethrows a
            ' fault or transport error raised while it ran.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Reads the first response value as Integer, matching the synchronous DecryptSAV.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DecryptSAVAsync(ByVal message As String, ByVal key As String, ByVal username As String, ByVal password As String)
            ' Delegates to the full overload with no caller state. A completion handler then sees
            ' Nothing as UserState and cannot tell overlapping calls apart.
            Me.DecryptSAVAsync(message, key, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DecryptSAVAsync(ByVal message As String, ByVal key As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Creates the DecryptSAV completion callback only once and caches it for later calls
            ' on this instance.
            If (Me.DecryptSAVOperationCompleted Is Nothing) Then
                ' OnDecryptSAVOperationCompleted is the handler InvokeAsync will call back.
                Me.DecryptSAVOperationCompleted = AddressOf Me.OnDecryptSAVOperationCompleted
            End If
            ' Queues the DecryptSAV request and returns immediately. The outcome, including
            ' failures, is reported only through DecryptSAVCompleted, never as an exception from
            ' this call.
            Me.InvokeAsync("DecryptSAV", New Object() {message, key, username, password}, Me.DecryptSAVOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base completion into DecryptSAVCompleted. It runs on the context captured
        ''' when DecryptSAVAsync was called.
        ''' </summary>
        Private Sub OnDecryptSAVOperationCompleted(ByVal arg As Object)
            ' Nothing here means no DecryptSAVCompleted handler is attached, so the result is
            ' dropped.
            If (Not (Me.DecryptSAVCompletedEvent) Is Nothing) Then
                ' arg is the completion record produced by InvokeAsync for this request.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged, alongside the raw
                ' result array.
                RaiseEvent DecryptSAVCompleted(Me, New DecryptSAVCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function GetTotalCreditsUsed(ByVal usernameString As String, ByVal userPassword As String) As <System.Xml.Serialization.SoapElementAttribute("GetTotalCreditsUsedReturn")> Long
            ' The two credentials are the whole request. Invoke blocks until the server answers
            ' and throws on a fault, so a rejected login appears as an exception only if the
            ' server reports it as a fault rather than as a value.
            Dim results() As Object = Me.Invoke("GetTotalCreditsUsed", New Object() {usernameString, userPassword})
            ' Unlike most operations here, the GetTotalCreditsUsedReturn value is read as a 64-bit
            ' Long, so totals above the Integer range pass through intact.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Function BeginGetTotalCreditsUsed(ByVal usernameString As String, ByVal userPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts GetTotalCreditsUsed without blocking. The callback and asyncState are handed
            ' to BeginInvoke unchanged.
            Return Me.BeginInvoke("GetTotalCreditsUsed", New Object() {usernameString, userPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetTotalCreditsUsed(ByVal asyncResult As System.IAsyncResult) As Long
            ' Waits for completion of the matching BeginGetTotalCreditsUsed call and rethrows its
            ' error, if any.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converts to Long, the same as the synchronous path; a Nothing element would become
            ' 0.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTotalCreditsUsedAsync(ByVal usernameString As String, ByVal userPassword As String)
            ' Uses Nothing as the caller state, so only one such call can be pending at a time on
            ' this proxy.
            Me.GetTotalCreditsUsedAsync(usernameString, userPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTotalCreditsUsedAsync(ByVal usernameString As String, ByVal userPassword As String, ByVal userState As Object)
            ' Lazy, single creation of the callback for GetTotalCreditsUsed completions.
            If (Me.GetTotalCreditsUsedOperationCompleted Is Nothing) Then
                ' Binds the private completion handler defined below.
                Me.GetTotalCreditsUsedOperationCompleted = AddressOf Me.OnGetTotalCreditsUsedOperationCompleted
            End If
            ' The username and password are the only request values. The Long result arrives later
            ' through GetTotalCreditsUsedCompleted.
            Me.InvokeAsync("GetTotalCreditsUsed", New Object() {usernameString, userPassword}, Me.GetTotalCreditsUsedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetTotalCreditsUsedCompleted once an async GetTotalCreditsUsed call ends.
        ''' </summary>
        Private Sub OnGetTotalCreditsUsedOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler has been added to GetTotalCreditsUsedCompleted.
            If (Not (Me.GetTotalCreditsUsedCompletedEvent) Is Nothing) Then
                ' Downcasts the generic callback argument to the completion record InvokeAsync
                ' supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the result array untouched. A handler reading the result
                ' after a failure or cancellation must first check Error and Cancelled.
                RaiseEvent GetTotalCreditsUsedCompleted(Me, New GetTotalCreditsUsedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function QueueSmsFrom(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long) As <System.Xml.Serialization.SoapElementAttribute("QueueSmsFromReturn")> Integer
            ' Six values go out in this order, and minutes is sent as a Long rather than as text
            ' like the other values. Invoke blocks and throws on a fault.
            Dim results() As Object = Me.Invoke("QueueSmsFrom", New Object() {[to], from, message, username, password, minutes})
            ' The QueueSmsFromReturn value is unboxed as Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginQueueSmsFrom(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Asynchronous start of QueueSmsFrom with the same six values. Pair it with
            ' EndQueueSmsFrom, using the returned IAsyncResult.
            Return Me.BeginInvoke("QueueSmsFrom", New Object() {[to], from, message, username, password, minutes}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndQueueSmsFrom(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Collects the QueueSmsFrom outcome, blocking if needed, and rethrows any failure from
            ' the request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Produces the same Integer as the synchronous QueueSmsFrom would.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub QueueSmsFromAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long)
            ' Forwards to the full overload with a Nothing userState.
            Me.QueueSmsFromAsync([to], from, message, username, password, minutes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub QueueSmsFromAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long, ByVal userState As Object)
            ' Creates the QueueSmsFrom completion callback the first time it is needed and keeps
            ' it for later calls.
            If (Me.QueueSmsFromOperationCompleted Is Nothing) Then
                ' AddressOf ties the cached callback to OnQueueSmsFromOperationCompleted.
                Me.QueueSmsFromOperationCompleted = AddressOf Me.OnQueueSmsFromOperationCompleted
            End If
            ' Queues the request with the same parameter order as QueueSmsFrom. The returned value
            ' reaches the caller only through QueueSmsFromCompleted.
            Me.InvokeAsync("QueueSmsFrom", New Object() {[to], from, message, username, password, minutes}, Me.QueueSmsFromOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base completion to QueueSmsFromCompleted on the captured synchronization
        ''' context.
        ''' </summary>
        Private Sub OnQueueSmsFromOperationCompleted(ByVal arg As Object)
            ' With no QueueSmsFromCompleted subscriber, nothing is raised and the result is lost.
            If (Not (Me.QueueSmsFromCompletedEvent) Is Nothing) Then
                ' Casts the completion record supplied by InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards results, error, cancellation flag and caller state into the typed event
                ' args.
                RaiseEvent QueueSmsFromCompleted(Me, New QueueSmsFromCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSmsManual(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsManualReturn")> Integer
            ' Five string values are sent positionally, with no scheduling or encoding parameters.
            ' The call blocks until the reply and throws on a fault.
            Dim results() As Object = Me.Invoke("SendSmsManual", New Object() {[to], from, message, username, password})
            ' Reads SendSmsManualReturn as an Integer status.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSmsManual(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking variant. Its result is reachable only through EndSendSmsManual with the
            ' returned IAsyncResult.
            Return Me.BeginInvoke("SendSmsManual", New Object() {[to], from, message, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSmsManual(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for the begun SendSmsManual request and surfaces any exception it produced.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Integer conversion as the blocking call.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsManualAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String)
            ' Passes Nothing as state, leaving completion handlers with no caller-supplied token.
            Me.SendSmsManualAsync([to], from, message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsManualAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' One-time creation of the cached SendSmsManual completion callback.
            If (Me.SendSmsManualOperationCompleted Is Nothing) Then
                ' Binds OnSendSmsManualOperationCompleted as the callback.
                Me.SendSmsManualOperationCompleted = AddressOf Me.OnSendSmsManualOperationCompleted
            End If
            ' Starts the request and returns at once. Failures are reported through
            ' SendSmsManualCompleted's Error, not thrown here.
            Me.InvokeAsync("SendSmsManual", New Object() {[to], from, message, username, password}, Me.SendSmsManualOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns a finished SendSmsManual async call into the SendSmsManualCompleted event.
        ''' </summary>
        Private Sub OnSendSmsManualOperationCompleted(ByVal arg As Object)
            ' Only raises the event when at least one handler is attached.
            If (Not (Me.SendSmsManualCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the completion record InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands all completion data to SendSmsManualCompletedEventArgs without inspecting
                ' it.
                RaiseEvent SendSmsManualCompleted(Me, New SendSmsManualCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function makeCallFrom(ByVal [to] As String, ByVal from As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("makeCallFromReturn")> Boolean
            ' Sends the two numbers and the credentials in this order and blocks for the answer.
            ' No message text is part of this request.
            Dim results() As Object = Me.Invoke("makeCallFrom", New Object() {[to], from, username, password})
            ' The makeCallFromReturn value is converted to Boolean, where a Nothing element would
            ' become False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginmakeCallFrom(ByVal [to] As String, ByVal from As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts makeCallFrom asynchronously. Its Boolean result must be collected with
            ' EndmakeCallFrom.
            Return Me.BeginInvoke("makeCallFrom", New Object() {[to], from, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndmakeCallFrom(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Blocks until the matching makeCallFrom request completes and rethrows its error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Produces the same Boolean conversion as the synchronous method.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub makeCallFromAsync(ByVal [to] As String, ByVal from As String, ByVal username As String, ByVal password As String)
            ' Supplies Nothing as the caller state to the full overload.
            Me.makeCallFromAsync([to], from, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub makeCallFromAsync(ByVal [to] As String, ByVal from As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazily builds and caches the makeCallFrom completion callback.
            If (Me.makeCallFromOperationCompleted Is Nothing) Then
                ' Binds OnmakeCallFromOperationCompleted; the lowercase method name is used as it
                ' stands throughout.
                Me.makeCallFromOperationCompleted = AddressOf Me.OnmakeCallFromOperationCompleted
            End If
            ' The operation name string must match the attributed makeCallFrom method exactly,
            ' including its lowercase initial, because the base class finds the method's metadata
            ' by this name.
            Me.InvokeAsync("makeCallFrom", New Object() {[to], from, username, password}, Me.makeCallFromOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises makeCallFromCompleted when the async request ends.
        ''' </summary>
        Private Sub OnmakeCallFromOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached to makeCallFromCompleted.
            If (Not (Me.makeCallFromCompletedEvent) Is Nothing) Then
                ' Casts the argument to the completion record InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the Boolean-bearing result array, error, cancellation flag and caller
                ' state.
                RaiseEvent makeCallFromCompleted(Me, New makeCallFromCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function GetUsersContactNum(ByVal userId As String, ByVal userPassword As String) As <System.Xml.Serialization.SoapElementAttribute("GetUsersContactNumReturn")> String
            ' Here the first credential is named userId rather than a username, but it is sent in
            ' the same first position. The call blocks and throws on a fault.
            Dim results() As Object = Me.Invoke("GetUsersContactNum", New Object() {userId, userPassword})
            ' Unlike the other operations, the result is a String. CType leaves a Nothing element
            ' as Nothing, so callers must allow for a missing value rather than expect an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUsersContactNum(ByVal userId As String, ByVal userPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts GetUsersContactNum without blocking. EndGetUsersContactNum completes it.
            Return Me.BeginInvoke("GetUsersContactNum", New Object() {userId, userPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUsersContactNum(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits on the GetUsersContactNum request begun earlier and rethrows any error it hit.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same String conversion as the synchronous call, so Nothing also passes through here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUsersContactNumAsync(ByVal userId As String, ByVal userPassword As String)
            ' Forwards with a Nothing userState.
            Me.GetUsersContactNumAsync(userId, userPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUsersContactNumAsync(ByVal userId As String, ByVal userPassword As String, ByVal userState As Object)
            ' Creates the GetUsersContactNum completion callback only on the first call.
            If (Me.GetUsersContactNumOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetUsersContactNumCompleted.
                Me.GetUsersContactNumOperationCompleted = AddressOf Me.OnGetUsersContactNumOperationCompleted
            End If
            ' Queues the two-value request; the contact number is delivered by the completed
            ' event.
            Me.InvokeAsync("GetUsersContactNum", New Object() {userId, userPassword}, Me.GetUsersContactNumOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges completion of an async GetUsersContactNum call to its typed event.
        ''' </summary>
        Private Sub OnGetUsersContactNumOperationCompleted(ByVal arg As Object)
            ' Returns silently when GetUsersContactNumCompleted has no handler.
            If (Not (Me.GetUsersContactNumCompletedEvent) Is Nothing) Then
                ' Casts the completion record supplied by InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the raw result array and completion state on to
                ' GetUsersContactNumCompletedEventArgs.
                RaiseEvent GetUsersContactNumCompleted(Me, New GetUsersContactNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows makes the base class's cancellation callable by users of the proxy. It
            ' cancels the pending XxxAsync call registered under userState, whose completed event
            ' then reports Cancelled as True. Calls started with a BeginXxx method are not tracked
            ' by userState and are not affected.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host is the literal name localhost, compared without
        ''' regard to case, on port 1024 or higher. Every other URL gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing or empty URL returns False before the Uri constructor is reached, so those
            ' two inputs never throw.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor needs an absolute URI. A relative or malformed string throws
            ' UriFormatException here instead of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port falls back to the scheme's default when the URL names none, so a localhost URL
            ' on plain http with no port reads as 80 and fails. Localhost with port 8080 passes. A
            ' numeric loopback host with port 8080 fails, because only the host name text is
            ' compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only when both the port test and the host-name test held.
                Return true
            End If
            ' Covers any non-localhost host, and localhost on a port below 1024.
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminGetUserPermissionCompletedEventHandler(ByVal sender As Object, ByVal e As AdminGetUserPermissionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminSetUserPermissionCompletedEventHandler(ByVal sender As Object, ByVal e As AdminSetUserPermissionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminFixUserPermissionCompletedEventHandler(ByVal sender As Object, ByVal e As AdminFixUserPermissionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminSetDefaultGatewayCompletedEventHandler(ByVal sender As Object, ByVal e As AdminSetDefaultGatewayCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminGetDefaultGatewayCompletedEventHandler(ByVal sender As Object, ByVal e As AdminGetDefaultGatewayCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminSwitchToBackupGatewayCompletedEventHandler(ByVal sender As Object, ByVal e As AdminSwitchToBackupGatewayCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminCreateBPayReferenceCompletedEventHandler(ByVal sender As Object, ByVal e As AdminCreateBPayReferenceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminCreateNewUserCompletedEventHandler(ByVal sender As Object, ByVal e As AdminCreateNewUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAddCreditsCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAddCreditsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAdoptSubUserCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAdoptSubUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAddSmsReplyCampaignCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAddSmsReplyCampaignCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAddSmsReplyCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAddSmsReplyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAddSmsReplyWithTelcoCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAddSmsReplyWithTelcoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAddSmsReplyPremiumCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAddSmsReplyPremiumCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminVerifySerialCompletedEventHandler(ByVal sender As Object, ByVal e As AdminVerifySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminAddCreditsFromSerialCompletedEventHandler(ByVal sender As Object, ByVal e As AdminAddCreditsFromSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminApproveTransactionCompletedEventHandler(ByVal sender As Object, ByVal e As AdminApproveTransactionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminApproveTransaction1CompletedEventHandler(ByVal sender As Object, ByVal e As AdminApproveTransaction1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminCancelTransactionCompletedEventHandler(ByVal sender As Object, ByVal e As AdminCancelTransactionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminUserAccountNameCompletedEventHandler(ByVal sender As Object, ByVal e As AdminUserAccountNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub UserMobileVerifiedCompletedEventHandler(ByVal sender As Object, ByVal e As UserMobileVerifiedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub UserEmailVerifiedCompletedEventHandler(ByVal sender As Object, ByVal e As UserEmailVerifiedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub VerifyUserEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyUserEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub VerifyUserMobileNumberCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyUserMobileNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminUserExistsCompletedEventHandler(ByVal sender As Object, ByVal e As AdminUserExistsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminEmailExistsCompletedEventHandler(ByVal sender As Object, ByVal e As AdminEmailExistsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminContactNumberExistsCompletedEventHandler(ByVal sender As Object, ByVal e As AdminContactNumberExistsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminDeleteUserCompletedEventHandler(ByVal sender As Object, ByVal e As AdminDeleteUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminSendQueuedMessageCompletedEventHandler(ByVal sender As Object, ByVal e As AdminSendQueuedMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AdminSendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As AdminSendEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GatewayVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GatewayVersionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetProductVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductVersionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetProductBroadcastCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductBroadcastCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ErrorMessageCompletedEventHandler(ByVal sender As Object, ByVal e As ErrorMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AddProductErrorCompletedEventHandler(ByVal sender As Object, ByVal e As AddProductErrorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSmsReplyCampaignsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSmsReplyCampaignsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSmsReplyCampaignsAndNumbersCompletedEventHandler(ByVal sender As Object, ByVal e As GetSmsReplyCampaignsAndNumbersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSmsRepliesListCompletedEventHandler(ByVal sender As Object, ByVal e As GetSmsRepliesListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSmsRepliesList1CompletedEventHandler(ByVal sender As Object, ByVal e As GetSmsRepliesList1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSmsRepliesCompletedEventHandler(ByVal sender As Object, ByVal e As GetSmsRepliesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSmsReplies1CompletedEventHandler(ByVal sender As Object, ByVal e As GetSmsReplies1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserLowLimitCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserLowLimitCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserUpperLimitCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserUpperLimitCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserLowLimitCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserLowLimitCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserUpperLimitCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserUpperLimitCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub DeleteQueuedMessageCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteQueuedMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendAccountDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As SendAccountDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserPasswordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserEmailCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetSubUserDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSubUserDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetParentAccountCompletedEventHandler(ByVal sender As Object, ByVal e As GetParentAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ValidParentAccountCompletedEventHandler(ByVal sender As Object, ByVal e As ValidParentAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserCLIsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCLIsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserDefaultCLICompletedEventHandler(ByVal sender As Object, ByVal e As GetUserDefaultCLICompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserDefaultCLICompletedEventHandler(ByVal sender As Object, ByVal e As SetUserDefaultCLICompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AddUserCLICompletedEventHandler(ByVal sender As Object, ByVal e As AddUserCLICompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserCLIsCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserCLIsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetUserDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserAccountNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserAccountNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUserPermissionCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserPermissionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ValidUserAccountCompletedEventHandler(ByVal sender As Object, ByVal e As ValidUserAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ValidAdminAccountCompletedEventHandler(ByVal sender As Object, ByVal e As ValidAdminAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ValidGwAdminAccountCompletedEventHandler(ByVal sender As Object, ByVal e As ValidGwAdminAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AddCreditsSubUserCompletedEventHandler(ByVal sender As Object, ByVal e As AddCreditsSubUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub DeleteCreditsSubUserCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCreditsSubUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SetAccountActiveCompletedEventHandler(ByVal sender As Object, ByVal e As SetAccountActiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub CreateSubUserWithCreditsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateSubUserWithCreditsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub CreateSubUserCompletedEventHandler(ByVal sender As Object, ByVal e As CreateSubUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub DeleteSubUserCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSubUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ListSubAccountsCompletedEventHandler(ByVal sender As Object, ByVal e As ListSubAccountsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SubAccountCreditsAvailableCompletedEventHandler(ByVal sender As Object, ByVal e As SubAccountCreditsAvailableCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SubAccountGetUserAccountNameCompletedEventHandler(ByVal sender As Object, ByVal e As SubAccountGetUserAccountNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub CreditsAvailableCompletedEventHandler(ByVal sender As Object, ByVal e As CreditsAvailableCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SendEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendPersonalizedEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SendPersonalizedEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendMultiPersonalizedMultiDestinationEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SendMultiPersonalizedMultiDestinationEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsMultiDestinationMTCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsMultiDestinationMTCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub QueuePersonalizedMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As QueuePersonalizedMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub QueueMultiPersonalizedMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As QueueMultiPersonalizedMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub new_QueueMultiPersonalizedMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As new_QueueMultiPersonalizedMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendPersonalizedMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As SendPersonalizedMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendMultiPersonalizedMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As SendMultiPersonalizedMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub QueueSmsMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As QueueSmsMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsFromCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsFromCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsUnicodeCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsUnicodeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsWithGatewayCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsWithGatewayCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendCDMASmsCompletedEventHandler(ByVal sender As Object, ByVal e As SendCDMASmsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsWithWapPushCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsWithWapPushCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendMTSmsWithWapPushCompletedEventHandler(ByVal sender As Object, ByVal e As SendMTSmsWithWapPushCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendMTSmsCompletedEventHandler(ByVal sender As Object, ByVal e As SendMTSmsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsAVMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsAVMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendMMSCompletedEventHandler(ByVal sender As Object, ByVal e As SendMMSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendMultiPersonalizedSAVMultiDestinationCompletedEventHandler(ByVal sender As Object, ByVal e As SendMultiPersonalizedSAVMultiDestinationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSAVCompletedEventHandler(ByVal sender As Object, ByVal e As SendSAVCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub DecryptSAVCompletedEventHandler(ByVal sender As Object, ByVal e As DecryptSAVCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetTotalCreditsUsedCompletedEventHandler(ByVal sender As Object, ByVal e As GetTotalCreditsUsedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub QueueSmsFromCompletedEventHandler(ByVal sender As Object, ByVal e As QueueSmsFromCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub SendSmsManualCompletedEventHandler(ByVal sender As Object, ByVal e As SendSmsManualCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub makeCallFromCompletedEventHandler(ByVal sender As Object, ByVal e As makeCallFromCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetUsersContactNumCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersContactNumCompletedEventArgs)
End Namespace
