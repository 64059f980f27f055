' Sends SOAP requests for remote operations that set a user's default CLI or CLI list, add a CLI,
' update user details, look up an account name, check permissions and account validity, and add or
' remove credits for a sub-account. Each operation's credentials travel as ordinary arguments. An
' operation can be called in up to three ways, all through the base SoapHttpClientProtocol: a
' blocking call via Invoke, a Begin/End pair via BeginInvoke and EndInvoke, and an event form via
' InvokeAsync. The event form later raises a Completed event through a private callback. Arguments
' go out as an Object array in parameter order, and the reply comes back as an Object array whose
' first item is the return value.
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
        ''' RPC-style SOAP with an empty SOAPAction. Requests are written in the RequestNamespace
        ''' and replies are read from the ResponseNamespace, so both strings must match the server
        ''' or replies fail to deserialize. The SoapElement attribute on the return type names the
        ''' reply element, SetUserDefaultCLIReturn, that carries the Integer result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function SetUserDefaultCLI(ByVal CLI As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SetUserDefaultCLIReturn")> Integer
            ' Invoke finds this method by the name string and uses its attribute and parameter
            ' list to build the message. The string must equal this method's name, and the array
            ' must list the arguments in the same order as the parameters. A rename on only one
            ' side compiles but fails at run time.
            Dim results() As Object = Me.Invoke("SetUserDefaultCLI", New Object() {CLI, username, password})
            ' results(0) holds the single return value. Under Option Strict Off, CType converts it
            ' at run time, so a Nothing reply becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the same request and returns at once. The caller must later pass the returned
        ''' IAsyncResult to EndSetUserDefaultCLI to get the code. callback, if given, runs when the
        ''' reply arrives, and asyncState comes back through IAsyncResult.AsyncState.
        ''' </summary>
        Public Function BeginSetUserDefaultCLI(ByVal CLI As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetUserDefaultCLI", New Object() {CLI, username, password}, callback, asyncState)
        End Function
        
        Public Function EndSetUserDefaultCLI(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke blocks if the request is still running and rethrows any failure of the
            ' call, such as a SOAP fault, here rather than in the Begin method.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so concurrent calls made through this overload can't
        ''' be told apart by UserState in the completed event.
        ''' </summary>
        Public Overloads Sub SetUserDefaultCLIAsync(ByVal CLI As String, ByVal username As String, ByVal password As String)
            Me.SetUserDefaultCLIAsync(CLI, username, password, Nothing)
        End Sub
        
        Public Overloads Sub SetUserDefaultCLIAsync(ByVal CLI As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The completion delegate is built on first use and kept in the field, so later calls
            ' reuse the same delegate instead of creating a new one each time.
            If (Me.SetUserDefaultCLIOperationCompleted Is Nothing) Then
                Me.SetUserDefaultCLIOperationCompleted = AddressOf Me.OnSetUserDefaultCLIOperationCompleted
            End If
            ' Returns at once. When the call ends, InvokeAsync hands an InvokeCompletedEventArgs
            ' to the stored delegate, and userState travels unchanged into the event's UserState.
            Me.InvokeAsync("SetUserDefaultCLI", New Object() {CLI, username, password}, Me.SetUserDefaultCLIOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUserDefaultCLIOperationCompleted(ByVal arg As Object)
            ' SetUserDefaultCLICompletedEvent is the hidden delegate field Visual Basic creates
            ' for the SetUserDefaultCLICompleted event. It is Nothing when no handler is attached,
            ' and then the result, including any error, is dropped without notice.
            If (Not (Me.SetUserDefaultCLICompletedEvent) Is Nothing) Then
                ' InvokeAsync passes its completion data as an InvokeCompletedEventArgs, so the
                ' cast holds for calls started by SetUserDefaultCLIAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on into the operation's own
                ' args type, so handlers read the reply in typed form. A failed call arrives here
                ' through Error rather than as an exception.
                RaiseEvent SetUserDefaultCLICompleted(Me, New SetUserDefaultCLICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same namespaces and RPC style as SetUserDefaultCLI. The Integer result comes back in the
        ''' AddUserCLIReturn element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function AddUserCLI(ByVal CLI As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("AddUserCLIReturn")> Integer
            ' CLI, username and password go out in that order, matching the parameter list that
            ' Invoke reads from this method's signature.
            Dim results() As Object = Me.Invoke("AddUserCLI", New Object() {CLI, username, password})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAddUserCLI(ByVal CLI As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must match the one built in AddUserCLI, since both name the same
            ' remote operation.
            Return Me.BeginInvoke("AddUserCLI", New Object() {CLI, username, password}, callback, asyncState)
        End Function
        
        Public Function EndAddUserCLI(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Any SOAP fault or transport error from the call is rethrown here, not in
            ' BeginAddUserCLI.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AddUserCLIAsync(ByVal CLI As String, ByVal username As String, ByVal password As String)
            Me.AddUserCLIAsync(CLI, username, password, Nothing)
        End Sub
        
        Public Overloads Sub AddUserCLIAsync(ByVal CLI As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Lazily creates and caches the completion delegate, as the other event-based methods
            ' do.
            If (Me.AddUserCLIOperationCompleted Is Nothing) Then
                Me.AddUserCLIOperationCompleted = AddressOf Me.OnAddUserCLIOperationCompleted
            End If
            ' userState comes back unchanged as UserState in AddUserCLICompleted, letting a
            ' handler match a reply to its request.
            Me.InvokeAsync("AddUserCLI", New Object() {CLI, username, password}, Me.AddUserCLIOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddUserCLIOperationCompleted(ByVal arg As Object)
            ' With no AddUserCLICompleted handler attached, the outcome of the call is discarded.
            If (Not (Me.AddUserCLICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddUserCLICompleted(Me, New AddUserCLICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a list of CLIs in one request rather than one call per CLI. The reply element
        ''' SetUserCLIsReturn carries an Integer code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function SetUserCLIs(ByVal clis() As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SetUserCLIsReturn")> Integer
            ' The whole clis array is a single item of the argument array, so it is serialized as
            ' one SOAP-encoded array parameter, not spread into separate arguments.
            Dim results() As Object = Me.Invoke("SetUserCLIs", New Object() {clis, username, password})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginSetUserCLIs(ByVal clis() As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array is passed by reference, so changing clis after this call and before the
            ' request is written can change what is sent.
            Return Me.BeginInvoke("SetUserCLIs", New Object() {clis, username, password}, callback, asyncState)
        End Function
        
        Public Function EndSetUserCLIs(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unboxes the Integer code; a Nothing reply gives 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SetUserCLIsAsync(ByVal clis() As String, ByVal username As String, ByVal password As String)
            Me.SetUserCLIsAsync(clis, username, password, Nothing)
        End Sub
        
        Public Overloads Sub SetUserCLIsAsync(ByVal clis() As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' Cached delegate, created once per proxy instance on first use.
            If (Me.SetUserCLIsOperationCompleted Is Nothing) Then
                Me.SetUserCLIsOperationCompleted = AddressOf Me.OnSetUserCLIsOperationCompleted
            End If
            ' Same argument order as SetUserCLIs: clis, then username, then password.
            Me.InvokeAsync("SetUserCLIs", New Object() {clis, username, password}, Me.SetUserCLIsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUserCLIsOperationCompleted(ByVal arg As Object)
            ' Raises SetUserCLIsCompleted only when a handler is attached.
            If (Not (Me.SetUserCLIsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUserCLIsCompleted(Me, New SetUserCLIsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 21 String values in one call, including currentPassword last. userLowLimit and the
        ''' three userCli values are also sent as text. The Integer result comes back in
        ''' SetUserDetailsReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function SetUserDetails(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal currentPassword As String) As <System.Xml.Serialization.SoapElementAttribute("SetUserDetailsReturn")> Integer
            ' All 21 values go in declaration order. Swapping two entries still compiles because
            ' every type is String, but it puts values into the wrong parameters on the server.
            Dim results() As Object = Me.Invoke("SetUserDetails", New Object() {userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, currentPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginSetUserDetails(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal currentPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must build the same 21-item array as SetUserDetails; callback and asyncState are not
            ' part of the message.
            Return Me.BeginInvoke("SetUserDetails", New Object() {userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, currentPassword}, callback, asyncState)
        End Function
        
        Public Function EndSetUserDetails(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' EndInvoke must receive the IAsyncResult returned by BeginSetUserDetails, and any
            ' call failure surfaces here.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SetUserDetailsAsync(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal currentPassword As String)
            ' Passes Nothing as userState1, the event token, not as the userState String argument
            ' of the remote call.
            Me.SetUserDetailsAsync(userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, currentPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is a String argument sent to the server, so the event token is named
        ''' userState1. It is userState1, not userState, that appears later as UserState in
        ''' SetUserDetailsCompleted.
        ''' </summary>
        Public Overloads Sub SetUserDetailsAsync(ByVal userId As String, ByVal userPassword As String, ByVal userFirstName As String, ByVal userLastName As String, ByVal userCompany As String, ByVal userAddress As String, ByVal userCity As String, ByVal userState As String, ByVal userPostCode As String, ByVal userCountry As String, ByVal userEmail As String, ByVal userCli1 As String, ByVal userCli2 As String, ByVal userCli3 As String, ByVal userContactNum As String, ByVal userLowLimit As String, ByVal userMessagePrefix As String, ByVal parentAccount As String, ByVal subAccounts As String, ByVal userNotes As String, ByVal currentPassword As String, ByVal userState1 As Object)
            If (Me.SetUserDetailsOperationCompleted Is Nothing) Then
                Me.SetUserDetailsOperationCompleted = AddressOf Me.OnSetUserDetailsOperationCompleted
            End If
            ' The String userState goes into the eighth slot of the message, while userState1 is
            ' handed to InvokeAsync as the completion token.
            Me.InvokeAsync("SetUserDetails", New Object() {userId, userPassword, userFirstName, userLastName, userCompany, userAddress, userCity, userState, userPostCode, userCountry, userEmail, userCli1, userCli2, userCli3, userContactNum, userLowLimit, userMessagePrefix, parentAccount, subAccounts, userNotes, currentPassword}, Me.SetUserDetailsOperationCompleted, userState1)
        End Sub
        
        Private Sub OnSetUserDetailsOperationCompleted(ByVal arg As Object)
            ' Only raises SetUserDetailsCompleted when a handler exists; otherwise the reply and
            ' any error are lost.
            If (Not (Me.SetUserDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUserDetailsCompleted(Me, New SetUserDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a String rather than a numeric code, read from the GetUserAccountNameReturn
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function GetUserAccountName(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserAccountNameReturn")> String
            Dim results() As Object = Me.Invoke("GetUserAccountName", New Object() {username, password})
            ' CType of a Nothing reply to String gives Nothing rather than an empty string, so
            ' callers can receive a null name.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetUserAccountName(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserAccountName", New Object() {username, password}, callback, asyncState)
        End Function
        
        Public Function EndGetUserAccountName(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as the blocking call, so a missing value is Nothing here too.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetUserAccountNameAsync(ByVal username As String, ByVal password As String)
            Me.GetUserAccountNameAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub GetUserAccountNameAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.GetUserAccountNameOperationCompleted Is Nothing) Then
                Me.GetUserAccountNameOperationCompleted = AddressOf Me.OnGetUserAccountNameOperationCompleted
            End If
            ' username and password are the only arguments; userState is just the event token.
            Me.InvokeAsync("GetUserAccountName", New Object() {username, password}, Me.GetUserAccountNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserAccountNameOperationCompleted(ByVal arg As Object)
            ' Without a GetUserAccountNameCompleted handler, the looked-up name is discarded.
            If (Not (Me.GetUserAccountNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserAccountNameCompleted(Me, New GetUserAccountNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the user as user rather than username, with product first. The Boolean result
        ''' comes back in GetUserPermissionReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function GetUserPermission(ByVal product As String, ByVal user As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("GetUserPermissionReturn")> Boolean
            ' The order product, user, password must match the parameter list, or the server reads
            ' the product as the user name.
            Dim results() As Object = Me.Invoke("GetUserPermission", New Object() {product, user, password})
            ' A Nothing reply converts to False, which looks the same as a refused permission.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetUserPermission(ByVal product As String, ByVal user As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserPermission", New Object() {product, user, password}, callback, asyncState)
        End Function
        
        Public Function EndGetUserPermission(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As in the blocking call, False can mean either a refusal or an empty reply; a failed
            ' call throws here instead.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetUserPermissionAsync(ByVal product As String, ByVal user As String, ByVal password As String)
            Me.GetUserPermissionAsync(product, user, password, Nothing)
        End Sub
        
        Public Overloads Sub GetUserPermissionAsync(ByVal product As String, ByVal user As String, ByVal password As String, ByVal userState As Object)
            If (Me.GetUserPermissionOperationCompleted Is Nothing) Then
                Me.GetUserPermissionOperationCompleted = AddressOf Me.OnGetUserPermissionOperationCompleted
            End If
            ' userState is returned as UserState in GetUserPermissionCompleted.
            Me.InvokeAsync("GetUserPermission", New Object() {product, user, password}, Me.GetUserPermissionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserPermissionOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.GetUserPermissionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserPermissionCompleted(Me, New GetUserPermissionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Checks a username and password pair and returns a Boolean read from
        ''' ValidUserAccountReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function ValidUserAccount(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("ValidUserAccountReturn")> Boolean
            ' Only the two credentials are sent; no session or token is kept between calls, so
            ' every check sends the password again.
            Dim results() As Object = Me.Invoke("ValidUserAccount", New Object() {username, password})
            ' A Nothing reply converts to False, the same value as invalid credentials.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginValidUserAccount(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ValidUserAccount", New Object() {username, password}, callback, asyncState)
        End Function
        
        Public Function EndValidUserAccount(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Call failures are rethrown here rather than turned into False, so a caller catching
            ' nothing can crash on a network error.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ValidUserAccountAsync(ByVal username As String, ByVal password As String)
            Me.ValidUserAccountAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub ValidUserAccountAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.ValidUserAccountOperationCompleted Is Nothing) Then
                Me.ValidUserAccountOperationCompleted = AddressOf Me.OnValidUserAccountOperationCompleted
            End If
            ' The completion comes back through the cached ValidUserAccountOperationCompleted
            ' delegate.
            Me.InvokeAsync("ValidUserAccount", New Object() {username, password}, Me.ValidUserAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidUserAccountOperationCompleted(ByVal arg As Object)
            ' With no ValidUserAccountCompleted handler, the outcome is dropped.
            If (Not (Me.ValidUserAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidUserAccountCompleted(Me, New ValidUserAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as ValidUserAccount but names the ValidAdminAccount operation. Its Boolean
        ''' result is read from ValidAdminAccountReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function ValidAdminAccount(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("ValidAdminAccountReturn")> Boolean
            ' The operation name string must equal this method's name for Invoke to find the
            ' attribute and return element.
            Dim results() As Object = Me.Invoke("ValidAdminAccount", New Object() {username, password})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginValidAdminAccount(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ValidAdminAccount", New Object() {username, password}, callback, asyncState)
        End Function
        
        Public Function EndValidAdminAccount(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing converts to False; exceptions from the call surface here.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ValidAdminAccountAsync(ByVal username As String, ByVal password As String)
            Me.ValidAdminAccountAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub ValidAdminAccountAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.ValidAdminAccountOperationCompleted Is Nothing) Then
                Me.ValidAdminAccountOperationCompleted = AddressOf Me.OnValidAdminAccountOperationCompleted
            End If
            ' Sends the same two-argument array as the blocking call.
            Me.InvokeAsync("ValidAdminAccount", New Object() {username, password}, Me.ValidAdminAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidAdminAccountOperationCompleted(ByVal arg As Object)
            ' Raises ValidAdminAccountCompleted only when a handler is attached.
            If (Not (Me.ValidAdminAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidAdminAccountCompleted(Me, New ValidAdminAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A third credential check with the same two arguments. Only the operation name and the
        ''' ValidGwAdminAccountReturn element differ from ValidAdminAccount.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function ValidGwAdminAccount(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("ValidGwAdminAccountReturn")> Boolean
            ' Positional arguments username then password, as in the other validity checks.
            Dim results() As Object = Me.Invoke("ValidGwAdminAccount", New Object() {username, password})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginValidGwAdminAccount(ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ValidGwAdminAccount", New Object() {username, password}, callback, asyncState)
        End Function
        
        Public Function EndValidGwAdminAccount(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing reply becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ValidGwAdminAccountAsync(ByVal username As String, ByVal password As String)
            Me.ValidGwAdminAccountAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub ValidGwAdminAccountAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.ValidGwAdminAccountOperationCompleted Is Nothing) Then
                Me.ValidGwAdminAccountOperationCompleted = AddressOf Me.OnValidGwAdminAccountOperationCompleted
            End If
            ' userState becomes UserState in ValidGwAdminAccountCompleted.
            Me.InvokeAsync("ValidGwAdminAccount", New Object() {username, password}, Me.ValidGwAdminAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidGwAdminAccountOperationCompleted(ByVal arg As Object)
            ' No handler means the result is ignored.
            If (Not (Me.ValidGwAdminAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidGwAdminAccountCompleted(Me, New ValidGwAdminAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the admin's name and password together with the target subAccount, not the
        ''' sub-account's own credentials. The Integer result comes back in AddCreditsSubUserReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function AddCreditsSubUser(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("AddCreditsSubUserReturn")> Integer
            ' credits is boxed into the Object array and sent as an integer. No range check
            ' happens here, so zero or negative counts reach the server unchanged.
            Dim results() As Object = Me.Invoke("AddCreditsSubUser", New Object() {subAccount, credits, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAddCreditsSubUser(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order subAccount, credits, adminName, adminPassword must match the blocking
            ' call.
            Return Me.BeginInvoke("AddCreditsSubUser", New Object() {subAccount, credits, adminName, adminPassword}, callback, asyncState)
        End Function
        
        Public Function EndAddCreditsSubUser(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing reply gives 0, and call failures are rethrown here.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AddCreditsSubUserAsync(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String)
            Me.AddCreditsSubUserAsync(subAccount, credits, adminName, adminPassword, Nothing)
        End Sub
        
        Public Overloads Sub AddCreditsSubUserAsync(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.AddCreditsSubUserOperationCompleted Is Nothing) Then
                Me.AddCreditsSubUserOperationCompleted = AddressOf Me.OnAddCreditsSubUserOperationCompleted
            End If
            ' Same four-argument array as AddCreditsSubUser, with userState kept as the event
            ' token.
            Me.InvokeAsync("AddCreditsSubUser", New Object() {subAccount, credits, adminName, adminPassword}, Me.AddCreditsSubUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddCreditsSubUserOperationCompleted(ByVal arg As Object)
            ' Raises AddCreditsSubUserCompleted only when a handler is attached.
            If (Not (Me.AddCreditsSubUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddCreditsSubUserCompleted(Me, New AddCreditsSubUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same four arguments as AddCreditsSubUser but names the DeleteCreditsSubUser
        ''' operation. Its Integer result is read from DeleteCreditsSubUserReturn.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren"& _ 
            ".com/soap/services/SmsGateway")>  _
        Public Function DeleteCreditsSubUser(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("DeleteCreditsSubUserReturn")> Integer
            ' credits is sent as given, with no sign or range check, just as in AddCreditsSubUser.
            Dim results() As Object = Me.Invoke("DeleteCreditsSubUser", New Object() {subAccount, credits, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginDeleteCreditsSubUser(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the removal without blocking; the returned IAsyncResult must be passed to
            ' EndDeleteCreditsSubUser.
            Return Me.BeginInvoke("DeleteCreditsSubUser", New Object() {subAccount, credits, adminName, adminPassword}, callback, asyncState)
        End Function
        
        Public Function EndDeleteCreditsSubUser(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for the reply if needed and rethrows any failure before the Integer code is
            ' read from results(0).
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
    End Class
    
End Namespace
