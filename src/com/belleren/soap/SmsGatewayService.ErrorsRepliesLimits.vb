' Client-side SOAP calls for an SMS gateway service: looking up error text, recording product
' errors, listing reply campaigns and replies, and reading or setting a user's low and upper
' limits. Each remote operation is reached through the same string key in up to three ways: a
' blocking call through Invoke, a Begin/End pair through BeginInvoke and EndInvoke, and
' event-based Async overloads. The Async overloads route completion through a private handler that
' raises the matching Completed event. The Async forms share per-operation callback fields on the
' instance, which are created on first use. Arguments travel as an Object array whose order must
' match what the service expects, and the single return value comes back as the first element of
' the results array.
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
        ''' InvokeAsync is given this completion handler for GetProductBroadcast. The platform calls
        ''' it once the call finishes, on the synchronization context that was captured when the
        ''' call started.
        ''' </summary>
        Private Sub OnGetProductBroadcastOperationCompleted(ByVal arg As Object)
            ' GetProductBroadcastCompletedEvent is the hidden backing field that Visual Basic
            ' creates for the GetProductBroadcastCompleted event. It is Nothing when no handler is
            ' attached, and then the outcome, including any error, is dropped without notice.
            If (Not (Me.GetProductBroadcastCompletedEvent) Is Nothing) Then
                ' The platform passes an InvokeCompletedEventArgs as Object here. The cast keeps
                ' the results, the error, the cancellation flag and the caller's state together.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed along rather than thrown, so a failed call
                ' reaches handlers as event data, not as an exception on this thread.
                RaiseEvent GetProductBroadcastCompleted(Me, New GetProductBroadcastCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function ErrorMessage(ByVal errorCode As Integer) As <System.Xml.Serialization.SoapElementAttribute("ErrorMessageReturn")> String
            ' This call blocks until the service replies, and a SOAP fault or transport failure
            ' surfaces as an exception instead of a return value. The string key must equal the
            ' method's message name, because Invoke finds this method's serialization metadata by
            ' that key.
            Dim results() As Object = Me.Invoke("ErrorMessage", New Object() {errorCode})
            ' The reply has one return part, read from index 0. If the service sends no string,
            ' the result is Nothing, not an empty string.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Function BeginErrorMessage(ByVal errorCode As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This starts the same request without blocking. The callback runs when the reply
            ' arrives, and the returned IAsyncResult must later be passed to EndErrorMessage to
            ' obtain the text.
            Return Me.BeginInvoke("ErrorMessage", New Object() {errorCode}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndErrorMessage(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke waits if the call is still running, and it rethrows any failure that
            ' occurred during the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub ErrorMessageAsync(ByVal errorCode As Integer)
            ' This overload passes Nothing as the user state, so the caller gets no token for
            ' telling concurrent replies apart or for cancelling this particular call.
            Me.ErrorMessageAsync(errorCode, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub ErrorMessageAsync(ByVal errorCode As Integer, ByVal userState As Object)
            ' The callback delegate is created only on the first ErrorMessageAsync call and is
            ' then reused for every later call on this instance.
            If (Me.ErrorMessageOperationCompleted Is Nothing) Then
                Me.ErrorMessageOperationCompleted = AddressOf Me.OnErrorMessageOperationCompleted
            End If
            ' This returns at once, and the reply is delivered to
            ' OnErrorMessageOperationCompleted. A non-Nothing userState must differ from that of
            ' every call still pending on this proxy, because the platform tracks outstanding
            ' calls by it.
            Me.InvokeAsync("ErrorMessage", New Object() {errorCode}, Me.ErrorMessageOperationCompleted, userState)
        End Sub

        Private Sub OnErrorMessageOperationCompleted(ByVal arg As Object)
            ' As with every handler in this class, the reply is discarded when nothing is
            ' subscribed to ErrorMessageCompleted.
            If (Not (Me.ErrorMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ErrorMessageCompleted(Me, New ErrorMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function AddProductError(ByVal product As String, ByVal errorCode As Integer, ByVal errorDesc As String, ByVal userId As String, ByVal userPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AddProductErrorReturn")> Integer
            ' Arguments are positional, in this order: product, errorCode, errorDesc, userId,
            ' userPassword. Swapping two of the strings would still compile but would send each
            ' value in the wrong message part.
            Dim results() As Object = Me.Invoke("AddProductError", New Object() {product, errorCode, errorDesc, userId, userPassword})
            ' CType of Nothing to Integer yields 0, so an empty return part cannot be told apart
            ' from a real zero.
            Return CType(results(0), Integer)
        End Function

        '''<remarks/>
        Public Function BeginAddProductError(ByVal product As String, ByVal errorCode As Integer, ByVal errorDesc As String, ByVal userId As String, ByVal userPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This builds the same five-element array as the blocking call. If the service's
            ' parameter list changes, the blocking, Begin and Async paths must all be updated
            ' together.
            Return Me.BeginInvoke("AddProductError", New Object() {product, errorCode, errorDesc, userId, userPassword}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndAddProductError(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' This uses the same conversion as the blocking form. Pass the IAsyncResult from
            ' BeginAddProductError here once.
            Return CType(results(0), Integer)
        End Function

        '''<remarks/>
        Public Overloads Sub AddProductErrorAsync(ByVal product As String, ByVal errorCode As Integer, ByVal errorDesc As String, ByVal userId As String, ByVal userPassword As String)
            ' The request goes out with no user state, so the Completed event's UserState will be
            ' Nothing for this call.
            Me.AddProductErrorAsync(product, errorCode, errorDesc, userId, userPassword, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub AddProductErrorAsync(ByVal product As String, ByVal errorCode As Integer, ByVal errorDesc As String, ByVal userId As String, ByVal userPassword As String, ByVal userState As Object)
            ' Every Async method in this file guards its own callback field in this way, so no new
            ' delegate is allocated for each call.
            If (Me.AddProductErrorOperationCompleted Is Nothing) Then
                Me.AddProductErrorOperationCompleted = AddressOf Me.OnAddProductErrorOperationCompleted
            End If
            ' userState is passed unchanged into AddProductErrorCompletedEventArgs, which lets a
            ' handler match a reply to its request when several calls are pending.
            Me.InvokeAsync("AddProductError", New Object() {product, errorCode, errorDesc, userId, userPassword}, Me.AddProductErrorOperationCompleted, userState)
        End Sub

        Private Sub OnAddProductErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddProductErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result travels inside Results, so handlers read it from the event
                ' arguments rather than from a return value.
                RaiseEvent AddProductErrorCompleted(Me, New AddProductErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function GetSmsReplyCampaigns(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetSmsReplyCampaignsReturn")> String()
            ' The credentials travel as ordinary message parts with each request, username first,
            ' then password.
            Dim results() As Object = Me.Invoke("GetSmsReplyCampaigns", New Object() {username, password})
            ' The reply is a string array whose per-element layout is set by the service. A
            ' missing array comes back as Nothing, so callers should check for it before indexing
            ' or looping.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Function BeginGetSmsReplyCampaigns(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The arguments match the blocking call exactly. The caller's asyncState is available
            ' later through the IAsyncResult.
            Return Me.BeginInvoke("GetSmsReplyCampaigns", New Object() {username, password}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetSmsReplyCampaigns(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The array is returned as produced by EndInvoke, with no copy or check on its length.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Overloads Sub GetSmsReplyCampaignsAsync(ByVal username As String, ByVal password As String)
            ' This is the short form with no user state, which suits a caller that has only one
            ' call outstanding.
            Me.GetSmsReplyCampaignsAsync(username, password, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetSmsReplyCampaignsAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The field is created once, and later calls reuse it.
            If (Me.GetSmsReplyCampaignsOperationCompleted Is Nothing) Then
                Me.GetSmsReplyCampaignsOperationCompleted = AddressOf Me.OnGetSmsReplyCampaignsOperationCompleted
            End If
            ' The result arrives through GetSmsReplyCampaignsCompleted, on the context captured
            ' when this call began.
            Me.InvokeAsync("GetSmsReplyCampaigns", New Object() {username, password}, Me.GetSmsReplyCampaignsOperationCompleted, userState)
        End Sub

        Private Sub OnGetSmsReplyCampaignsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSmsReplyCampaignsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string array is wrapped unchanged in the event arguments, together with any
                ' error or cancellation.
                RaiseEvent GetSmsReplyCampaignsCompleted(Me, New GetSmsReplyCampaignsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function GetSmsReplyCampaignsAndNumbers(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetSmsReplyCampaignsAndNumbersReturn")> String()
            ' This has the same request shape as GetSmsReplyCampaigns. Only the operation key and
            ' the response element name differ, so the two are easy to mix up when editing.
            Dim results() As Object = Me.Invoke("GetSmsReplyCampaignsAndNumbers", New Object() {username, password})
            ' A missing reply gives Nothing here, as in the other array-returning calls.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Function BeginGetSmsReplyCampaignsAndNumbers(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The key must stay identical to the one used by the blocking form, or the Begin path
            ' would call a different operation.
            Return Me.BeginInvoke("GetSmsReplyCampaignsAndNumbers", New Object() {username, password}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetSmsReplyCampaignsAndNumbers(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Any fault raised by the service is rethrown here, not in the Begin call.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Overloads Sub GetSmsReplyCampaignsAndNumbersAsync(ByVal username As String, ByVal password As String)
            ' This forwards to the full overload with Nothing as the user state.
            Me.GetSmsReplyCampaignsAndNumbersAsync(username, password, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetSmsReplyCampaignsAndNumbersAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The same callback field is created on first use.
            If (Me.GetSmsReplyCampaignsAndNumbersOperationCompleted Is Nothing) Then
                Me.GetSmsReplyCampaignsAndNumbersOperationCompleted = AddressOf Me.OnGetSmsReplyCampaignsAndNumbersOperationCompleted
            End If
            ' The request goes out at once, and completion is reported through
            ' OnGetSmsReplyCampaignsAndNumbersOperationCompleted.
            Me.InvokeAsync("GetSmsReplyCampaignsAndNumbers", New Object() {username, password}, Me.GetSmsReplyCampaignsAndNumbersOperationCompleted, userState)
        End Sub

        Private Sub OnGetSmsReplyCampaignsAndNumbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSmsReplyCampaignsAndNumbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event carries this operation's own EventArgs type, so its handlers never
                ' receive results from GetSmsReplyCampaigns.
                RaiseEvent GetSmsReplyCampaignsAndNumbersCompleted(Me, New GetSmsReplyCampaignsAndNumbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function GetSmsRepliesList(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String) As <System.Xml.Serialization.SoapElementAttribute("GetSmsRepliesListReturn")> String()
            ' dateFrom is sent as a string rather than a date, so its format is whatever the
            ' service accepts, and nothing here checks it. Order: campaignId, username, password,
            ' dateFrom.
            Dim results() As Object = Me.Invoke("GetSmsRepliesList", New Object() {campaignId, username, password, dateFrom})
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Function BeginGetSmsRepliesList(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The four arguments keep the same order as in the blocking call.
            Return Me.BeginInvoke("GetSmsRepliesList", New Object() {campaignId, username, password, dateFrom}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetSmsRepliesList(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The result is cast straight to a string array, and an empty reply gives Nothing.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Overloads Sub GetSmsRepliesListAsync(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String)
            ' This forwards with Nothing as the user state.
            Me.GetSmsRepliesListAsync(campaignId, username, password, dateFrom, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetSmsRepliesListAsync(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String, ByVal userState As Object)
            ' The callback field is lazily created and then reused by every later
            ' GetSmsRepliesListAsync call.
            If (Me.GetSmsRepliesListOperationCompleted Is Nothing) Then
                Me.GetSmsRepliesListOperationCompleted = AddressOf Me.OnGetSmsRepliesListOperationCompleted
            End If
            ' Completion is reported through GetSmsRepliesListCompleted, whose event is separate
            ' from that of the three-argument variant.
            Me.InvokeAsync("GetSmsRepliesList", New Object() {campaignId, username, password, dateFrom}, Me.GetSmsRepliesListOperationCompleted, userState)
        End Sub

        Private Sub OnGetSmsRepliesListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSmsRepliesListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any error and the cancellation flag reach handlers inside the event arguments.
                RaiseEvent GetSmsRepliesListCompleted(Me, New GetSmsRepliesListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.WebMethodAttribute(MessageName:="GetSmsRepliesList1"), _
         System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
             "services/SmsGateway")> _
        Public Function GetSmsRepliesList(ByVal campaignId As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetSmsRepliesListReturn")> String()
            ' The three-argument overload is keyed as GetSmsRepliesList1 to match its MessageName
            ' attribute, because two methods in one proxy cannot share a message name. Using
            ' "GetSmsRepliesList" here would point Invoke at the four-argument method's metadata,
            ' which expects four values.
            Dim results() As Object = Me.Invoke("GetSmsRepliesList1", New Object() {campaignId, username, password})
            ' The return element name is the same as in the four-argument form, so the conversion
            ' is the same too.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Function BeginGetSmsRepliesList1(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The 1 suffix keeps this path's names, callback field and Completed event separate
            ' from the four-argument GetSmsRepliesList, so handlers of one never see replies of
            ' the other.
            Return Me.BeginInvoke("GetSmsRepliesList1", New Object() {campaignId, username, password}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetSmsRepliesList1(ByVal asyncResult As System.IAsyncResult) As String()
            ' The IAsyncResult passed here must come from BeginGetSmsRepliesList1, not from
            ' BeginGetSmsRepliesList.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Overloads Sub GetSmsRepliesList1Async(ByVal campaignId As String, ByVal username As String, ByVal password As String)
            ' This forwards with Nothing as the user state.
            Me.GetSmsRepliesList1Async(campaignId, username, password, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetSmsRepliesList1Async(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The callback field is created on first use, separately from the one for the
            ' four-argument variant.
            If (Me.GetSmsRepliesList1OperationCompleted Is Nothing) Then
                Me.GetSmsRepliesList1OperationCompleted = AddressOf Me.OnGetSmsRepliesList1OperationCompleted
            End If
            ' The three-element array has no dateFrom part, which matches the metadata registered
            ' under GetSmsRepliesList1.
            Me.InvokeAsync("GetSmsRepliesList1", New Object() {campaignId, username, password}, Me.GetSmsRepliesList1OperationCompleted, userState)
        End Sub

        Private Sub OnGetSmsRepliesList1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSmsRepliesList1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are wrapped in GetSmsRepliesList1CompletedEventArgs and raised only when
                ' a handler is attached.
                RaiseEvent GetSmsRepliesList1Completed(Me, New GetSmsRepliesList1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function GetSmsReplies(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String) As <System.Xml.Serialization.SoapElementAttribute("GetSmsRepliesReturn")> String()
            ' The parameters mirror those of GetSmsRepliesList. The two operations differ in key
            ' and response element, and what each returns is decided by the service.
            Dim results() As Object = Me.Invoke("GetSmsReplies", New Object() {campaignId, username, password, dateFrom})
            ' The reply is read from index 0 as a string array, and it is Nothing when absent.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Function BeginGetSmsReplies(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order here must match the blocking GetSmsReplies call.
            Return Me.BeginInvoke("GetSmsReplies", New Object() {campaignId, username, password, dateFrom}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetSmsReplies(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Failures raised during the call are rethrown at this point.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Overloads Sub GetSmsRepliesAsync(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String)
            ' This forwards with Nothing as the user state.
            Me.GetSmsRepliesAsync(campaignId, username, password, dateFrom, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetSmsRepliesAsync(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal dateFrom As String, ByVal userState As Object)
            ' The callback field is created once per instance.
            If (Me.GetSmsRepliesOperationCompleted Is Nothing) Then
                Me.GetSmsRepliesOperationCompleted = AddressOf Me.OnGetSmsRepliesOperationCompleted
            End If
            ' The reply goes to OnGetSmsRepliesOperationCompleted, and from there to
            ' GetSmsRepliesCompleted.
            Me.InvokeAsync("GetSmsReplies", New Object() {campaignId, username, password, dateFrom}, Me.GetSmsRepliesOperationCompleted, userState)
        End Sub

        Private Sub OnGetSmsRepliesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSmsRepliesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error and cancellation flag are carried in the event arguments rather than
                ' thrown.
                RaiseEvent GetSmsRepliesCompleted(Me, New GetSmsRepliesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.WebMethodAttribute(MessageName:="GetSmsReplies1"), _
         System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
             "services/SmsGateway")> _
        Public Function GetSmsReplies(ByVal campaignId As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetSmsRepliesReturn")> String()
            ' This overload is keyed GetSmsReplies1 for the same message-name reason as
            ' GetSmsRepliesList1, and it sends no dateFrom.
            Dim results() As Object = Me.Invoke("GetSmsReplies1", New Object() {campaignId, username, password})
            ' The conversion is the same as in the four-argument GetSmsReplies.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Function BeginGetSmsReplies1(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The suffixed key has to match the one used by the blocking three-argument call.
            Return Me.BeginInvoke("GetSmsReplies1", New Object() {campaignId, username, password}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetSmsReplies1(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Pair this only with an IAsyncResult from BeginGetSmsReplies1.
            Return CType(results(0), String())
        End Function

        '''<remarks/>
        Public Overloads Sub GetSmsReplies1Async(ByVal campaignId As String, ByVal username As String, ByVal password As String)
            ' This forwards with Nothing as the user state.
            Me.GetSmsReplies1Async(campaignId, username, password, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetSmsReplies1Async(ByVal campaignId As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' This callback field is separate from GetSmsRepliesOperationCompleted.
            If (Me.GetSmsReplies1OperationCompleted Is Nothing) Then
                Me.GetSmsReplies1OperationCompleted = AddressOf Me.OnGetSmsReplies1OperationCompleted
            End If
            ' Completion is reported through GetSmsReplies1Completed.
            Me.InvokeAsync("GetSmsReplies1", New Object() {campaignId, username, password}, Me.GetSmsReplies1OperationCompleted, userState)
        End Sub

        Private Sub OnGetSmsReplies1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSmsReplies1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is raised only when something subscribes to GetSmsReplies1Completed.
                RaiseEvent GetSmsReplies1Completed(Me, New GetSmsReplies1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function GetUserLowLimit(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserLowLimitReturn")> Integer
            ' The limit comes back as an Integer.
            Dim results() As Object = Me.Invoke("GetUserLowLimit", New Object() {username, password})
            ' An empty reply converts to 0, the same value that a zero limit on the service would
            ' produce.
            Return CType(results(0), Integer)
        End Function

        '''<remarks/>
        Public Function BeginGetUserLowLimit(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The request is the same two-part, credential-only one as the blocking form.
            Return Me.BeginInvoke("GetUserLowLimit", New Object() {username, password}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetUserLowLimit(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Faults surface here, and an empty result still converts to 0.
            Return CType(results(0), Integer)
        End Function

        '''<remarks/>
        Public Overloads Sub GetUserLowLimitAsync(ByVal username As String, ByVal password As String)
            ' This forwards with Nothing as the user state.
            Me.GetUserLowLimitAsync(username, password, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetUserLowLimitAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The callback field is created on first use.
            If (Me.GetUserLowLimitOperationCompleted Is Nothing) Then
                Me.GetUserLowLimitOperationCompleted = AddressOf Me.OnGetUserLowLimitOperationCompleted
            End If
            ' The Integer result is delivered through GetUserLowLimitCompleted.
            Me.InvokeAsync("GetUserLowLimit", New Object() {username, password}, Me.GetUserLowLimitOperationCompleted, userState)
        End Sub

        Private Sub OnGetUserLowLimitOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserLowLimitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The boxed Integer stays inside Results until a handler reads it.
                RaiseEvent GetUserLowLimitCompleted(Me, New GetUserLowLimitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function GetUserUpperLimit(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserUpperLimitReturn")> Integer
            ' This mirrors GetUserLowLimit except for the key and the response element name.
            Dim results() As Object = Me.Invoke("GetUserUpperLimit", New Object() {username, password})
            ' As with the low limit, an empty reply reads as 0.
            Return CType(results(0), Integer)
        End Function

        '''<remarks/>
        Public Function BeginGetUserUpperLimit(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The key must match the blocking GetUserUpperLimit call.
            Return Me.BeginInvoke("GetUserUpperLimit", New Object() {username, password}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndGetUserUpperLimit(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Failures raised during the call are rethrown here.
            Return CType(results(0), Integer)
        End Function

        '''<remarks/>
        Public Overloads Sub GetUserUpperLimitAsync(ByVal username As String, ByVal password As String)
            ' This forwards with Nothing as the user state.
            Me.GetUserUpperLimitAsync(username, password, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetUserUpperLimitAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The callback field is created once and then reused.
            If (Me.GetUserUpperLimitOperationCompleted Is Nothing) Then
                Me.GetUserUpperLimitOperationCompleted = AddressOf Me.OnGetUserUpperLimitOperationCompleted
            End If
            ' The reply is routed to OnGetUserUpperLimitOperationCompleted.
            Me.InvokeAsync("GetUserUpperLimit", New Object() {username, password}, Me.GetUserUpperLimitOperationCompleted, userState)
        End Sub

        Private Sub OnGetUserUpperLimitOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserUpperLimitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised only when a handler is attached.
                RaiseEvent GetUserUpperLimitCompleted(Me, New GetUserUpperLimitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function SetUserLowLimit(ByVal username As String, ByVal password As String, ByVal limit As Integer) As <System.Xml.Serialization.SoapElementAttribute("SetUserLowLimitReturn")> Boolean
            ' limit is sent as an Integer with no range check here. This code does not enforce any
            ' relation between the low and upper limits, so checking their ordering is left to the
            ' service.
            Dim results() As Object = Me.Invoke("SetUserLowLimit", New Object() {username, password, limit})
            ' CType of Nothing to Boolean yields False, so a missing return value reads the same
            ' as a refused update.
            Return CType(results(0), Boolean)
        End Function

        '''<remarks/>
        Public Function BeginSetUserLowLimit(ByVal username As String, ByVal password As String, ByVal limit As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The three arguments keep the order username, password, limit.
            Return Me.BeginInvoke("SetUserLowLimit", New Object() {username, password, limit}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndSetUserLowLimit(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' An empty reply reads as False here as well.
            Return CType(results(0), Boolean)
        End Function

        '''<remarks/>
        Public Overloads Sub SetUserLowLimitAsync(ByVal username As String, ByVal password As String, ByVal limit As Integer)
            ' This forwards with Nothing as the user state.
            Me.SetUserLowLimitAsync(username, password, limit, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SetUserLowLimitAsync(ByVal username As String, ByVal password As String, ByVal limit As Integer, ByVal userState As Object)
            ' The callback field is created on first use.
            If (Me.SetUserLowLimitOperationCompleted Is Nothing) Then
                Me.SetUserLowLimitOperationCompleted = AddressOf Me.OnSetUserLowLimitOperationCompleted
            End If
            ' The Boolean outcome is delivered through SetUserLowLimitCompleted rather than being
            ' returned.
            Me.InvokeAsync("SetUserLowLimit", New Object() {username, password, limit}, Me.SetUserLowLimitOperationCompleted, userState)
        End Sub

        Private Sub OnSetUserLowLimitOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUserLowLimitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments carry the Boolean together with any error, so handlers
                ' should check the error before trusting the value.
                RaiseEvent SetUserLowLimitCompleted(Me, New SetUserLowLimitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/" & _
            "services/SmsGateway")> _
        Public Function SetUserUpperLimit(ByVal username As String, ByVal password As String, ByVal limit As Integer) As <System.Xml.Serialization.SoapElementAttribute("SetUserUpperLimitReturn")> Boolean
            ' This sends the same three-part request as SetUserLowLimit, with username, password
            ' and limit in that order.
            Dim results() As Object = Me.Invoke("SetUserUpperLimit", New Object() {username, password, limit})
            ' As with the low limit, False covers both a refused update and a reply with no value.
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
