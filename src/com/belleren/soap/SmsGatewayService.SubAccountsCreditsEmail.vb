' Exposes the SMS gateway's SOAP RPC operations as methods of a partial client proxy class:
' managing sub-accounts and their credits, switching an account active, and sending plain,
' personalized and multi-destination e-mail. Most operations come in up to three shapes. A
' synchronous method calls Invoke and casts the first result. A Begin/End pair follows the
' IAsyncResult pattern. A pair of ...Async overloads uses InvokeAsync and raises a ...Completed
' event through a private callback. Every shape hands the base SoapHttpClientProtocol an operation
' name plus an Object array of arguments in declared order, and the base class serializes that
' array using the SOAP attributes of the synchronous method with that name. The event-based shape
' keeps one completion delegate per operation in a class field, built on first use and reused
' afterwards.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub DeleteCreditsSubUserAsync(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String)
            ' Passes Nothing as userState, so the completed event's UserState is Nothing. Use the
            ' five-argument overload when several DeleteCreditsSubUser calls may run at once and a
            ' handler must tell their completions apart.
            Me.DeleteCreditsSubUserAsync(subAccount, credits, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteCreditsSubUserAsync(ByVal subAccount As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' The completion delegate is created on the first event-based call and kept in a
            ' field, so later calls reuse the same SendOrPostCallback instead of building a new
            ' one each time.
            If (Me.DeleteCreditsSubUserOperationCompleted Is Nothing) Then
                Me.DeleteCreditsSubUserOperationCompleted = AddressOf Me.OnDeleteCreditsSubUserOperationCompleted
            End If
            ' The string must match the synchronous DeleteCreditsSubUser method of this class,
            ' because the base class reads that method's SOAP attributes to serialize the array.
            ' The four values must stay in the order of its parameters. Completion is posted
            ' through the SynchronizationContext current at this call, so in a UI application the
            ' event handler runs on the calling thread.
            Me.InvokeAsync("DeleteCreditsSubUser", New Object() {subAccount, credits, adminName, adminPassword}, Me.DeleteCreditsSubUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs, typed as Object to fit
        ''' SendOrPostCallback. It copies the results, error, cancel flag and user state into the
        ''' operation-specific args type before raising the public event.
        ''' </summary>
        Private Sub OnDeleteCreditsSubUserOperationCompleted(ByVal arg As Object)
            ' DeleteCreditsSubUserCompletedEvent is the backing field VB creates for the
            ' DeleteCreditsSubUserCompleted event. It is Nothing while no handler is attached, and
            ' in that case the outcome, including any error, is dropped without building event
            ' args.
            If (Not (Me.DeleteCreditsSubUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteCreditsSubUserCompleted(Me, New DeleteCreditsSubUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SetAccountActive(ByVal subAccount As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("SetAccountActiveReturn")> Integer
            ' Blocks until the response arrives. Transport failures and SOAP faults surface as
            ' exceptions from Invoke rather than as a return value, so callers need a Try block as
            ' well as a check of the returned Integer.
            Dim results() As Object = Me.Invoke("SetAccountActive", New Object() {subAccount, adminName, adminPassword})
            ' results(0) carries the element named SetAccountActiveReturn by the
            ' SoapElementAttribute on the return type. If that value is Nothing, VB's CType turns
            ' it into 0, so a 0 here cannot be told apart from an absent value.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSetAccountActive(ByVal subAccount As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same call without blocking. The callback runs when the call finishes, and
            ' asyncState comes back as the IAsyncResult's AsyncState. Hand the returned
            ' IAsyncResult to EndSetAccountActive to get the result.
            Return Me.BeginInvoke("SetAccountActive", New Object() {subAccount, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetAccountActive(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits if the call is still running and rethrows any error the remote call
            ' raised, so such failures appear here rather than in BeginSetAccountActive.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetAccountActiveAsync(ByVal subAccount As String, ByVal adminName As String, ByVal adminPassword As String)
            ' Same as the four-argument overload with a Nothing userState; the completed event
            ' then carries no way to match it to a particular call.
            Me.SetAccountActiveAsync(subAccount, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetAccountActiveAsync(ByVal subAccount As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' Lazy creation of the shared completion delegate, as in the other event-based calls;
            ' the field is set once and never cleared here.
            If (Me.SetAccountActiveOperationCompleted Is Nothing) Then
                Me.SetAccountActiveOperationCompleted = AddressOf Me.OnSetAccountActiveOperationCompleted
            End If
            ' The base class keeps pending calls keyed by userState and rejects a userState object
            ' already in use by an unfinished call with an ArgumentException. A distinct object
            ' per concurrent call avoids that and lets CancelAsync target a single call.
            Me.InvokeAsync("SetAccountActive", New Object() {subAccount, adminName, adminPassword}, Me.SetAccountActiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetAccountActiveOperationCompleted(ByVal arg As Object)
            ' Skips building SetAccountActiveCompletedEventArgs when no handler is subscribed;
            ' RaiseEvent alone would also do nothing in that case, so the check only saves the
            ' cast and allocation.
            If (Not (Me.SetAccountActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetAccountActiveCompleted(Me, New SetAccountActiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function CreateSubUserWithCredits(ByVal newUsername As String, ByVal newPassword As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("CreateSubUserWithCreditsReturn")> Integer
            ' Five values go out by position: the new sub-user's name and password, the credits to
            ' grant, then the admin credentials that authorize the call. Reordering this array
            ' without reordering the parameters sends values under the wrong element names.
            Dim results() As Object = Me.Invoke("CreateSubUserWithCredits", New Object() {newUsername, newPassword, credits, adminName, adminPassword})
            ' The Integer result is read from CreateSubUserWithCreditsReturn; a Nothing value
            ' would become 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginCreateSubUserWithCredits(ByVal newUsername As String, ByVal newPassword As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array here must match the synchronous CreateSubUserWithCredits exactly,
            ' because serialization uses that method's parameters and attributes, not this
            ' method's.
            Return Me.BeginInvoke("CreateSubUserWithCredits", New Object() {newUsername, newPassword, credits, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCreateSubUserWithCredits(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Pairs with BeginCreateSubUserWithCredits; passing an IAsyncResult from a different
            ' Begin call gives the wrong result array.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateSubUserWithCreditsAsync(ByVal newUsername As String, ByVal newPassword As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String)
            Me.CreateSubUserWithCreditsAsync(newUsername, newPassword, credits, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateSubUserWithCreditsAsync(ByVal newUsername As String, ByVal newPassword As String, ByVal credits As Integer, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.CreateSubUserWithCreditsOperationCompleted Is Nothing) Then
                Me.CreateSubUserWithCreditsOperationCompleted = AddressOf Me.OnCreateSubUserWithCreditsOperationCompleted
            End If
            ' Completion goes through OnCreateSubUserWithCreditsOperationCompleted, which raises
            ' CreateSubUserWithCreditsCompleted with this userState attached.
            Me.InvokeAsync("CreateSubUserWithCredits", New Object() {newUsername, newPassword, credits, adminName, adminPassword}, Me.CreateSubUserWithCreditsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateSubUserWithCreditsOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field, so nothing is raised, and any error is lost, when
            ' no handler was attached before the call completed.
            If (Not (Me.CreateSubUserWithCreditsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateSubUserWithCreditsCompleted(Me, New CreateSubUserWithCreditsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function CreateSubUser(ByVal newUsername As String, ByVal newPassword As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("CreateSubUserReturn")> Integer
            ' Same request as CreateSubUserWithCredits without the credits value: new name and
            ' password first, admin name and password last.
            Dim results() As Object = Me.Invoke("CreateSubUser", New Object() {newUsername, newPassword, adminName, adminPassword})
            ' A Nothing value in CreateSubUserReturn would come back as 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginCreateSubUser(ByVal newUsername As String, ByVal newPassword As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Builds the same four-element array as CreateSubUser; a change to one must be
            ' repeated in the other two call shapes.
            Return Me.BeginInvoke("CreateSubUser", New Object() {newUsername, newPassword, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCreateSubUser(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Rethrows any failure of the call started by BeginCreateSubUser, then casts the first
            ' result to Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateSubUserAsync(ByVal newUsername As String, ByVal newPassword As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.CreateSubUserAsync(newUsername, newPassword, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateSubUserAsync(ByVal newUsername As String, ByVal newPassword As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            ' The delegate field is shared by all CreateSubUserAsync calls on this instance; every
            ' call is reported through the same callback and told apart only by userState.
            If (Me.CreateSubUserOperationCompleted Is Nothing) Then
                Me.CreateSubUserOperationCompleted = AddressOf Me.OnCreateSubUserOperationCompleted
            End If
            Me.InvokeAsync("CreateSubUser", New Object() {newUsername, newPassword, adminName, adminPassword}, Me.CreateSubUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateSubUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateSubUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateSubUserCompleted(Me, New CreateSubUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function DeleteSubUser(ByVal userName As String, ByVal adminName As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("DeleteSubUserReturn")> Integer
            ' Removes the sub-user named by userName, authorized by the admin credentials; the
            ' first parameter here is called userName, not subAccount or newUsername, and that
            ' name becomes the SOAP element name.
            Dim results() As Object = Me.Invoke("DeleteSubUser", New Object() {userName, adminName, adminPassword})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginDeleteSubUser(ByVal userName As String, ByVal adminName As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Three-element array in the same order as DeleteSubUser's parameters; the callback
            ' and asyncState are not part of the request.
            Return Me.BeginInvoke("DeleteSubUser", New Object() {userName, adminName, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDeleteSubUser(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Like the other End methods, this can throw the remote call's exception instead of
            ' returning.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteSubUserAsync(ByVal userName As String, ByVal adminName As String, ByVal adminPassword As String)
            Me.DeleteSubUserAsync(userName, adminName, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteSubUserAsync(ByVal userName As String, ByVal adminName As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.DeleteSubUserOperationCompleted Is Nothing) Then
                Me.DeleteSubUserOperationCompleted = AddressOf Me.OnDeleteSubUserOperationCompleted
            End If
            ' The event-based variant reports the Integer result through DeleteSubUserCompleted
            ' instead of returning it.
            Me.InvokeAsync("DeleteSubUser", New Object() {userName, adminName, adminPassword}, Me.DeleteSubUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteSubUserOperationCompleted(ByVal arg As Object)
            ' No handler means no event args are built and the result, including any error, is
            ' discarded.
            If (Not (Me.DeleteSubUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSubUserCompleted(Me, New DeleteSubUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function ListSubAccounts(ByVal username As String, ByVal userPassword As String) As <System.Xml.Serialization.SoapElementAttribute("ListSubAccountsReturn")> String()
            ' Authenticates with the account's own username and password, not admin credentials,
            ' and asks for the list of its sub-accounts.
            Dim results() As Object = Me.Invoke("ListSubAccounts", New Object() {username, userPassword})
            ' The cast targets String(). If the response carries no array, CType leaves Nothing,
            ' so callers should test for Nothing before looping, not just for a zero length.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Function BeginListSubAccounts(ByVal username As String, ByVal userPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Two-element request array, matching the two parameters of ListSubAccounts.
            Return Me.BeginInvoke("ListSubAccounts", New Object() {username, userPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndListSubAccounts(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same String() cast as the synchronous call, so the same Nothing check applies to the
            ' result.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ListSubAccountsAsync(ByVal username As String, ByVal userPassword As String)
            Me.ListSubAccountsAsync(username, userPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ListSubAccountsAsync(ByVal username As String, ByVal userPassword As String, ByVal userState As Object)
            If (Me.ListSubAccountsOperationCompleted Is Nothing) Then
                Me.ListSubAccountsOperationCompleted = AddressOf Me.OnListSubAccountsOperationCompleted
            End If
            ' ListSubAccountsCompleted receives the array through its event args; the cast to
            ' String() happens there, not here.
            Me.InvokeAsync("ListSubAccounts", New Object() {username, userPassword}, Me.ListSubAccountsOperationCompleted, userState)
        End Sub
        
        Private Sub OnListSubAccountsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListSubAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListSubAccountsCompleted(Me, New ListSubAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SubAccountCreditsAvailable(ByVal usernameString As String, ByVal adminUser As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("SubAccountCreditsAvailableReturn")> Long
            ' Queries another account's balance by name, using admin credentials, and returns a
            ' 64-bit Long rather than the Integer of the account-changing calls. Keep the Long
            ' type when assigning the result so large balances are not narrowed.
            Dim results() As Object = Me.Invoke("SubAccountCreditsAvailable", New Object() {usernameString, adminUser, adminPassword})
            ' A Nothing value becomes 0 through CType, which looks the same as an empty balance.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Function BeginSubAccountCreditsAvailable(ByVal usernameString As String, ByVal adminUser As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of SubAccountCreditsAvailable; EndSubAccountCreditsAvailable
            ' returns the Long.
            Return Me.BeginInvoke("SubAccountCreditsAvailable", New Object() {usernameString, adminUser, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSubAccountCreditsAvailable(ByVal asyncResult As System.IAsyncResult) As Long
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Returns Long to match the synchronous method's declared return type.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SubAccountCreditsAvailableAsync(ByVal usernameString As String, ByVal adminUser As String, ByVal adminPassword As String)
            Me.SubAccountCreditsAvailableAsync(usernameString, adminUser, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SubAccountCreditsAvailableAsync(ByVal usernameString As String, ByVal adminUser As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.SubAccountCreditsAvailableOperationCompleted Is Nothing) Then
                Me.SubAccountCreditsAvailableOperationCompleted = AddressOf Me.OnSubAccountCreditsAvailableOperationCompleted
            End If
            ' Same argument order as the synchronous call: account name, then admin user, then
            ' admin password.
            Me.InvokeAsync("SubAccountCreditsAvailable", New Object() {usernameString, adminUser, adminPassword}, Me.SubAccountCreditsAvailableOperationCompleted, userState)
        End Sub
        
        Private Sub OnSubAccountCreditsAvailableOperationCompleted(ByVal arg As Object)
            If (Not (Me.SubAccountCreditsAvailableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SubAccountCreditsAvailableCompleted(Me, New SubAccountCreditsAvailableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SubAccountGetUserAccountName(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String) As <System.Xml.Serialization.SoapElementAttribute("SubAccountGetUserAccountNameReturn")> String
            ' Looks up a name for the given sub-account, authorized by admin credentials; the
            ' reply is a single string.
            Dim results() As Object = Me.Invoke("SubAccountGetUserAccountName", New Object() {username, adminUser, adminPassword})
            ' CType leaves a Nothing value as Nothing, so callers may need to handle both Nothing
            ' and an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginSubAccountGetUserAccountName(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same three-element array as SubAccountGetUserAccountName, in the same order.
            Return Me.BeginInvoke("SubAccountGetUserAccountName", New Object() {username, adminUser, adminPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSubAccountGetUserAccountName(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SubAccountGetUserAccountNameAsync(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String)
            Me.SubAccountGetUserAccountNameAsync(username, adminUser, adminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SubAccountGetUserAccountNameAsync(ByVal username As String, ByVal adminUser As String, ByVal adminPassword As String, ByVal userState As Object)
            If (Me.SubAccountGetUserAccountNameOperationCompleted Is Nothing) Then
                Me.SubAccountGetUserAccountNameOperationCompleted = AddressOf Me.OnSubAccountGetUserAccountNameOperationCompleted
            End If
            ' Results arrive through SubAccountGetUserAccountNameCompleted, with the supplied
            ' userState attached.
            Me.InvokeAsync("SubAccountGetUserAccountName", New Object() {username, adminUser, adminPassword}, Me.SubAccountGetUserAccountNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnSubAccountGetUserAccountNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.SubAccountGetUserAccountNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SubAccountGetUserAccountNameCompleted(Me, New SubAccountGetUserAccountNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function CreditsAvailable(ByVal usernameString As String, ByVal userPassword As String) As <System.Xml.Serialization.SoapElementAttribute("CreditsAvailableReturn")> Long
            ' Checks the caller's own balance with its own password, where
            ' SubAccountCreditsAvailable checks another account using admin credentials; both
            ' return Long.
            Dim results() As Object = Me.Invoke("CreditsAvailable", New Object() {usernameString, userPassword})
            ' A Nothing value would read as a balance of 0 after CType.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Function BeginCreditsAvailable(ByVal usernameString As String, ByVal userPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Two-element request array; callback and asyncState stay on the client and are not
            ' sent.
            Return Me.BeginInvoke("CreditsAvailable", New Object() {usernameString, userPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCreditsAvailable(ByVal asyncResult As System.IAsyncResult) As Long
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreditsAvailableAsync(ByVal usernameString As String, ByVal userPassword As String)
            Me.CreditsAvailableAsync(usernameString, userPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreditsAvailableAsync(ByVal usernameString As String, ByVal userPassword As String, ByVal userState As Object)
            If (Me.CreditsAvailableOperationCompleted Is Nothing) Then
                Me.CreditsAvailableOperationCompleted = AddressOf Me.OnCreditsAvailableOperationCompleted
            End If
            ' CreditsAvailableCompleted carries the Long result back through its event args.
            Me.InvokeAsync("CreditsAvailable", New Object() {usernameString, userPassword}, Me.CreditsAvailableOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreditsAvailableOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreditsAvailableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreditsAvailableCompleted(Me, New CreditsAvailableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendEmail(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("SendEmailReturn")> Integer
            ' [to] is an escaped identifier because To is a VB keyword. The brackets are not part
            ' of the name, so the value is still sent as the element to. Order is recipient,
            ' message, then the sender account's username and password.
            Dim results() As Object = Me.Invoke("SendEmail", New Object() {[to], message, username, password})
            ' The Integer comes from SendEmailReturn; a Nothing value would read as 0 after CType.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendEmail(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Four-element array identical to SendEmail's; callback and asyncState are not sent.
            Return Me.BeginInvoke("SendEmail", New Object() {[to], message, username, password}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendEmail(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendEmailAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String)
            Me.SendEmailAsync([to], message, username, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendEmailAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.SendEmailOperationCompleted Is Nothing) Then
                Me.SendEmailOperationCompleted = AddressOf Me.OnSendEmailOperationCompleted
            End If
            ' SendEmailCompleted reports the outcome; without a subscribed handler the result,
            ' including any error, is dropped.
            Me.InvokeAsync("SendEmail", New Object() {[to], message, username, password}, Me.SendEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendEmailCompleted(Me, New SendEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendPersonalizedEmail(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalization As String) As <System.Xml.Serialization.SoapElementAttribute("SendPersonalizedEmailReturn")> Integer
            ' Same as SendEmail with a fifth value, personalization, appended last. Moving it
            ' earlier in the array would shift the credentials into the wrong elements.
            Dim results() As Object = Me.Invoke("SendPersonalizedEmail", New Object() {[to], message, username, password, personalization})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginSendPersonalizedEmail(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalization As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Five-element array matching SendPersonalizedEmail's parameters in order.
            Return Me.BeginInvoke("SendPersonalizedEmail", New Object() {[to], message, username, password, personalization}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSendPersonalizedEmail(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendPersonalizedEmailAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalization As String)
            Me.SendPersonalizedEmailAsync([to], message, username, password, personalization, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPersonalizedEmailAsync(ByVal [to] As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal personalization As String, ByVal userState As Object)
            If (Me.SendPersonalizedEmailOperationCompleted Is Nothing) Then
                Me.SendPersonalizedEmailOperationCompleted = AddressOf Me.OnSendPersonalizedEmailOperationCompleted
            End If
            ' SendPersonalizedEmailCompleted reports the result; the five values keep the
            ' synchronous method's order.
            Me.InvokeAsync("SendPersonalizedEmail", New Object() {[to], message, username, password, personalization}, Me.SendPersonalizedEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendPersonalizedEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendPersonalizedEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendPersonalizedEmailCompleted(Me, New SendPersonalizedEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://SoapServer", ResponseNamespace:="http://soap.belleren.com/soap/services/SmsGateway")>  _
        Public Function SendMultiPersonalizedMultiDestinationEmail(ByVal [to] As String, ByVal from As String, ByVal message As String, ByVal username As String, ByVal password As String, ByVal fields As String, ByVal personalizations() As String) As <System.Xml.Serialization.SoapElementAttribute("SendMultiPersonalizedMultiDestinationEmailReturn")> Integer
            ' Takes an explicit from address, a fields string and an array of personalizations,
            ' seven values in all. The array travels as a SOAP-encoded array inside the same
            ' request, and the values must keep the parameter order of this method.
            Dim results() As Object = Me.Invoke("SendMultiPersonalizedMultiDestinationEmail", New Object() {[to], from, message, username, password, fields, personalizations})
            ' The Integer result is read from SendMultiPersonalizedMultiDestinationEmailReturn; a
            ' Nothing value becomes 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
    End Class
    
End Namespace
