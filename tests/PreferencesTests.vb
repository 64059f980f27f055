Imports System.Drawing
Imports HWSCommon
Imports Xunit

''' <summary>
''' Preferences and settings against the database: the practice-wide preferences row, a user's own
''' and the system preference rows, the installation's settings and setting file, form layouts in
''' their file, and the licence key, which the licensing stand-in always refuses.
''' </summary>
<Collection("Database")>
Public Class PreferencesTests

    <Fact>
    Public Sub SystemPreferencesAreSavedAndLoadedIntoTheCache()
        ' Preferences are loaded first, so the cache holds the current row before any values are
        ' changed.
        PreferencesDBLayer.loadPreferences()
        ' The bill message is set in the cache only. It reaches the database through the saves
        ' that follow and comes back upper-cased.
        UserPreferences.getInstance.SystemPreference(SystemPreferences.BILL_MSG) = "Thank you"
        ' The arguments map onto the getters below: False becomes getDelAppt 0, True becomes
        ' getDelTempAppt 1, "15" becomes 15 minutes, 45 becomes the refresh time, and the last
        ' True becomes asking for the staff key.
        PreferencesDBLayer.updateAppPreferences(False, True, "15", 45, True, True)
        ' The values are stored by position: 11 reads back as the male icon, 13 as the room icon,
        ' 14 as the recall icon, and the first colour, red, as the temporary background colour.
        PreferencesDBLayer.saveSystemPref(11, 12, 13, 14, 15, 16, Color.Red, Color.Blue, Color.Green, 17, Color.Yellow)
        ' Times are "HHmm" strings: "0830" reads back as 08:30 and "1745" as 17:45.
        PreferencesDBLayer.savePracTimes("0830", "1745", 15)

        Assert.Equal(0, PreferencesDBLayer.getDelAppt())
        Assert.Equal(1, PreferencesDBLayer.getDelTempAppt())
        Assert.Equal(15, PreferencesDBLayer.getDelApptMinutes())
        Assert.Equal(45, PreferencesDBLayer.getRefreshTime())
        Assert.True(PreferencesDBLayer.getAskForStaffKey())
        Assert.Equal(13, PreferencesDBLayer.getSysRoomIcon())
        ' The practice start time is compared by time of day only.
        Assert.Equal(New TimeSpan(8, 30, 0), PreferencesDBLayer.getPracTimeFrom().TimeOfDay)

        ' Reloading refills the cache from the database, so the checks below see stored values,
        ' not the ones set in memory.
        PreferencesDBLayer.loadPreferences()
        Dim prefs As UserPreferences = UserPreferences.getInstance
        Assert.Equal("THANK YOU", prefs.SystemPreference(SystemPreferences.BILL_MSG))
        Assert.Equal(True, prefs.SystemPreference(SystemPreferences.ASKFORSTAFFKEY_APPT))
        Assert.Equal(11, prefs.SystemPreference(SystemPreferences.MALEICON))
        Assert.Equal(14, prefs.SystemPreference(SystemPreferences.RECALLICON))
        ' Colours are compared as ARGB values.
        Assert.Equal(Color.Red.ToArgb(), CType(prefs.SystemPreference(SystemPreferences.TEMPBKCOLOR), Color).ToArgb())
        Assert.Equal(New TimeSpan(17, 45, 0), CDate(prefs.SystemPreference(SystemPreferences.PRACTIMET)).TimeOfDay)

        ' After the checks, this call writes the app preferences again, so the values this test
        ' set are not left in the shared row.
        PreferencesDBLayer.updateAppPreferences(True, True, "0", 60, False, False)
    End Sub

    <Fact>
    Public Sub UserAndSystemPreferenceRowsAreSavedAndReadBack()
        ' A new login has no preferences of its own, so after GetPrefsByUser the item is Nothing.
        mv_login = LoginTests.NewLogin("Pw1")
        UserPrefDBLayer.GetPrefsByUser(mv_login.ID)
        Assert.Null(UserPreferences.getInstance.Item(Preferences.UseNativeServices))
        Dim up As New UserPref
        up.PrefType = Preferences.UseNativeServices
        up.Value = UserPref.PreferenceValue.Show
        UserPreferences.getInstance.Item(Preferences.UseNativeServices) = up
        ' SavePrefs writes the preferences held in the cache. SaveSinglePref, below, writes the
        ' one preference it is given.
        UserPrefDBLayer.SavePrefs()
        up = New UserPref
        up.PrefType = Preferences.MedIDPrinter
        up.Value = 7
        UserPrefDBLayer.SaveSinglePref(up)

        UserPrefDBLayer.GetPrefsByUser(mv_login.ID)
        Dim back As UserPref = CType(UserPreferences.getInstance.Item(Preferences.UseNativeServices), UserPref)
        ' Show is stored as 1, and preferences loaded from the database are not dirty.
        Assert.Equal(1, back.Value)
        Assert.False(back.IsDirty)
        Assert.Equal(7, CType(UserPreferences.getInstance.Item(Preferences.MedIDPrinter), UserPref).Value)

        Dim sp As New SystemPref
        sp.SysPrefType = SysPrefNew.CommonFix
        sp.Value = 2
        sp.StrValue = "fix"
        ' The string value is stored upper-cased, so "fix" comes back as "FIX".
        UserPrefDBLayer.SaveSinglePref(sp)
        UserPrefDBLayer.GetSysPrefsNew()
        Dim sysBack As SystemPref = CType(UserPreferences.getInstance.SystemPrefNew(SysPrefNew.CommonFix), SystemPref)
        Assert.Equal("FIX", sysBack.StrValue)
        ' SysPrefItemValue returns the preference's numeric value, 2.
        Assert.Equal(2, UserPreferences.getInstance.SysPrefItemValue(SysPrefNew.CommonFix, 0))
    End Sub

    <Fact>
    Public Sub DirtySystemPreferencesAreAllSaved()
        ' Both preferences are new objects in the cache. SaveSysPrefsNew stores both, and the test
        ' checks the SYS_PREF rows directly.
        UserPreferences.getInstance.SystemPrefNew(SysPrefNew.PwdExpiryDueAfterDays) = New SystemPref With {.SysPrefType = SysPrefNew.PwdExpiryDueAfterDays, .Value = 90}
        UserPreferences.getInstance.SystemPrefNew(SysPrefNew.PwdLockAfterFailCount) = New SystemPref With {.SysPrefType = SysPrefNew.PwdLockAfterFailCount, .Value = 5}
        UserPrefDBLayer.SaveSysPrefsNew()
        Assert.Equal(90, ExecuteScalar("select PREF_VALUE from SYS_PREF where PREF_ID = " & SysPrefNew.PwdExpiryDueAfterDays))
        Assert.Equal(5, ExecuteScalar("select PREF_VALUE from SYS_PREF where PREF_ID = " & SysPrefNew.PwdLockAfterFailCount))
    End Sub

    <Fact>
    Public Sub PrinterAndComputerPreferencesStayInTheirFiles()
        mv_login = LoginTests.NewLogin("Pw1")
        mv_staff = StaffFactory.getStaffDetailsById(mv_login.StaffID)
        UserPrefDBLayer.GetPrefsByUser(mv_login.ID)
        Dim prefs As UserPreferences = UserPreferences.getInstance
        prefs.Item(Preferences.DefaultLetterPrinter) = "Front desk laser"
        prefs.Item(Preferences.DefaultLetterPrinterCUPS) = "Tray 2"
        prefs.MachinePreference(MachinePreference.DelayAfterUsageOfConnect5) = "45"
        UserPrefDBLayer.savePrintingPref()
        UserPrefDBLayer.saveComputerPref()
        ' Blanking the values in memory means the loads below can only get them back from the
        ' files.
        prefs.Item(Preferences.DefaultLetterPrinter) = Nothing
        prefs.Item(Preferences.DefaultLetterPrinterCUPS) = Nothing
        prefs.MachinePreference(MachinePreference.DelayAfterUsageOfConnect5) = Nothing

        UserPrefDBLayer.loadPrintingPref()
        UserPrefDBLayer.loadComputerPref()
        Assert.Equal("Front desk laser", prefs.Item(Preferences.DefaultLetterPrinter))
        Assert.Equal("Tray 2", prefs.Item(Preferences.DefaultLetterPrinterCUPS))
        Assert.Equal("45", prefs.MachinePreference(MachinePreference.DelayAfterUsageOfConnect5))
    End Sub

    <Fact>
    Public Sub SettingsFileAndVersionAreKept()
        SMSettingDB.UpdateSetting(New IO.MemoryStream(System.Text.Encoding.ASCII.GetBytes("<sm><host>one</host></sm>")))
        ' The second setting stream replaces the first. GetSMSetting returns only the latest one.
        SMSettingDB.UpdateSetting(New IO.MemoryStream(System.Text.Encoding.ASCII.GetBytes("<sm><host>two</host></sm>")))
        Assert.Equal("<sm><host>two</host></sm>", New IO.StreamReader(SMSettingDB.GetSMSetting()).ReadToEnd())

        ' The version 10203 reads as major 102 and minor 3: the last two digits are the minor.
        Assert.Equal(10203, SystemSettingDBLayer.GetDBVersion())
        Assert.Equal(102, SystemSettingDBLayer.GetDBMajorVersion())
        Assert.Equal(3, SystemSettingDBLayer.GetDBMinorVersion())
        Assert.False(SystemSettingDBLayer.IsDemoDataInserted())
    End Sub

    <Fact>
    Public Sub ProvidersBookedAnHourInTheLastWeekCountAsActive()
        ' Other tests share the database, so counts are taken before and after and compared, not
        ' checked as absolute numbers.
        Dim before As Integer = CInt(SystemSettingDBLayer.GetActiveNoOfUsers())
        ' A 90-minute booking counts as active. The 30-minute one is under an hour, so only one
        ' user is added.
        Book(LoginTests.NewLogin("Pw1").StaffID, "09:00", "10:30")
        Book(LoginTests.NewLogin("Pw1").StaffID, "09:00", "09:30")
        Assert.Equal(before + 1, CInt(SystemSettingDBLayer.GetActiveNoOfUsers()))

        ' Twenty-five hours or more booked in the week counts as full time.
        Dim fullBefore As Integer = CInt(SystemSettingDBLayer.GetFullTimeNoOfUsers())
        Dim fullTimer As Integer = LoginTests.NewLogin("Pw1").StaffID
        ' 23 hours plus 3 hours makes 26 hours in the week, which is over the 25 needed for full
        ' time.
        Book(fullTimer, "00:00", "23:00")
        Book(fullTimer, "00:00", "03:00")
        Assert.Equal(fullBefore + 1, CInt(SystemSettingDBLayer.GetFullTimeNoOfUsers()))
    End Sub

    ''' <summary>
    ''' Gives the staff member a provider number made of 2407 and the staff ID, then books an
    ''' appointment for yesterday. The appointment ID comes from the generator, and dateadd moves
    ''' the date back one day from today.
    ''' </summary>
    Private Shared Sub Book(ByVal staffId As Integer, ByVal fromTime As String, ByVal toTime As String)
        ExecuteScalar("update STAFF set STAFF_PROVIDER_NO = '2407' || STAFF_ID where STAFF_ID = " & staffId & " returning STAFF_ID")
        ExecuteScalar("insert into APPOINTMENT (APPOINTMENT_ID, STAFF_ID, PATIENT_ID, APPOINTMENT_FOR_DATE, APPOINTMENT_FOR_TIME_FROM, APPOINTMENT_FOR_TIME_TO) values (GEN_ID(GEN_APPOINTMENT_ID, 1), " & staffId & ", 1, dateadd(-1 day to current_date), '" & fromTime & "', '" & toTime & "') returning APPOINTMENT_ID")
    End Sub

    <Fact>
    Public Sub FormLayoutsStayInTheirFileWhenOneShrinks()
        mv_staff = StaffFactory.getStaffDetailsById(LoginTests.NewLogin("Pw1").StaffID)
        FormSettings.writeToFile(Layout(FormsKey.PatientForm, 1000))
        ' The patient form is written again with a narrower width. The file then holds the 800
        ' layout, not the 1000 one, and writing the agency form does not disturb it.
        FormSettings.writeToFile(Layout(FormsKey.PatientForm, 800))
        FormSettings.writeToFile(Layout(FormsKey.AgencyForm, 500))

        Dim fs As FormSetting = CType(New FormSettings().GetFS(FormsKey.PatientForm), FormSetting)
        Assert.Equal(800, fs.Width)
        ' The layouts are written with Left set to -4. It comes back as 0.
        Assert.Equal(0, fs.Left)
    End Sub

    ''' <summary>
    ''' Each layout belongs to the current mv_staff user, so that user must be set before this is
    ''' called.
    ''' </summary>
    Private Shared Function Layout(ByVal form As FormsKey, ByVal width As Integer) As FormSetting
        Dim fs As New FormSetting
        fs.UserID = mv_staff.ID
        fs.FormID = form
        fs.Width = width
        fs.Height = 600
        fs.Left = -4
        Return fs
    End Function

    <Fact>
    Public Sub LicenceKeyIsStoredEncryptedAndRefused()
        LicenseManager.SaveKey("PRAC77", "ABCD-1234-EFGH-5678")
        Dim stored As Byte() = CType(ExecuteScalar("select SS_KEY from SYSTEM_SETTINGS where SS_ID = 1"), Byte())
        ' The key is stored as 32 bytes, and its plain text does not appear among them.
        Assert.Equal(32, stored.Length)
        Assert.DoesNotContain("ABCD", System.Text.Encoding.ASCII.GetString(stored))
        Assert.Equal("PRAC77", SystemSettingDBLayer.GetMinorID())

        ' The key is refused, so there is no expiry date and the licence allows zero users.
        Assert.False(LicenseManager.IsValid("ABCD-1234-EFGH-5678", "PRAC77"))
        Assert.Equal(Nothing, LicenseManager.GetExpiryDate())
        Assert.Equal(0, LicenseManager.GetNoOfUsers())
        Assert.Equal("0", SystemSettingDBLayer.GetNoOfUsers())
        Assert.Equal(0, LicenseManager.GetLicenseDetail().NoOfUser)
        Assert.False(LicenseManager.IsFullVersion())
    End Sub

End Class
