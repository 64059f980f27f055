' Wraps the remote SMS, MMS and WAP-push operations of a SOAP RPC service in calling styles built
' on SoapHttpClientProtocol: a blocking call, a Begin/End pair based on IAsyncResult, and a pair
' of event-based Async overloads. Each call packs its arguments into an untyped object array, and
' the base class serializes that array by position against the parameter list of the synchronous
' method whose name is passed as a string. So the array order, the operation name string and the
' synchronous method's signature and SOAP attributes must stay in step. Replies come back as an
' object array whose first element is the integer result, which is unboxed with CType. Each
' operation's event path keeps a cached completion delegate in a field, created on first use. That
' delegate turns the base class's InvokeCompletedEventArgs into an operation-specific args object
' and raises the matching Completed event if a handler is attached.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Function EndSendSmsFrom(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke blocks until the request started by the matching BeginInvoke call has
            ' finished, then returns the deserialized outputs. A failure during the call, such as
            ' a SOAP fault or a transport error, surfaces here as an exception rather than when
            ' the request was started.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' In an RPC reply the return value comes first, ahead of any out parameters, and none
            ' of these operations has ByRef parameters. If element 0 is Nothing, CType yields 0,
            ' so a missing value cannot be told apart from a returned zero.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsFromAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String)
            ' Passes Nothing as userState, so the completed event's UserState is Nothing. Several
            ' concurrent calls made through this overload cannot be told apart in the handler.
            Me.SendSmsFromAsync([to], from, message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsFromAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The completion delegate is created on the first asynchronous call and kept in a
            ' field. Later calls for this operation reuse that same SendOrPostCallback instead of
            ' building a new one per request.
            If (Me.SendSmsFromOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so completions are routed back to the proxy
                ' that started the request.
                Me.SendSmsFromOperationCompleted = AddressOf Me.OnSendSmsFromOperationCompleted
            End If
            ' InvokeAsync returns at once; the base class later posts the outcome to the callback,
            ' normally on the synchronization context that was current when this line ran. The
            ' string must name a method of this class that carries the SOAP attributes, because
            ' the base class reads that method's metadata to build the message.
            Me.InvokeAsync("SendSmsFrom", New Object() {[to], from, message, username, password}, Me.SendSmsFromOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once the SendSmsFrom request has ended, whether it succeeded, failed or was
        ''' cancelled. arg is the base class's completion record for that request.
        ''' </summary>
        Private Sub OnSendSmsFromOperationCompleted(ByVal arg As Object)
            ' SendSmsFromCompletedEvent is the hidden delegate field that Visual Basic generates
            ' for the SendSmsFromCompleted event. With no handler attached it is Nothing, and the
            ' outcome, including any error, is dropped without notice.
            If (Not (Me.SendSmsFromCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync hands its callback an
                ' InvokeCompletedEventArgs; any other argument type would throw
                ' InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed unchanged to the typed args,
                ' so subscribers see the same outcome the base class recorded, with this proxy as
                ' the sender.
                RaiseEvent SendSmsFromCompleted(Me, New SendSmsFromCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSmsUnicode(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsUnicodeReturn")> Integer
            ' Blocking call: Invoke serializes the five strings in the order to, from, message,
            ' username, password, posts them to the proxy's Url and waits for the reply. A server
            ' fault is raised as a SoapException, and a network failure as a WebException.
            Dim results() As Object = Me.Invoke("SendSmsUnicode", New Object() {[to], from, message, username, password})
            ' The reply's first element is the integer return value; a Nothing there becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSmsUnicode(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same five-argument request without blocking. callback runs when the
            ' request ends, usually on a worker thread rather than the caller's, and asyncState
            ' comes back through IAsyncResult.AsyncState. The returned IAsyncResult must be passed
            ' to EndSendSmsUnicode to obtain the integer or the exception.
            Return Me.BeginInvoke("SendSmsUnicode", New Object() {[to], from, message, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSmsUnicode(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Completes a request begun by BeginSendSmsUnicode and blocks if it is still running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same unboxing as the blocking call, so both paths report the same value for the same
            ' reply.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsUnicodeAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String)
            ' Convenience overload that supplies Nothing as userState.
            Me.SendSmsUnicodeAsync([to], from, message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsUnicodeAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is cached so that repeated SendSmsUnicodeAsync calls share one callback
            ' instance.
            If (Me.SendSmsUnicodeOperationCompleted Is Nothing) Then
                Me.SendSmsUnicodeOperationCompleted = AddressOf Me.OnSendSmsUnicodeOperationCompleted
            End If
            ' The order here must repeat the synchronous call's order exactly. The array is
            ' untyped, so swapping two strings would compile and silently send each value under
            ' the other SOAP parameter.
            Me.InvokeAsync("SendSmsUnicode", New Object() {[to], from, message, username, password}, Me.SendSmsUnicodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SendSmsUnicodeAsync; it follows the same steps as the SendSmsFrom
        ''' handler above.
        ''' </summary>
        Private Sub OnSendSmsUnicodeOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the reply and any error are discarded.
            If (Not (Me.SendSmsUnicodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base class's results so handlers receive a
                ' SendSmsUnicodeCompletedEventArgs carrying their own userState.
                RaiseEvent SendSmsUnicodeCompleted(Me, New SendSmsUnicodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSms(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsReturn")> Integer
            ' Unlike the other text operations, no sender value is sent, so the array holds four
            ' elements: to, message, username, password.
            Dim results() As Object = Me.Invoke("SendSms", New Object() {[to], message, username, password})
            ' A Nothing result is converted to 0, as in the other operations.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSms(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Four-element array, matching the SendSms parameter order; callback and asyncState go
            ' to the base class and are not part of the SOAP message.
            Return Me.BeginInvoke("SendSms", New Object() {[to], message, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSms(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Call once per BeginSendSms; errors from the request are rethrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String)
            ' Forwards with a Nothing userState.
            Me.SendSmsAsync([to], message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' First use creates the cached completion delegate; later calls reuse it.
            If (Me.SendSmsOperationCompleted Is Nothing) Then
                Me.SendSmsOperationCompleted = AddressOf Me.OnSendSmsOperationCompleted
            End If
            ' The name "SendSms" selects the synchronous SendSms method's attributes for
            ' serialization, so renaming that method requires updating this string.
            Me.InvokeAsync("SendSms", New Object() {[to], message, username, password}, Me.SendSmsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's completion record into a SendSmsCompleted event.
        ''' </summary>
        Private Sub OnSendSmsOperationCompleted(ByVal arg As Object)
            ' The outcome is raised only when a handler is attached.
            If (Not (Me.SendSmsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the results, error, cancellation flag and userState to the
                ' SendSms-specific args.
                RaiseEvent SendSmsCompleted(Me, New SendSmsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSmsWithGateway(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal gateway As Integer) As <System.Xml.Serialization.SoapElementAttribute("SendSmsWithGatewayReturn")> Integer
            ' gateway is boxed into the sixth slot and serialized as an integer. This method
            ' passes it as given, so choosing a value the server accepts is left to the caller.
            Dim results() As Object = Me.Invoke("SendSmsWithGateway", New Object() {[to], from, message, username, password, gateway})
            ' Integer result taken from the first reply element; Nothing becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSmsWithGateway(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal gateway As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same six arguments in the same order as the blocking SendSmsWithGateway call, with
            ' gateway last.
            Return Me.BeginInvoke("SendSmsWithGateway", New Object() {[to], from, message, username, password, gateway}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSmsWithGateway(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks until the matching BeginSendSmsWithGateway request ends and rethrows any
            ' error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsWithGatewayAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal gateway As Integer)
            ' Supplies Nothing as userState.
            Me.SendSmsWithGatewayAsync([to], from, message, username, password, gateway, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsWithGatewayAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal gateway As Integer, ByVal userState As Object)
            ' The SendSmsWithGateway completion delegate is built on first use and cached.
            If (Me.SendSmsWithGatewayOperationCompleted Is Nothing) Then
                Me.SendSmsWithGatewayOperationCompleted = AddressOf Me.OnSendSmsWithGatewayOperationCompleted
            End If
            ' The gateway number travels in the same position as in the blocking call.
            Me.InvokeAsync("SendSmsWithGateway", New Object() {[to], from, message, username, password, gateway}, Me.SendSmsWithGatewayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SendSmsWithGatewayCompleted when a handler is attached; otherwise the outcome is
        ''' dropped.
        ''' </summary>
        Private Sub OnSendSmsWithGatewayOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendSmsWithGatewayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy, and UserState is whatever object was passed to
                ' SendSmsWithGatewayAsync.
                RaiseEvent SendSmsWithGatewayCompleted(Me, New SendSmsWithGatewayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendCDMASms(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendCDMASmsReturn")> Integer
            ' Same five-string shape and order as SendSmsUnicode; only the operation name differs,
            ' and it selects a different remote method.
            Dim results() As Object = Me.Invoke("SendCDMASms", New Object() {[to], from, message, username, password})
            ' Unboxes the first reply element; Nothing yields 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendCDMASms(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin half of SendCDMASms; pair it with EndSendCDMASms.
            Return Me.BeginInvoke("SendCDMASms", New Object() {[to], from, message, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendCDMASms(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any fault or transport error from the request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendCDMASmsAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.SendCDMASmsAsync([to], from, message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendCDMASmsAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates the shared completion delegate for SendCDMASms.
            If (Me.SendCDMASmsOperationCompleted Is Nothing) Then
                Me.SendCDMASmsOperationCompleted = AddressOf Me.OnSendCDMASmsOperationCompleted
            End If
            ' Five strings in the order to, from, message, username, password, matching the
            ' blocking call.
            Me.InvokeAsync("SendCDMASms", New Object() {[to], from, message, username, password}, Me.SendCDMASmsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SendCDMASmsAsync.
        ''' </summary>
        Private Sub OnSendCDMASmsOperationCompleted(ByVal arg As Object)
            ' No handler attached means the outcome is silently discarded.
            If (Not (Me.SendCDMASmsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The operation-specific args carry the same results and error the base class
                ' reported.
                RaiseEvent SendCDMASmsCompleted(Me, New SendCDMASmsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSmsWithWapPush(ByVal [to] As String, ByVal from As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsWithWapPushReturn")> Integer
            ' title and URL take the place of a message body and are sent as plain strings in
            ' positions three and four, between the sender and the credentials.
            Dim results() As Object = Me.Invoke("SendSmsWithWapPush", New Object() {[to], from, title, URL, username, password})
            ' As elsewhere, a Nothing result becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSmsWithWapPush(ByVal [to] As String, ByVal from As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Six arguments in the same order as SendSmsWithWapPush.
            Return Me.BeginInvoke("SendSmsWithWapPush", New Object() {[to], from, title, URL, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSmsWithWapPush(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Finishes a BeginSendSmsWithWapPush request and rethrows its error, if any.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsWithWapPushAsync(ByVal [to] As String, ByVal from As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String)
            ' Supplies Nothing as userState.
            Me.SendSmsWithWapPushAsync([to], from, title, URL, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsWithWapPushAsync(ByVal [to] As String, ByVal from As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Delegate created on first use and cached in the SendSmsWithWapPush field.
            If (Me.SendSmsWithWapPushOperationCompleted Is Nothing) Then
                Me.SendSmsWithWapPushOperationCompleted = AddressOf Me.OnSendSmsWithWapPushOperationCompleted
            End If
            ' The order must match the blocking call; exchanging title and URL here would go
            ' unnoticed by the compiler.
            Me.InvokeAsync("SendSmsWithWapPush", New Object() {[to], from, title, URL, username, password}, Me.SendSmsWithWapPushOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SendSmsWithWapPushAsync.
        ''' </summary>
        Private Sub OnSendSmsWithWapPushOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field before building the args.
            If (Not (Me.SendSmsWithWapPushCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises SendSmsWithWapPushCompleted with this proxy as the sender.
                RaiseEvent SendSmsWithWapPushCompleted(Me, New SendSmsWithWapPushCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendMTSmsWithWapPush(ByVal [to] As String, ByVal service As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendMTSmsWithWapPushReturn")> Integer
            ' The second slot is service rather than a sender address; otherwise the layout
            ' matches SendSmsWithWapPush: to, service, title, URL, username, password.
            Dim results() As Object = Me.Invoke("SendMTSmsWithWapPush", New Object() {[to], service, title, URL, username, password})
            ' Integer result from element 0; Nothing becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendMTSmsWithWapPush(ByVal [to] As String, ByVal service As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same six-element array as the blocking SendMTSmsWithWapPush.
            Return Me.BeginInvoke("SendMTSmsWithWapPush", New Object() {[to], service, title, URL, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendMTSmsWithWapPush(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Must follow BeginSendMTSmsWithWapPush and rethrows any failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendMTSmsWithWapPushAsync(ByVal [to] As String, ByVal service As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.SendMTSmsWithWapPushAsync([to], service, title, URL, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendMTSmsWithWapPushAsync(ByVal [to] As String, ByVal service As String, ByVal title As String, ByVal URL As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Reuses the cached delegate after the first call.
            If (Me.SendMTSmsWithWapPushOperationCompleted Is Nothing) Then
                Me.SendMTSmsWithWapPushOperationCompleted = AddressOf Me.OnSendMTSmsWithWapPushOperationCompleted
            End If
            ' service sits second, matching the blocking call's order.
            Me.InvokeAsync("SendMTSmsWithWapPush", New Object() {[to], service, title, URL, username, password}, Me.SendMTSmsWithWapPushOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts completion of SendMTSmsWithWapPushAsync into its typed event.
        ''' </summary>
        Private Sub OnSendMTSmsWithWapPushOperationCompleted(ByVal arg As Object)
            ' Without a subscriber nothing further happens.
            If (Not (Me.SendMTSmsWithWapPushCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, error, cancellation flag and userState are carried over unchanged.
                RaiseEvent SendMTSmsWithWapPushCompleted(Me, New SendMTSmsWithWapPushCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendMTSms(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendMTSmsReturn")> Integer
            ' Same shape as SendMTSmsWithWapPush but with message in place of title and URL,
            ' giving five strings: to, service, message, username, password.
            Dim results() As Object = Me.Invoke("SendMTSms", New Object() {[to], service, message, username, password})
            ' Nothing in the first reply element yields 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendMTSms(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts SendMTSms asynchronously with the same five-element array.
            Return Me.BeginInvoke("SendMTSms", New Object() {[to], service, message, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendMTSms(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Ends the SendMTSms request and rethrows any error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendMTSmsAsync(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String)
            ' Supplies Nothing as userState.
            Me.SendMTSmsAsync([to], service, message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendMTSmsAsync(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazily builds the SendMTSms completion delegate.
            If (Me.SendMTSmsOperationCompleted Is Nothing) Then
                Me.SendMTSmsOperationCompleted = AddressOf Me.OnSendMTSmsOperationCompleted
            End If
            ' Same argument order as the blocking SendMTSms.
            Me.InvokeAsync("SendMTSms", New Object() {[to], service, message, username, password}, Me.SendMTSmsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SendMTSmsCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnSendMTSmsOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMTSmsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy.
                RaiseEvent SendMTSmsCompleted(Me, New SendMTSmsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendSmsAVMultiDestination(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsAVMultiDestinationReturn")> Integer
            ' Sends eight strings. timeoutSeconds is a string, so a numeric timeout must be
            ' formatted by the caller: 30 seconds is passed as "30". The array order is to,
            ' message, username, password, key, timeoutSeconds, emailNotification,
            ' phoneNotification.
            Dim results() As Object = Me.Invoke("SendSmsAVMultiDestination", New Object() {[to], message, username, password, key, timeoutSeconds, emailNotification, phoneNotification})
            ' Integer result from element 0; Nothing becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendSmsAVMultiDestination(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The eight-element array must keep the blocking call's order, since the strings are
            ' matched by position only.
            Return Me.BeginInvoke("SendSmsAVMultiDestination", New Object() {[to], message, username, password, key, timeoutSeconds, emailNotification, phoneNotification}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendSmsAVMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any fault from the BeginSendSmsAVMultiDestination request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendSmsAVMultiDestinationAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String)
            ' Supplies Nothing as userState to the nine-parameter overload.
            Me.SendSmsAVMultiDestinationAsync([to], message, username, password, key, timeoutSeconds, emailNotification, phoneNotification, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendSmsAVMultiDestinationAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String, ByVal userState As Object)
            ' The completion delegate is cached after the first call.
            If (Me.SendSmsAVMultiDestinationOperationCompleted Is Nothing) Then
                Me.SendSmsAVMultiDestinationOperationCompleted = AddressOf Me.OnSendSmsAVMultiDestinationOperationCompleted
            End If
            ' Eight strings in the same order as the blocking call, with the timeout still as
            ' text.
            Me.InvokeAsync("SendSmsAVMultiDestination", New Object() {[to], message, username, password, key, timeoutSeconds, emailNotification, phoneNotification}, Me.SendSmsAVMultiDestinationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SendSmsAVMultiDestinationAsync.
        ''' </summary>
        Private Sub OnSendSmsAVMultiDestinationOperationCompleted(ByVal arg As Object)
            ' The outcome is dropped when no handler is attached.
            If (Not (Me.SendSmsAVMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with typed args that wrap the base class's results.
                RaiseEvent SendSmsAVMultiDestinationCompleted(Me, New SendSmsAVMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendMMS(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal picUrl As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendMMSReturn")> Integer
            ' picUrl goes fourth, after the message and before the credentials: to, from, message,
            ' picUrl, username, password.
            Dim results() As Object = Me.Invoke("SendMMS", New Object() {[to], from, message, picUrl, username, password})
            ' Nothing in the first reply element becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendMMS(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal picUrl As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Six-element array matching the blocking SendMMS order.
            Return Me.BeginInvoke("SendMMS", New Object() {[to], from, message, picUrl, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendMMS(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Ends the SendMMS request and rethrows any failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendMMSAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal picUrl As String, ByVal username As String, ByVal password As String)
            ' Forwards with Nothing as userState.
            Me.SendMMSAsync([to], from, message, picUrl, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendMMSAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal picUrl As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Builds the SendMMS completion delegate on first use.
            If (Me.SendMMSOperationCompleted Is Nothing) Then
                Me.SendMMSOperationCompleted = AddressOf Me.OnSendMMSOperationCompleted
            End If
            ' The order must match the blocking call, or picUrl and message would swap places
            ' unnoticed.
            Me.InvokeAsync("SendMMS", New Object() {[to], from, message, picUrl, username, password}, Me.SendMMSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SendMMSCompleted after the request ends.
        ''' </summary>
        Private Sub OnSendMMSOperationCompleted(ByVal arg As Object)
            ' Without a handler, results and errors are discarded.
            If (Not (Me.SendMMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Carries the results, error, cancellation flag and userState into the
                ' SendMMS-specific args.
                RaiseEvent SendMMSCompleted(Me, New SendMMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendMultiPersonalizedSAVMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations As String(), ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String) As <System.Xml.Serialization.SoapElementAttribute("SendMultiPersonalizedSAVMultiDestinationReturn")> Integer
            ' Eleven parameters become an eleven-element array. personalizations occupies one slot
            ' as a whole String array, which the serializer writes as a SOAP-encoded array; an
            ' array of three strings therefore still counts as one argument. fields stays a single
            ' string.
            Dim results() As Object = Me.Invoke("SendMultiPersonalizedSAVMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, key, timeoutSeconds, emailNotification, phoneNotification})
            ' As elsewhere, a Nothing result becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendMultiPersonalizedSAVMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations As String(), ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same eleven-element array, with personalizations seventh, followed by key,
            ' timeoutSeconds and the two notification strings.
            Return Me.BeginInvoke("SendMultiPersonalizedSAVMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, key, timeoutSeconds, emailNotification, phoneNotification}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendMultiPersonalizedSAVMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Ends the request started by BeginSendMultiPersonalizedSAVMultiDestination and
            ' rethrows any error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendMultiPersonalizedSAVMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations As String(), ByVal key As String, ByVal timeoutSeconds As String, ByVal emailNotification As String, ByVal phoneNotification As String)
            ' Appends Nothing as userState and forwards the other eleven arguments unchanged to
            ' the overload that takes a user state.
            Me.SendMultiPersonalizedSAVMultiDestinationAsync([to], from, message, username, password, fields, personalizations, key, timeoutSeconds, emailNotification, phoneNotification, Nothing)
        End Sub
        
    End Class
    
End Namespace
