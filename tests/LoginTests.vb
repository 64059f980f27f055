Imports HWSCommon
Imports Xunit

''' <summary>
''' Logins against the database: log in, lock-out after failed attempts, password expiry and
''' history, keeping logins and who is logged on where.
''' </summary>
<Collection("Database")>
Public Class LoginTests

    ''' <summary>A new staff member with a login of a unique (upper-case) name; returns the login.</summary>
    Friend Shared Function NewLogin(ByVal password As String, Optional ByVal status As String = "N") As Login
        ' The code is "C" plus the clock ticks modulo 100000000. For example, ticks
        ' 638000000012345678 give 12345678, so the code is C12345678 and the login name
        ' UC12345678.
        Dim code As String = "C" & (Now.Ticks Mod 100000000).ToString()
        ' The STAFF row is inserted by SQL, and its generated ID comes back through RETURNING.
        Dim staffId As Integer = CInt(ExecuteScalar("insert into STAFF (STAFF_CODE, STAFF_FNAME, STAFF_LNAME) values ('" & code & "', 'Ann', 'Lee') returning STAFF_ID"))
        Dim l As New Login
        l.Name = "U" & code
        l.Password = password
        l.Status = status
        l.StaffID = staffId
        l.StaffCode = code
        LoginFactory.saveLogin(l)
        ' The login is read back by name, so the object returned carries the ID that the save
        ' assigned. Item 1 of the result collection is taken as that login.
        Return CType(LoginFactory.getLoginDetailsbyName(l.Name)(1), Login)
    End Function

    ''' <summary>
    ''' First checks case-sensitive password matching and name checks. Then, with a limit of 3, only
    ''' failures after the last log-on count: two before it plus two after leave the user free, and
    ''' a third locks it. A later password change frees the user, and a change dated 40 days back
    ''' has passed the 30-day expiry.
    ''' </summary>
    <Fact>
    Public Sub LogInWithThePasswordLocksOutAfterFailuresAndExpiresOldPasswords()
        Dim l As Login = NewLogin("Secret1")
        Assert.Equal(1, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "Secret1").Count)
        ' Password matching is case-sensitive: the lower-case variant finds no login.
        Assert.Equal(0, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "secret1").Count)
        Assert.True(CurrentLoginFactory.checkLogin(l.Name))
        Assert.False(CurrentLoginFactory.checkLogin(l.Name & "X"))

        UserPrefDBLayer.UpdateSysPref(SysPrefNew.PwdLockAfterFailCount, 3, Nothing)
        UserPrefDBLayer.UpdateSysPref(SysPrefNew.PwdExpiryDueAfterDays, 30, Nothing)
        ' The system preferences are reloaded so the new lock and expiry limits apply to the
        ' checks below.
        UserPrefDBLayer.GetSysPrefsNew()
        ' Failures before the last log-on do not count.
        For i As Integer = 1 To 2
            AuditLogDB.LogPasswordMismatch(l.Name)
            ' The short sleeps give each audit event its own timestamp, so each failure falls
            ' clearly before or after the log-on event.
            Threading.Thread.Sleep(20)
        Next
        AuditLogDB.LogLogOn(l.Name)
        For i As Integer = 1 To 2
            Threading.Thread.Sleep(20)
            AuditLogDB.LogPasswordMismatch(l.Name)
        Next
        ' Two failures since the last log-on are under the limit of 3, and both lock checks agree.
        Assert.False(AuditLogDB.CheckLockUser(l.Name))
        Assert.False(AuditLogDB.IsUserLocked(l.Name))
        Threading.Thread.Sleep(20)
        AuditLogDB.LogPasswordMismatch(l.Name)
        ' The third failure since the log-on reaches the limit of 3.
        Assert.True(AuditLogDB.CheckLockUser(l.Name))
        Assert.True(AuditLogDB.IsUserLocked(l.Name))

        ' A password change after the lock frees the user; a change 40 days back has expired.
        Threading.Thread.Sleep(20)
        ' A password change logged after the lock frees the user. Being recent, it also counts as
        ' not expired under the 30-day rule.
        AuditLogDB.LogPasswordChange(l.Name, "Secret2", "ADMIN")
        Assert.False(AuditLogDB.IsUserLocked(l.Name))
        Assert.False(AuditLogDB.IsExpired(l.Name))
        Dim old As Login = NewLogin("Old1")
        ' A second login gets a directly inserted PH event dated 40 days back. PH is the same
        ' event type a password change writes (the history test below reads it back), so this
        ' login's latest change is past 30 days.
        ExecuteScalar("insert into AUDIT_LOG (AUDIT_LOG_ID, LOGIN_NAME, AUDIT_LOG_TIME, AUDIT_LOG_EVENT_TYPE) values (GEN_ID(GEN_AUDIT_LOG_ID, 1), '" & old.Name & "', dateadd(-40 day to current_timestamp), 'PH') returning AUDIT_LOG_ID")
        Assert.True(AuditLogDB.IsExpired(old.Name))
    End Sub

    ''' <summary>
    ''' Takes a login through three states. It becomes an admin with a billing code. It is deleted:
    ''' Active becomes "2" and it disappears from normal lists and from password log-in unless
    ''' deleted logins are included. It is then undeleted.
    ''' </summary>
    <Fact>
    Public Sub LoginsAreUpdatedDeletedAndUndeleted()
        Dim l As Login = NewLogin("Pw1")
        Assert.Equal(l.StaffCode, LoginFactory.getStaffCodebyLoginID(l.ID))
        Assert.Contains(LoginFactory.getAllLogin().Cast(Of Login)(), Function(x) x.ID = l.ID)

        l.Status = "A"
        ' The extra arguments give the staff member billing code BC9, which is read back from the
        ' staff record.
        LoginFactory.saveLogin(l, "BC9", True)
        Assert.Contains(LoginFactory.getAllAdminLogins().Cast(Of Login)(), Function(x) x.ID = l.ID)
        Assert.Contains(LoginFactory.getAdminIDs().Cast(Of Object)(), Function(x) CInt(x) = l.StaffID)
        Assert.Equal("BC9", StaffFactory.getStaffDetailsById(l.StaffID).BillingCode)

        LoginFactory.deleteLoginbyID(l.ID)
        Assert.DoesNotContain(LoginFactory.getAllLogin().Cast(Of Login)(), Function(x) x.ID = l.ID)
        ' A deleted login stays in the table with Active "2".
        Assert.Equal("2", LoginFactory.getAllLoginIncDeleted().Cast(Of Login)().Single(Function(x) x.ID = l.ID).Active)
        Assert.Equal(0, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "Pw1").Count)
        ' With True as the third argument, the lookup includes deleted logins.
        Assert.Equal(1, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "Pw1", True).Count)

        LoginFactory.unDeleteLoginbyID(l.ID)
        Assert.Equal(1, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "Pw1").Count)
        ' After undeleting, the login is still an admin, so the no-admins list leaves it out.
        ' getAllActiveLoginExcept leaves out the ID it is given.
        Assert.DoesNotContain(LoginFactory.getAllLoginCollectionNoAdmins().Cast(Of Login)(), Function(x) x.ID = l.ID)
        Assert.DoesNotContain(LoginFactory.getAllActiveLoginExcept(l.ID).Cast(Of Login)(), Function(x) x.ID = l.ID)
    End Sub

    ''' <summary>
    ''' Changes a password by login name, then checks three things: the stored password, the
    ''' password-history check, and the audit entry the change writes.
    ''' </summary>
    <Fact>
    Public Sub ChangedPasswordIsLoggedAndCheckedAgainstItsHistory()
        Dim l As Login = NewLogin("First1")
        ' The read window starts a minute back, so the audit entry written next falls inside it
        ' despite small clock differences.
        Dim since As Date = Now.AddMinutes(-1)
        LoginFactory.updateLoginDetailsbyNamePassword(l.Name, "Second2")
        Assert.Equal("Second2", LoginFactory.getPwdbyName(l.Name))
        Assert.Equal(1, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "Second2").Count)

        ' CheckPWHistory returns False for a password among the recent ones (here the last 3) and
        ' True for one not used.
        Assert.False(AuditLogDB.CheckPWHistory(l.Name, "Second2", 3))
        Assert.True(AuditLogDB.CheckPWHistory(l.Name, "Third3", 3))
        Dim entry As AuditLog = AuditLogDB.GetLog(since.ToString(), Now.AddMinutes(1).ToString()).Single(Function(a) a.Name = l.Name)
        Assert.Equal("PH", entry.LogTypeCode)
        ' The PH entry keeps the new password in Val3.
        Assert.Equal("Second2", entry.Val3)
    End Sub

    ''' <summary>
    ''' A change that differs only in letter case must still be saved, because matching is
    ''' case-sensitive.
    ''' </summary>
    <Fact>
    Public Sub APasswordChangedOnlyInCaseIsSaved()
        Dim l As Login = NewLogin("Secret1")
        l.Password = "SECRET1"
        LoginFactory.saveLogin(l)
        Assert.Equal(1, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "SECRET1").Count)
        Assert.Equal(0, LoginFactory.getLoginDetailsbyNamePassword(l.Name, "Secret1").Count)
    End Sub

    ''' <summary>
    ''' Registers a current session for a login and finds it by IP and port. It then removes it by
    ''' name, IP and machine, and checks the server's date and time against the local clock.
    ''' </summary>
    <Fact>
    Public Sub SessionIsRegisteredFoundByAddressAndRemoved()
        Dim l As Login = NewLogin("Pw1")
        ' The third octet varies with ticks modulo 250, so runs rarely meet at the same address.
        Dim ip As String = "10.1." & (Now.Ticks Mod 250).ToString() & ".7"
        Dim c As New CurrentLogin
        c.Name = l.Name
        c.IP = ip
        c.Status = "IN"
        c.MachineName = "DESK" & l.StaffID
        c.PORT = 4100
        CurrentLoginFactory.saveCurrentLogin(c)

        Dim found As CurrentLogin = CType(CurrentLoginFactory.getCurrentIP(ip, 4100)(1), CurrentLogin)
        Assert.Equal(l.Name, found.Name)
        Assert.Equal("DESK" & l.StaffID, found.MachineName)
        Assert.Contains(CurrentLoginFactory.getCurrentLoginNamesStaffCodeColl(l.Name).Cast(Of Object)(), Function(x) CStr(x) = l.StaffCode)

        CurrentLoginFactory.deleteLoginbyNameMachineIP(l.Name, ip, "DESK" & l.StaffID)
        Assert.Equal(0, CurrentLoginFactory.getCurrentIP(ip, 4100).Count)
        Assert.Equal(Today, CurrentLoginFactory.getServerDate())
        ' The server time must be within one minute of local time on either side; Duration gives
        ' the absolute difference.
        Assert.InRange((Now.TimeOfDay - CurrentLoginFactory.getServerTime().TimeOfDay).Duration().TotalMinutes, 0, 1)
    End Sub

End Class
