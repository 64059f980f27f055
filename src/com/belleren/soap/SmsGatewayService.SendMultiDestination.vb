' Wraps a set of remote SOAP RPC operations as methods on a client proxy, most of them offered as
' a blocking call, a Begin/End pair and an event-based Async call that reports through a Completed
' event. Every shape packs its arguments into an object array in the same order as the remote
' parameter list and hands that array, with the operation name, to the SoapHttpClientProtocol
' base. The base serializes the request, sends it, and returns the response values as an object
' array whose first element is the integer result. On the event-based path, each operation lazily
' caches one SendOrPostCallback in a field that all of its calls share, and that callback turns
' the base class's InvokeCompletedEventArgs into an operation-specific args object. A Begin call
' yields the result, or surfaces the failure, only when its IAsyncResult is passed to the matching
' End method.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Starts the Email operation without blocking the caller. Seven values are sent, with
        ''' personalizations as a string array after the single fields string. The IAsyncResult
        ''' returned here must later go to EndSendMultiPersonalizedMultiDestinationEmail. The
        ''' callback runs once the exchange finishes, not necessarily on the calling thread, and
        ''' asyncState comes back unchanged as IAsyncResult.AsyncState.
        ''' </summary>
        Public Function BeginSendMultiPersonalizedMultiDestinationEmail(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The operation name string is what the base class uses to pick the remote operation
            ' and its metadata, so it must match the server exactly, character for character.
            Return Me.BeginInvoke("SendMultiPersonalizedMultiDestinationEmail", New Object() {[to], from, message, username, password, fields, personalizations}, callback, asyncState)
        End Function

        Public Function EndSendMultiPersonalizedMultiDestinationEmail(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits for the exchange if it is still running. It also rethrows any
            ' transport error or SOAP fault raised during the call, so failures started by Begin
            ' surface here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Index 0 holds the single return value. For example, a response element carrying 42
            ' gives a one-element array {42}, and CType converts that boxed value to the Integer
            ' 42.
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so the only outcome is the Completed event. Without a
        ''' distinct state object, a handler cannot tell overlapping calls apart, and CancelAsync
        ''' cannot target this call.
        ''' </summary>
        Public Overloads Sub SendMultiPersonalizedMultiDestinationEmailAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String)
            Me.SendMultiPersonalizedMultiDestinationEmailAsync([to], from, message, username, password, fields, personalizations, Nothing)
        End Sub

        ''' <summary>
        ''' The event-based entry point. It returns immediately, and the outcome is reported only
        ''' through SendMultiPersonalizedMultiDestinationEmailCompleted.
        ''' </summary>
        Public Overloads Sub SendMultiPersonalizedMultiDestinationEmailAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal userState As Object)
            ' The delegate field is filled on first use and reused afterwards, so every later call
            ' for this operation shares one callback instance instead of allocating a new one.
            If (Me.SendMultiPersonalizedMultiDestinationEmailOperationCompleted Is Nothing) Then
                Me.SendMultiPersonalizedMultiDestinationEmailOperationCompleted = AddressOf Me.OnSendMultiPersonalizedMultiDestinationEmailOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so the completion
            ' callback, and with it the Completed event, runs there. In a forms application that
            ' is the UI thread. userState is handed back in the event args.
            Me.InvokeAsync("SendMultiPersonalizedMultiDestinationEmail", New Object() {[to], from, message, username, password, fields, personalizations}, Me.SendMultiPersonalizedMultiDestinationEmailOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether by success, fault or cancellation. arg is the
        ''' completion data produced by the base class.
        ''' </summary>
        Private Sub OnSendMultiPersonalizedMultiDestinationEmailOperationCompleted(ByVal arg As Object)
            ' Reads the hidden backing field of the Completed event. With no handler attached,
            ' nothing happens and no args object is built.
            If (Not (Me.SendMultiPersonalizedMultiDestinationEmailCompletedEvent) Is Nothing) Then
                ' InvokeAsync delivers its completion data as InvokeCompletedEventArgs, which is
                ' why the direct cast is used.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four values are forwarded as they are. When Error is set or Cancelled is
                ' true, Results carries no usable return value, so handlers need to check those
                ' first.
                RaiseEvent SendMultiPersonalizedMultiDestinationEmailCompleted(Me, New SendMultiPersonalizedMultiDestinationEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call with five string arguments, where service takes the second slot that the
        ''' other methods use for from. SoapRpcMethod selects RPC style with an empty SOAPAction.
        ''' The request is written in one namespace and the response is read from another, and both
        ''' must match the server or the reply cannot be deserialized. SoapElement names the return
        ''' element whose integer content becomes the result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function SendSmsMultiDestinationMT(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsMultiDestinationMTReturn")> Integer
            ' Invoke throws SoapException for a SOAP fault and WebException for transport
            ' failures, so a failed call never reaches the return line.
            Dim results() As Object = Me.Invoke("SendSmsMultiDestinationMT", New Object() {[to], service, message, username, password})
            ' CType converts the first response value to Integer. The response carries only this
            ' one value.
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Async start for the service-based variant. The argument array is built in the same order
        ''' as the blocking call, since values are matched to remote parameters by position.
        ''' </summary>
        Public Function BeginSendSmsMultiDestinationMT(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Swapping service and message in this array would send each value under the wrong
            ' parameter without any error on the client side.
            Return Me.BeginInvoke("SendSmsMultiDestinationMT", New Object() {[to], service, message, username, password}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Must receive the IAsyncResult produced by BeginSendSmsMultiDestinationMT. An
        ''' IAsyncResult from a different Begin method would not belong to this operation.
        ''' </summary>
        Public Function EndSendSmsMultiDestinationMT(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Blocks if the call is still in flight, and rethrows the call's failure on the thread
            ' that calls End.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Forwards to the full overload with Nothing as userState. The state is then only used to
        ''' identify the call in the event args.
        ''' </summary>
        Public Overloads Sub SendSmsMultiDestinationMTAsync(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String)
            Me.SendSmsMultiDestinationMTAsync([to], service, message, username, password, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of the service-based send. It returns immediately and reports through
        ''' SendSmsMultiDestinationMTCompleted.
        ''' </summary>
        Public Overloads Sub SendSmsMultiDestinationMTAsync(ByVal [to] As String, ByVal service As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazy creation of the cached delegate. Because the check and the assignment are not
            ' atomic, concurrent first calls may each build a delegate, and the last one assigned
            ' wins.
            If (Me.SendSmsMultiDestinationMTOperationCompleted Is Nothing) Then
                Me.SendSmsMultiDestinationMTOperationCompleted = AddressOf Me.OnSendSmsMultiDestinationMTOperationCompleted
            End If
            ' If two calls are made with states "a" and "b", each Completed event carries its own
            ' UserState, so a handler can match results to requests.
            Me.InvokeAsync("SendSmsMultiDestinationMT", New Object() {[to], service, message, username, password}, Me.SendSmsMultiDestinationMTOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for the service-based send. It only translates the base class's data
        ''' into SendSmsMultiDestinationMTCompletedEventArgs.
        ''' </summary>
        Private Sub OnSendSmsMultiDestinationMTOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendSmsMultiDestinationMTCompletedEvent) Is Nothing) Then
                ' The cast follows from InvokeAsync always handing this callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed through as the raw object array, and the result value sits at
                ' index 0 inside it.
                RaiseEvent SendSmsMultiDestinationMTCompleted(Me, New SendSmsMultiDestinationMTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking send with five strings, from in the second slot. The wire shape matches the
        ''' service-based variant, but the remote operation and the return element name differ, so
        ''' the name alone selects which server operation runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function SendSmsMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsMultiDestinationReturn")> Integer
            ' Argument order to, from, message, username, password mirrors the parameter list. The
            ' serializer pairs each value with the parameter in the same position.
            Dim results() As Object = Me.Invoke("SendSmsMultiDestination", New Object() {[to], from, message, username, password})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of the from-based send. callback and asyncState are not sent to the server;
        ''' they are used only locally when the call completes.
        ''' </summary>
        Public Function BeginSendSmsMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendSmsMultiDestination", New Object() {[to], from, message, username, password}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Ends the from-based send and returns its integer result, or throws the error the call
        ''' produced.
        ''' </summary>
        Public Function EndSendSmsMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Nothing as userState means the call cannot later be singled out by state.
        ''' </summary>
        Public Overloads Sub SendSmsMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String)
            Me.SendSmsMultiDestinationAsync([to], from, message, username, password, Nothing)
        End Sub

        ''' <summary>
        ''' Reuses one callback delegate per proxy instance for every call to this operation, then
        ''' starts the exchange and returns at once.
        ''' </summary>
        Public Overloads Sub SendSmsMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.SendSmsMultiDestinationOperationCompleted Is Nothing) Then
                Me.SendSmsMultiDestinationOperationCompleted = AddressOf Me.OnSendSmsMultiDestinationOperationCompleted
            End If
            ' The completion callback runs on the synchronization context captured here, not on
            ' the thread that receives the response.
            Me.InvokeAsync("SendSmsMultiDestination", New Object() {[to], from, message, username, password}, Me.SendSmsMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Handler reached only through the delegate cached in
        ''' SendSmsMultiDestinationOperationCompleted.
        ''' </summary>
        Private Sub OnSendSmsMultiDestinationOperationCompleted(ByVal arg As Object)
            ' Returns early when no handler is subscribed, so an unobserved call's result and
            ' error are dropped.
            If (Not (Me.SendSmsMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendSmsMultiDestinationCompleted(Me, New SendSmsMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking queue call taking one personalizations string and a Long minutes value. Long is
        ''' serialized as a 64-bit integer, and the value is sent exactly as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function QueuePersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String, ByVal minutes As Long) As <System.Xml.Serialization.SoapElementAttribute("QueuePersonalizedMultiDestinationReturn")> Integer
            ' Seven arguments with minutes last. Its position must stay last because the values
            ' are matched to remote parameters by position.
            Dim results() As Object = Me.Invoke("QueuePersonalizedMultiDestination", New Object() {[to], from, message, username, password, personalizations, minutes})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of the personalized queue call. Its argument list is the blocking one
        ''' followed by callback and asyncState.
        ''' </summary>
        Public Function BeginQueuePersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String, ByVal minutes As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("QueuePersonalizedMultiDestination", New Object() {[to], from, message, username, password, personalizations, minutes}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the integer from the queued personalized call once the exchange is done,
        ''' rethrowing any failure.
        ''' </summary>
        Public Function EndQueuePersonalizedMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Shorthand overload that fixes userState to Nothing.
        ''' </summary>
        Public Overloads Sub QueuePersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String, ByVal minutes As Long)
            Me.QueuePersonalizedMultiDestinationAsync([to], from, message, username, password, personalizations, minutes, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based personalized queue. The minutes value travels boxed inside the object array,
        ''' like the other arguments.
        ''' </summary>
        Public Overloads Sub QueuePersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String, ByVal minutes As Long, ByVal userState As Object)
            ' Lazily builds the one callback delegate used by every Async call to this operation
            ' on this proxy.
            If (Me.QueuePersonalizedMultiDestinationOperationCompleted Is Nothing) Then
                Me.QueuePersonalizedMultiDestinationOperationCompleted = AddressOf Me.OnQueuePersonalizedMultiDestinationOperationCompleted
            End If
            Me.InvokeAsync("QueuePersonalizedMultiDestination", New Object() {[to], from, message, username, password, personalizations, minutes}, Me.QueuePersonalizedMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the completion data in QueuePersonalizedMultiDestinationCompletedEventArgs for
        ''' subscribers.
        ''' </summary>
        Private Sub OnQueuePersonalizedMultiDestinationOperationCompleted(ByVal arg As Object)
            ' Without subscribers, nothing is raised and no args object is built.
            If (Not (Me.QueuePersonalizedMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent QueuePersonalizedMultiDestinationCompleted(Me, New QueuePersonalizedMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking queue call in which fields is one string and personalizations is a string
        ''' array. Each array element is serialized as an item of a SOAP-encoded array, and minutes
        ''' follows as a 64-bit integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function QueueMultiPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long) As <System.Xml.Serialization.SoapElementAttribute("QueueMultiPersonalizedMultiDestinationReturn")> Integer
            ' Eight arguments. The array sits in the seventh position, and a Nothing array is sent
            ' as whatever the serializer writes for a null value.
            Dim results() As Object = Me.Invoke("QueueMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, minutes})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of the multi-personalized queue call. The eight remote arguments come first,
        ''' then callback and asyncState.
        ''' </summary>
        Public Function BeginQueueMultiPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("QueueMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, minutes}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Completes the multi-personalized queue call and converts its first response value to
        ''' Integer.
        ''' </summary>
        Public Function EndQueueMultiPersonalizedMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState to the full overload below.
        ''' </summary>
        Public Overloads Sub QueueMultiPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long)
            Me.QueueMultiPersonalizedMultiDestinationAsync([to], from, message, username, password, fields, personalizations, minutes, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form. The caller's array reference is placed into the object array, so
        ''' changing its elements before serialization would change what is sent.
        ''' </summary>
        Public Overloads Sub QueueMultiPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long, ByVal userState As Object)
            ' The delegate field stays set for the life of the proxy after the first call.
            If (Me.QueueMultiPersonalizedMultiDestinationOperationCompleted Is Nothing) Then
                Me.QueueMultiPersonalizedMultiDestinationOperationCompleted = AddressOf Me.OnQueueMultiPersonalizedMultiDestinationOperationCompleted
            End If
            Me.InvokeAsync("QueueMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, minutes}, Me.QueueMultiPersonalizedMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises QueueMultiPersonalizedMultiDestinationCompleted with the forwarded results,
        ''' error, cancellation flag and user state.
        ''' </summary>
        Private Sub OnQueueMultiPersonalizedMultiDestinationOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueueMultiPersonalizedMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent QueueMultiPersonalizedMultiDestinationCompleted(Me, New QueueMultiPersonalizedMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same eight parameters as QueueMultiPersonalizedMultiDestination, but a separately named
        ''' remote operation with its own return element. The new_ prefix is part of the name the
        ''' server must recognise.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function new_QueueMultiPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long) As <System.Xml.Serialization.SoapElementAttribute("new_QueueMultiPersonalizedMultiDestinationReturn")> Integer
            ' The operation name string includes the new_ prefix and must stay identical to the
            ' name this method carries.
            Dim results() As Object = Me.Invoke("new_QueueMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, minutes})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of new_QueueMultiPersonalizedMultiDestination. It must be paired with
        ''' Endnew_QueueMultiPersonalizedMultiDestination.
        ''' </summary>
        Public Function Beginnew_QueueMultiPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("new_QueueMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, minutes}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for and returns the integer result of the new_ queue operation, or rethrows its
        ''' failure.
        ''' </summary>
        Public Function Endnew_QueueMultiPersonalizedMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Convenience overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub new_QueueMultiPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long)
            Me.new_QueueMultiPersonalizedMultiDestinationAsync([to], from, message, username, password, fields, personalizations, minutes, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based form of the new_ operation. It has its own cached delegate and its own
        ''' Completed event, separate from the unprefixed queue call.
        ''' </summary>
        Public Overloads Sub new_QueueMultiPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal minutes As Long, ByVal userState As Object)
            If (Me.new_QueueMultiPersonalizedMultiDestinationOperationCompleted Is Nothing) Then
                Me.new_QueueMultiPersonalizedMultiDestinationOperationCompleted = AddressOf Me.Onnew_QueueMultiPersonalizedMultiDestinationOperationCompleted
            End If
            Me.InvokeAsync("new_QueueMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations, minutes}, Me.new_QueueMultiPersonalizedMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Translates completion data into
        ''' new_QueueMultiPersonalizedMultiDestinationCompletedEventArgs.
        ''' </summary>
        Private Sub Onnew_QueueMultiPersonalizedMultiDestinationOperationCompleted(ByVal arg As Object)
            ' Skips raising when nothing listens to the new_ completion event.
            If (Not (Me.new_QueueMultiPersonalizedMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent new_QueueMultiPersonalizedMultiDestinationCompleted(Me, New new_QueueMultiPersonalizedMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking send that adds a single personalizations string after the credentials, giving
        ''' six arguments and no minutes value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function SendPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String) As <System.Xml.Serialization.SoapElementAttribute("SendPersonalizedMultiDestinationReturn")> Integer
            ' The personalizations string goes last, and its content is sent without any change on
            ' the client side.
            Dim results() As Object = Me.Invoke("SendPersonalizedMultiDestination", New Object() {[to], from, message, username, password, personalizations})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of the personalized send. callback and asyncState stay local to this process.
        ''' </summary>
        Public Function BeginSendPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendPersonalizedMultiDestination", New Object() {[to], from, message, username, password, personalizations}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the integer from the personalized send after the exchange completes.
        ''' </summary>
        Public Function EndSendPersonalizedMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Forwards to the full overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SendPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String)
            Me.SendPersonalizedMultiDestinationAsync([to], from, message, username, password, personalizations, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based personalized send that reports through
        ''' SendPersonalizedMultiDestinationCompleted.
        ''' </summary>
        Public Overloads Sub SendPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalizations As String, ByVal userState As Object)
            If (Me.SendPersonalizedMultiDestinationOperationCompleted Is Nothing) Then
                Me.SendPersonalizedMultiDestinationOperationCompleted = AddressOf Me.OnSendPersonalizedMultiDestinationOperationCompleted
            End If
            Me.InvokeAsync("SendPersonalizedMultiDestination", New Object() {[to], from, message, username, password, personalizations}, Me.SendPersonalizedMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards the base class's four completion values into the operation-specific args type.
        ''' </summary>
        Private Sub OnSendPersonalizedMultiDestinationOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendPersonalizedMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendPersonalizedMultiDestinationCompleted(Me, New SendPersonalizedMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking form of the multi-personalized send. It has the same seven arguments as the
        ''' Email operation above, fields as one string and personalizations as an array, but
        ''' targets a different remote operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function SendMultiPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String) As <System.Xml.Serialization.SoapElementAttribute("SendMultiPersonalizedMultiDestinationReturn")> Integer
            ' The fields string precedes the personalizations array, in the same order as the
            ' parameters.
            Dim results() As Object = Me.Invoke("SendMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of the multi-personalized send. It must be paired with
        ''' EndSendMultiPersonalizedMultiDestination.
        ''' </summary>
        Public Function BeginSendMultiPersonalizedMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Converts the first response value to Integer once the multi-personalized send completes.
        ''' </summary>
        Public Function EndSendMultiPersonalizedMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Shorthand overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SendMultiPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String)
            Me.SendMultiPersonalizedMultiDestinationAsync([to], from, message, username, password, fields, personalizations, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based multi-personalized send. It uses its own cached delegate, so it cannot be
        ''' confused with the Email variant's callback.
        ''' </summary>
        Public Overloads Sub SendMultiPersonalizedMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String, ByVal userState As Object)
            If (Me.SendMultiPersonalizedMultiDestinationOperationCompleted Is Nothing) Then
                Me.SendMultiPersonalizedMultiDestinationOperationCompleted = AddressOf Me.OnSendMultiPersonalizedMultiDestinationOperationCompleted
            End If
            Me.InvokeAsync("SendMultiPersonalizedMultiDestination", New Object() {[to], from, message, username, password, fields, personalizations}, Me.SendMultiPersonalizedMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises SendMultiPersonalizedMultiDestinationCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnSendMultiPersonalizedMultiDestinationOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMultiPersonalizedMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMultiPersonalizedMultiDestinationCompleted(Me, New SendMultiPersonalizedMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking queue call with the five base strings plus a Long minutes value, giving six
        ''' arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function QueueSmsMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long) As <System.Xml.Serialization.SoapElementAttribute("QueueSmsMultiDestinationReturn")> Integer
            ' minutes is the sixth and last argument. Any Long value, including zero or a negative
            ' number, is sent without a check on the client side.
            Dim results() As Object = Me.Invoke("QueueSmsMultiDestination", New Object() {[to], from, message, username, password, minutes})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Begin form of the plain queue call. The six remote arguments come first, then callback
        ''' and asyncState.
        ''' </summary>
        Public Function BeginQueueSmsMultiDestination(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("QueueSmsMultiDestination", New Object() {[to], from, message, username, password, minutes}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the integer result of the plain queue call, or rethrows its failure.
        ''' </summary>
        Public Function EndQueueSmsMultiDestination(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Shorthand overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub QueueSmsMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long)
            Me.QueueSmsMultiDestinationAsync([to], from, message, username, password, minutes, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based plain queue call that reports through QueueSmsMultiDestinationCompleted.
        ''' </summary>
        Public Overloads Sub QueueSmsMultiDestinationAsync(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal minutes As Long, ByVal userState As Object)
            If (Me.QueueSmsMultiDestinationOperationCompleted Is Nothing) Then
                Me.QueueSmsMultiDestinationOperationCompleted = AddressOf Me.OnQueueSmsMultiDestinationOperationCompleted
            End If
            Me.InvokeAsync("QueueSmsMultiDestination", New Object() {[to], from, message, username, password, minutes}, Me.QueueSmsMultiDestinationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Builds QueueSmsMultiDestinationCompletedEventArgs from the completion data and raises
        ''' the event.
        ''' </summary>
        Private Sub OnQueueSmsMultiDestinationOperationCompleted(ByVal arg As Object)
            If (Not (Me.QueueSmsMultiDestinationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent QueueSmsMultiDestinationCompleted(Me, New QueueSmsMultiDestinationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking send with to, from, message, username and password, the same argument shape as
        ''' SendSmsMultiDestination but a separately named remote operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")> _
        Public Function SendSmsFrom(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendSmsFromReturn")> Integer
            ' Five arguments in parameter order, sent as the SendSmsFrom operation.
            Dim results() As Object = Me.Invoke("SendSmsFrom", New Object() {[to], from, message, username, password})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Starts SendSmsFrom without blocking. The returned IAsyncResult is what later yields the
        ''' integer result through EndInvoke.
        ''' </summary>
        Public Function BeginSendSmsFrom(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke returns as soon as the request is underway. Errors from the exchange
            ' appear only when the IAsyncResult is ended.
            Return Me.BeginInvoke("SendSmsFrom", New Object() {[to], from, message, username, password}, callback, asyncState)
        End Function

    End Class

End Namespace
