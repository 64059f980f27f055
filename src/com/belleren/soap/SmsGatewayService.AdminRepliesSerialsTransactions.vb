' Client-side proxy operations call a remote SMS gateway SOAP service to add admin SMS replies,
' check serials and redeem them for credits, approve or cancel transactions, look up account names
' and query user verification flags. Each operation here is offered in up to three calling styles,
' all routed through the SoapHttpClientProtocol base: a blocking call over Invoke, a Begin/End
' pair over BeginInvoke and EndInvoke, and an event-based Async method over InvokeAsync. The base
' class looks each method up by the operation name string and serializes the object array in
' order. That name and each argument's position must therefore match the method's SOAP metadata.
' Each event-based operation keeps one lazily created completion delegate, which wraps the base's
' InvokeCompletedEventArgs in a typed argument and raises the matching Completed event.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Finishes a call begun with the matching Begin method. It must receive that call's
        ''' IAsyncResult, blocks until the reply arrives, and rethrows any SOAP fault or transport
        ''' error here rather than in Begin.
        ''' </summary>
        Public Function EndAdminAddSmsReply(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke returns the return value at index 0 followed by any out parameters, and
            ' this operation has none.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' CType leaves a Nothing result as Nothing for String, so an absent or nil return
            ' element comes back as Nothing, not as an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand that passes Nothing as userState, so a Completed handler cannot tell
        ''' concurrent calls apart by their state object.
        ''' </summary>
        Public Overloads Sub AdminAddSmsReplyAsync(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminAddSmsReplyAsync(MSIDN, from, message, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant: returns at once, and the result arrives later through the
        ''' AdminAddSmsReplyCompleted event, with userState handed back unchanged.
        ''' </summary>
        Public Overloads Sub AdminAddSmsReplyAsync(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' The delegate is created on first use and then reused by later calls on this
            ' instance, so every call shares the same completion path.
            If (Me.AdminAddSmsReplyOperationCompleted Is Nothing) Then
                Me.AdminAddSmsReplyOperationCompleted = AddressOf Me.OnAdminAddSmsReplyOperationCompleted
            End If
            ' The five-element array must keep the server's parameter order. InvokeAsync follows
            ' the event-based async pattern and posts completion through the synchronization
            ' context that was current when the call began.
            Me.InvokeAsync("AdminAddSmsReply", New Object() {MSIDN, from, message, adminName, adminPassword}, Me.AdminAddSmsReplyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call ends, whether it succeeded, failed or was cancelled.
        ''' Failures arrive in the Error property instead of being thrown.
        ''' </summary>
        Private Sub OnAdminAddSmsReplyOperationCompleted(ByVal arg As Object)
            ' Is binds tighter than Not, so this tests the compiler-generated event backing field
            ' for subscribers. With no handler attached, the result and any error are discarded
            ' silently.
            If (Not (Me.AdminAddSmsReplyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies Results, Error, Cancelled and UserState into the typed argument, so
                ' handlers should check Error and Cancelled before reading the result.
                RaiseEvent AdminAddSmsReplyCompleted(Me, New AdminAddSmsReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call. The attribute selects RPC-style SOAP with an empty SOAPAction and
        ''' separate request and response namespaces, and the SoapElement attribute fixes the return
        ''' element name the reply must carry. In RPC style the parameter names also become the XML
        ''' element names, so renaming a parameter changes the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAddSmsReplyWithTelco(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAddSmsReplyWithTelcoReturn")> String
            ' Six arguments with telco at index 3, between message and the admin credentials.
            ' Passing them in the five-argument order of AdminAddSmsReply would send the admin
            ' name as telco.
            Dim results() As Object = Me.Invoke("AdminAddSmsReplyWithTelco", New Object() {MSIDN, from, message, telco, adminName, adminPassword})
            ' Casting a Nothing result to String yields Nothing, so callers must handle a missing
            ' reply value themselves.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call without blocking. The callback and asyncState pass straight to
        ''' BeginInvoke, and the returned IAsyncResult must later reach
        ''' EndAdminAddSmsReplyWithTelco.
        ''' </summary>
        Public Function BeginAdminAddSmsReplyWithTelco(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminAddSmsReplyWithTelco", New Object() {MSIDN, from, message, telco, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the reply if it is not yet complete, and rethrows any fault raised during
        ''' the call.
        ''' </summary>
        Public Function EndAdminAddSmsReplyWithTelco(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState to the full overload below.
        ''' </summary>
        Public Overloads Sub AdminAddSmsReplyWithTelcoAsync(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminAddSmsReplyWithTelcoAsync(MSIDN, from, message, telco, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results arrive through AdminAddSmsReplyWithTelcoCompleted, which is raised only if a
        ''' handler is attached when the call finishes.
        ''' </summary>
        Public Overloads Sub AdminAddSmsReplyWithTelcoAsync(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminAddSmsReplyWithTelcoOperationCompleted Is Nothing) Then
                Me.AdminAddSmsReplyWithTelcoOperationCompleted = AddressOf Me.OnAdminAddSmsReplyWithTelcoOperationCompleted
            End If
            ' The argument array here must stay identical in order to the blocking and Begin
            ' variants, or the same operation would be sent differently depending on the calling
            ' style.
            Me.InvokeAsync("AdminAddSmsReplyWithTelco", New Object() {MSIDN, from, message, telco, adminName, adminPassword}, Me.AdminAddSmsReplyWithTelcoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Translates the untyped completion argument into
        ''' AdminAddSmsReplyWithTelcoCompletedEventArgs.
        ''' </summary>
        Private Sub OnAdminAddSmsReplyWithTelcoOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminAddSmsReplyWithTelcoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminAddSmsReplyWithTelcoCompleted(Me, New AdminAddSmsReplyWithTelcoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameter list and order as AdminAddSmsReplyWithTelco. Only the operation name and
        ''' the return element name differ, so the name string alone decides which server operation
        ''' runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAddSmsReplyPremium(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAddSmsReplyPremiumReturn")> String
            ' For example, the arguments (MSIDN, from, message, telco, adminName, adminPassword)
            ' fill array indexes 0 through 5 in exactly that order.
            Dim results() As Object = Me.Invoke("AdminAddSmsReplyPremium", New Object() {MSIDN, from, message, telco, adminName, adminPassword})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Non-blocking start of the same operation. Errors do not surface until
        ''' EndAdminAddSmsReplyPremium is called.
        ''' </summary>
        Public Function BeginAdminAddSmsReplyPremium(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminAddSmsReplyPremium", New Object() {MSIDN, from, message, telco, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult from BeginAdminAddSmsReplyPremium, not one from another
        ''' operation's Begin call.
        ''' </summary>
        Public Function EndAdminAddSmsReplyPremium(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AdminAddSmsReplyPremiumAsync(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminAddSmsReplyPremiumAsync(MSIDN, from, message, telco, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion flows through OnAdminAddSmsReplyPremiumOperationCompleted to the
        ''' AdminAddSmsReplyPremiumCompleted event.
        ''' </summary>
        Public Overloads Sub AdminAddSmsReplyPremiumAsync(ByVal MSIDN As String, ByVal from As String, ByVal message As String, ByVal telco As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminAddSmsReplyPremiumOperationCompleted Is Nothing) Then
                Me.AdminAddSmsReplyPremiumOperationCompleted = AddressOf Me.OnAdminAddSmsReplyPremiumOperationCompleted
            End If
            Me.InvokeAsync("AdminAddSmsReplyPremium", New Object() {MSIDN, from, message, telco, adminName, adminPassword}, Me.AdminAddSmsReplyPremiumOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Skips building the typed argument entirely when nobody listens.
        ''' </summary>
        Private Sub OnAdminAddSmsReplyPremiumOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminAddSmsReplyPremiumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminAddSmsReplyPremiumCompleted(Me, New AdminAddSmsReplyPremiumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer status decided by the server, and this proxy passes it through
        ''' without interpreting it. The credentials travel in the last two positions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminVerifySerial(ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminVerifySerialReturn")> Integer
            ' Serial comes first here, unlike AdminAddCreditsFromSerial, where the username
            ' precedes the serial.
            Dim results() As Object = Me.Invoke("AdminVerifySerial", New Object() {serial, adminName, adminPassword})
            ' CType of Nothing to Integer gives 0, so a nil return element becomes 0. A boxed
            ' value of 3 in results(0), for example, returns 3.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin half of the serial check. The caller owns the IAsyncResult and must pass it to
        ''' EndAdminVerifySerial.
        ''' </summary>
        Public Function BeginAdminVerifySerial(ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminVerifySerial", New Object() {serial, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until completion. A missing return value yields 0 through the same conversion as
        ''' the blocking call.
        ''' </summary>
        Public Function EndAdminVerifySerial(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminVerifySerialAsync(ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminVerifySerialAsync(serial, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based serial check. The outcome goes to AdminVerifySerialCompleted together with
        ''' the caller's userState.
        ''' </summary>
        Public Overloads Sub AdminVerifySerialAsync(ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminVerifySerialOperationCompleted Is Nothing) Then
                Me.AdminVerifySerialOperationCompleted = AddressOf Me.OnAdminVerifySerialOperationCompleted
            End If
            Me.InvokeAsync("AdminVerifySerial", New Object() {serial, adminName, adminPassword}, Me.AdminVerifySerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the base class's arguments for the serial-check event.
        ''' </summary>
        Private Sub OnAdminVerifySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminVerifySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminVerifySerialCompleted(Me, New AdminVerifySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a username and a serial plus admin credentials, and returns an Integer code from
        ''' the server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminAddCreditsFromSerial(ByVal username As String, ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminAddCreditsFromSerialReturn")> Integer
            ' Four elements: username at index 0, serial at 1, then adminName and adminPassword.
            ' Swapping the first two would still serialize, because both are strings, but it would
            ' send the wrong values.
            Dim results() As Object = Me.Invoke("AdminAddCreditsFromSerial", New Object() {username, serial, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the credit redemption asynchronously, and EndAdminAddCreditsFromSerial collects
        ''' its result.
        ''' </summary>
        Public Function BeginAdminAddCreditsFromSerial(ByVal username As String, ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminAddCreditsFromSerial", New Object() {username, serial, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Rethrows any call failure. A nil result converts to 0.
        ''' </summary>
        Public Function EndAdminAddCreditsFromSerial(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminAddCreditsFromSerialAsync(ByVal username As String, ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminAddCreditsFromSerialAsync(username, serial, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is reported through AdminAddCreditsFromSerialCompleted and is lost if no
        ''' handler is attached.
        ''' </summary>
        Public Overloads Sub AdminAddCreditsFromSerialAsync(ByVal username As String, ByVal serial As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminAddCreditsFromSerialOperationCompleted Is Nothing) Then
                Me.AdminAddCreditsFromSerialOperationCompleted = AddressOf Me.OnAdminAddCreditsFromSerialOperationCompleted
            End If
            Me.InvokeAsync("AdminAddCreditsFromSerial", New Object() {username, serial, adminName, adminPassword}, Me.AdminAddCreditsFromSerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds AdminAddCreditsFromSerialCompletedEventArgs from the raw completion data.
        ''' </summary>
        Private Sub OnAdminAddCreditsFromSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminAddCreditsFromSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminAddCreditsFromSerialCompleted(Me, New AdminAddCreditsFromSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four-argument overload that carries a notification flag. It keeps the plain operation
        ''' name, while the three-argument overload below needs a separate message name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminApproveTransaction(ByVal transactionId As Integer, ByVal notification As Boolean, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminApproveTransactionReturn")> Integer
            ' The Integer and Boolean are boxed into the array, and the serializer emits them as
            ' typed elements in this order: transactionId, notification, then credentials.
            Dim results() As Object = Me.Invoke("AdminApproveTransaction", New Object() {transactionId, notification, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin half of the four-argument approval.
        ''' </summary>
        Public Function BeginAdminApproveTransaction(ByVal transactionId As Integer, ByVal notification As Boolean, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminApproveTransaction", New Object() {transactionId, notification, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the server's Integer result, or 0 if the return element was nil.
        ''' </summary>
        Public Function EndAdminApproveTransaction(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminApproveTransactionAsync(ByVal transactionId As Integer, ByVal notification As Boolean, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminApproveTransactionAsync(transactionId, notification, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based four-argument approval, reported through AdminApproveTransactionCompleted.
        ''' </summary>
        Public Overloads Sub AdminApproveTransactionAsync(ByVal transactionId As Integer, ByVal notification As Boolean, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminApproveTransactionOperationCompleted Is Nothing) Then
                Me.AdminApproveTransactionOperationCompleted = AddressOf Me.OnAdminApproveTransactionOperationCompleted
            End If
            Me.InvokeAsync("AdminApproveTransaction", New Object() {transactionId, notification, adminName, adminPassword}, Me.AdminApproveTransactionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion for the flagged approval only. The three-argument overload has its
        ''' own handler and event.
        ''' </summary>
        Private Sub OnAdminApproveTransactionOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminApproveTransactionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminApproveTransactionCompleted(Me, New AdminApproveTransactionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The two overloads share the VB name AdminApproveTransaction, so MessageName gives this
        ''' one the distinct message name AdminApproveTransaction1. The return element keeps the
        ''' name AdminApproveTransactionReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway"),  _
         System.Web.Services.WebMethodAttribute(MessageName:="AdminApproveTransaction1")>  _
        Public Function AdminApproveTransaction(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminApproveTransactionReturn")> Integer
            ' Invoke looks up by message name, not by VB name. Passing "AdminApproveTransaction"
            ' here would bind to the four-parameter message, which does not fit this three-element
            ' array.
            Dim results() As Object = Me.Invoke("AdminApproveTransaction1", New Object() {transactionId, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' The Begin, End and Async members carry the 1 suffix so that they use the message name
        ''' and stay apart from the four-argument overload's members.
        ''' </summary>
        Public Function BeginAdminApproveTransaction1(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminApproveTransaction1", New Object() {transactionId, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Collects the result of BeginAdminApproveTransaction1. A nil value converts to 0.
        ''' </summary>
        Public Function EndAdminApproveTransaction1(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminApproveTransaction1Async(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminApproveTransaction1Async(transactionId, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own delegate and event, so completions of the two approval overloads never
        ''' reach each other's handlers.
        ''' </summary>
        Public Overloads Sub AdminApproveTransaction1Async(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminApproveTransaction1OperationCompleted Is Nothing) Then
                Me.AdminApproveTransaction1OperationCompleted = AddressOf Me.OnAdminApproveTransaction1OperationCompleted
            End If
            ' Three elements without the notification flag: transactionId, adminName,
            ' adminPassword.
            Me.InvokeAsync("AdminApproveTransaction1", New Object() {transactionId, adminName, adminPassword}, Me.AdminApproveTransaction1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises AdminApproveTransaction1Completed with the typed result of the three-argument
        ''' approval.
        ''' </summary>
        Private Sub OnAdminApproveTransaction1OperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminApproveTransaction1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminApproveTransaction1Completed(Me, New AdminApproveTransaction1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels a transaction by its Integer id and returns the server's Integer code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminCancelTransaction(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminCancelTransactionReturn")> Integer
            ' Same three-element shape as the short approval call. Only the operation name
            ' distinguishes a cancel from an approve.
            Dim results() As Object = Me.Invoke("AdminCancelTransaction", New Object() {transactionId, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the cancellation without blocking.
        ''' </summary>
        Public Function BeginAdminCancelTransaction(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminCancelTransaction", New Object() {transactionId, adminName, adminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A nil return value becomes 0, like the other Integer operations.
        ''' </summary>
        Public Function EndAdminCancelTransaction(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AdminCancelTransactionAsync(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String)
            Me.AdminCancelTransactionAsync(transactionId, adminName, adminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based cancellation, reported through AdminCancelTransactionCompleted.
        ''' </summary>
        Public Overloads Sub AdminCancelTransactionAsync(ByVal transactionId As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AdminCancelTransactionOperationCompleted Is Nothing) Then
                Me.AdminCancelTransactionOperationCompleted = AddressOf Me.OnAdminCancelTransactionOperationCompleted
            End If
            Me.InvokeAsync("AdminCancelTransaction", New Object() {transactionId, adminName, adminPassword}, Me.AdminCancelTransactionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data for the cancellation event.
        ''' </summary>
        Private Sub OnAdminCancelTransactionOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminCancelTransactionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminCancelTransactionCompleted(Me, New AdminCancelTransactionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up an account name for a username. Its credential parameters carry different names
        ''' from the other admin operations, and because this is RPC style those names become the
        ''' XML element names in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function AdminUserAccountName(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AdminUserAccountNameReturn")> String
            ' The username goes first and the admin credentials fill the last two positions, as in
            ' the other admin calls.
            Dim results() As Object = Me.Invoke("AdminUserAccountName", New Object() {username, soapAdminUser, soapAdminPassword})
            ' A nil reply comes back as Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begin half of the account-name lookup.
        ''' </summary>
        Public Function BeginAdminUserAccountName(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AdminUserAccountName", New Object() {username, soapAdminUser, soapAdminPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Rethrows any call failure and otherwise returns the looked-up string, possibly Nothing.
        ''' </summary>
        Public Function EndAdminUserAccountName(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AdminUserAccountNameAsync(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String)
            Me.AdminUserAccountNameAsync(username, soapAdminUser, soapAdminPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based lookup, reported through AdminUserAccountNameCompleted.
        ''' </summary>
        Public Overloads Sub AdminUserAccountNameAsync(ByVal username As String, ByVal soapAdminUser As String, ByVal soapAdminPassword As String, ByVal userState As Object)
            If (Me.AdminUserAccountNameOperationCompleted Is Nothing) Then
                Me.AdminUserAccountNameOperationCompleted = AddressOf Me.OnAdminUserAccountNameOperationCompleted
            End If
            Me.InvokeAsync("AdminUserAccountName", New Object() {username, soapAdminUser, soapAdminPassword}, Me.AdminUserAccountNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data for the account-name event.
        ''' </summary>
        Private Sub OnAdminUserAccountNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.AdminUserAccountNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdminUserAccountNameCompleted(Me, New AdminUserAccountNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only the user id, with no admin credentials, and returns a Boolean flag from the
        ''' server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function UserMobileVerified(ByVal userId As String) As <System.Xml.Serialization.SoapElementAttribute("UserMobileVerifiedReturn")> Boolean
            ' One-element array holding just userId.
            Dim results() As Object = Me.Invoke("UserMobileVerified", New Object() {userId})
            ' CType of Nothing to Boolean gives False, so a nil reply reads the same as "not
            ' verified".
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin half of the mobile verification check.
        ''' </summary>
        Public Function BeginUserMobileVerified(ByVal userId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UserMobileVerified", New Object() {userId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A nil result becomes False, as in the blocking call.
        ''' </summary>
        Public Function EndUserMobileVerified(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UserMobileVerifiedAsync(ByVal userId As String)
            Me.UserMobileVerifiedAsync(userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based check, reported through UserMobileVerifiedCompleted.
        ''' </summary>
        Public Overloads Sub UserMobileVerifiedAsync(ByVal userId As String, ByVal userState As Object)
            If (Me.UserMobileVerifiedOperationCompleted Is Nothing) Then
                Me.UserMobileVerifiedOperationCompleted = AddressOf Me.OnUserMobileVerifiedOperationCompleted
            End If
            Me.InvokeAsync("UserMobileVerified", New Object() {userId}, Me.UserMobileVerifiedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data for the mobile verification event.
        ''' </summary>
        Private Sub OnUserMobileVerifiedOperationCompleted(ByVal arg As Object)
            If (Not (Me.UserMobileVerifiedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UserMobileVerifiedCompleted(Me, New UserMobileVerifiedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as UserMobileVerified, one user id in and a Boolean out, but it names the
        ''' email check operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function UserEmailVerified(ByVal userId As String) As <System.Xml.Serialization.SoapElementAttribute("UserEmailVerifiedReturn")> Boolean
            Dim results() As Object = Me.Invoke("UserEmailVerified", New Object() {userId})
            ' A nil reply converts to False, which callers cannot tell apart from an explicit
            ' false answer.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the email check without blocking. Pair it with EndUserEmailVerified.
        ''' </summary>
        Public Function BeginUserEmailVerified(ByVal userId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UserEmailVerified", New Object() {userId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the reply and rethrows any fault raised during the call.
        ''' </summary>
        Public Function EndUserEmailVerified(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UserEmailVerifiedAsync(ByVal userId As String)
            Me.UserEmailVerifiedAsync(userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based email check. Its completion delegate is created once and reused for later
        ''' calls on this instance.
        ''' </summary>
        Public Overloads Sub UserEmailVerifiedAsync(ByVal userId As String, ByVal userState As Object)
            If (Me.UserEmailVerifiedOperationCompleted Is Nothing) Then
                Me.UserEmailVerifiedOperationCompleted = AddressOf Me.OnUserEmailVerifiedOperationCompleted
            End If
            ' The single-element array matches the blocking and Begin variants, so all three
            ' calling styles send the same request.
            Me.InvokeAsync("UserEmailVerified", New Object() {userId}, Me.UserEmailVerifiedOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
