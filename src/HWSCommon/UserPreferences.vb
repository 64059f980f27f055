Namespace Global.HWSCommon

    ''' <summary>The system preferences kept in memory (loaded and saved by PreferencesDBLayer).</summary>
    Public Enum SystemPreferences
        ''' <summary>
        ''' Only the first member has a set value; each later one is one more than the line above.
        ''' So BILL_MSG is 16 and useappdata is 71, and a member inserted in the middle renumbers
        ''' every member after it.
        ''' </summary>
        piApptStatusDefault = 1
        piApptStatusWaiting
        piApptStatusBilled
        piApptStatusReceipted
        piApptStatusCancelled
        piApptStatusPartRecd
        piApptStatusHeld
        piApptStatusDNAPatient
        piApptStatusInConsult
        piApptStatusHICBilled
        piApptStatusHICSettled
        piApptStatusTemporary
        piApptStatusHICDeleted
        piApptStatusNoSMS
        piApptStatusMobConfirmed
        BILL_MSG
        PYMT_MSG
        RESTDOCAPPTMOVE
        WAITINGROOMSHOW
        WAITINGROOMTIMEOUT
        WAITINGROOMCOLOR
        PREGNANTALERT
        APPOINTMENTCOPY
        PATIENT_RECEIPT_NAME
        AUTOTASK_TIME
        MAILSERVER
        MAILFROM
        SMTPUSER
        SMTPPWD
        PRINT_SET_PRINTER
        EDITABLEHOUR
        ISSMSAPPREMINDER1
        SMSAPPDAYS1
        SMSAPPTEMPLID1
        ISAPPEXMBLCONFIRM1
        ISSMSAPPREMINDER2
        SMSAPPDAYS2
        SMSAPPTEMPLID2
        ISAPPEXMBLCONFIRM2
        ISSMSRECALLREMINDER1
        SMSRECALLDAYS1
        SMSRECALLTEMPLID1
        SMSAPPTIME
        SMSAPPEXDY1
        SMSAPPSHUTDY1
        SMSAPPEXDY2
        SMSAPPSHUTDY2
        SMSRECEXDY1
        SMSRECSHUTDY1
        ALLOW_CHG_PATIENT
        APPTINTERVAL
        ASKFORSTAFFKEY
        ASKFORSTAFFKEY_APPT
        PRACTIMEF
        PRACTIMET
        REFRESHTIME
        PATH_DB
        MALEICON
        FEMALEICON
        ROOMICON
        RECALLICON
        DUEICON
        INVICON
        OBSICON
        ROSTERCOLOR
        TEMPBKCOLOR
        TEMPFRCOLOR
        TEMP_CLIENT_APP_COLOR
        StaffRosterColor
        BillingSystem
        useappdata
    End Enum

    ''' <summary>The rows of SYS_PREF (PREF_ID).</summary>
    Public Enum SysPrefNew
        ''' <summary>
        ''' The values are explicit, one per SYS_PREF row, so they stay fixed when members are
        ''' added.
        ''' </summary>
        AddressDisplayUpperCase = 1
        AllUpperCase = 2
        CommonFix = 3
        PwdExpiryDueAfterDays = 4
        PwdLockAfterFailCount = 5
        TempEprescDisableDateTime = 6
    End Enum

    ''' <summary>A user's own preferences (PREFERENCES.PREF_TYPE).</summary>
    Public Enum Preferences
        ''' <summary>
        ''' Numbered from 1 in declaration order, so Path_Print_Demographic is 16; most printer
        ''' members are followed by a ...CUPS member.
        ''' </summary>
        DefaultLabelPrinter = 1
        DefaultLabelPrinterCUPS
        DefaultLetterPrinter
        DefaultLetterPrinterCUPS
        DefaultReportPrinter
        DefaultReportPrinterCUPS
        DefaultSmallLabelPrinter
        DefaultSmallLabelPrinterCUPS
        DefaultCageCardPrinter
        DefaultCageCardPrinterCUPS
        MedIDPrinter
        MedIDPrinterCUPS
        HWSCTL5Addendum
        UseNativeServices
        LocalDefaultLetterPrinter
        Path_Print_Demographic
    End Enum

    ''' <summary>Preferences of this machine, numbered above 100 (loadComputerPref reads only those).</summary>
    Public Enum MachinePreference
        ''' <summary>
        ''' Kept above 100, so it never shares a number with Preferences, whose values run from 1 to
        ''' 16.
        ''' </summary>
        DelayAfterUsageOfConnect5 = 101
    End Enum

    ''' <summary>
    ''' The preferences in memory: system preferences, SYS_PREF rows (SystemPref), the user's
    ''' preferences (UserPref or values) and machine preferences. One instance for the program.
    ''' </summary>
    Public Class UserPreferences

        ''' <summary>
        ''' Created once when the class is first used. With the constructor private, getInstance
        ''' always returns this same object, so every caller reads and writes the same four tables.
        ''' </summary>
        Private Shared ReadOnly mInstance As New UserPreferences()

        ''' <summary>
        ''' Each table is keyed by the boxed value of its own enum type. A read with a plain Integer
        ''' finds nothing, since a boxed Integer never equals a boxed enum, and a missing key reads
        ''' as Nothing instead of throwing.
        ''' </summary>
        Private ReadOnly mSystem As New Hashtable()
        Private ReadOnly mSysPrefNew As New Hashtable()
        Private ReadOnly mProperties As New Hashtable()
        Private ReadOnly mMachine As New Hashtable()

        Private Sub New()
        End Sub

        Public Shared Function getInstance() As UserPreferences
            Return mInstance
        End Function

        ''' <summary>A system preference; Nothing when it was never set.</summary>
        Public Property SystemPreference(ByVal key As SystemPreferences) As Object
            Get
                Return mSystem(key)
            End Get
            Set(ByVal value As Object)
                mSystem(key) = value
            End Set
        End Property

        ''' <summary>The SYS_PREF row loaded for key (a SystemPref), or Nothing.</summary>
        Public Property SystemPrefNew(ByVal key As SysPrefNew) As Object
            Get
                Return mSysPrefNew(key)
            End Get
            Set(ByVal value As Object)
                mSysPrefNew(key) = value
            End Set
        End Property

        ''' <summary>The Value of the SYS_PREF row for key, or defaultValue when none is loaded.</summary>
        Public Function SysPrefItemValue(ByVal key As SysPrefNew, ByVal defaultValue As Integer) As Integer
            ' TryCast yields Nothing both when no row was loaded and when something other than a
            ' SystemPref was stored through SystemPrefNew; either way defaultValue comes back. For
            ' example, SysPrefItemValue(PwdLockAfterFailCount, 3) gives 3 until a row is set.
            Dim p As SystemPref = TryCast(mSysPrefNew(key), SystemPref)
            If p Is Nothing Then Return defaultValue
            Return p.Value
        End Function

        ''' <summary>The user's preferences, keyed by Preferences.</summary>
        Public ReadOnly Property PropertiesHash() As Hashtable
            Get
                ' This is the live table, not a copy, so entries added or removed through it are
                ' the same ones Item reads and writes.
                Return mProperties
            End Get
        End Property

        ''' <summary>A user preference (a UserPref, or a value such as a printer name); Nothing when not set.</summary>
        Public Property Item(ByVal key As Preferences) As Object
            Get
                Return mProperties(key)
            End Get
            Set(ByVal value As Object)
                ' Setting Nothing stores Nothing under the key instead of removing it; reads
                ' cannot tell the two apart.
                mProperties(key) = value
            End Set
        End Property

        ''' <summary>
        ''' Keyed by MachinePreference and kept in its own table, apart from the user's preferences.
        ''' </summary>
        Public Property MachinePreference(ByVal key As MachinePreference) As Object
            Get
                Return mMachine(key)
            End Get
            Set(ByVal value As Object)
                mMachine(key) = value
            End Set
        End Property
    End Class

    ''' <summary>An editable row with new and dirty flags, as the preference rows are.</summary>
    Public MustInherit Class PrefRow

        ''' <summary>
        ''' A row starts new and clean. In the shown code only clearNew turns new off, and only
        ''' derived setters, through setDirty, turn dirty on.
        ''' </summary>
        Private mIsNew As Boolean = True
        Private mIsDirty As Boolean
        Private mIsEditing As Boolean

        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mIsDirty
            End Get
        End Property

        Protected Sub setDirty()
            ' Called by every setter of UserPref and SystemPref whether or not the value changed,
            ' so assigning a property its current value still makes the row dirty.
            mIsDirty = True
        End Sub

        Public Sub clearNew()
            mIsNew = False
        End Sub

        Public Sub clearDirty()
            ' Resets only the flag; the next setter call sets it again.
            mIsDirty = False
        End Sub

        Public Sub BeginEdit()
            ' Only a flag is kept here: no values are saved, and there is no cancel that would put
            ' them back.
            mIsEditing = True
        End Sub

        Public Sub EndEdit()
            mIsEditing = False
        End Sub
    End Class

    ''' <summary>A user's preference row (PREFERENCES).</summary>
    Public Class UserPref
        Inherits PrefRow

        Public Enum PreferenceValue
            Hide = 0
            Show = 1
        End Enum

        Private mPrefType As Preferences
        Private mValue As Integer
        Private mLoginID As Integer

        Public Property PrefType() As Preferences
            Get
                Return mPrefType
            End Get
            Set(ByVal value As Preferences)
                ' Changing PrefType does not rekey a UserPreferences table that already holds this
                ' row under its old key.
                mPrefType = value
                setDirty()
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return mValue
            End Get
            Set(ByVal value As Integer)
                mValue = value
                setDirty()
            End Set
        End Property

        Public Property LoginID() As Integer
            Get
                Return mLoginID
            End Get
            Set(ByVal value As Integer)
                mLoginID = value
                setDirty()
            End Set
        End Property
    End Class

    ''' <summary>A system preference row (SYS_PREF).</summary>
    Public Class SystemPref
        Inherits PrefRow

        Private mSysPrefType As SysPrefNew
        Private mValue As Integer
        Private mStrValue As String
        Private mBlob As Byte()

        Public Property SysPrefType() As SysPrefNew
            Get
                Return mSysPrefType
            End Get
            Set(ByVal value As SysPrefNew)
                mSysPrefType = value
                setDirty()
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return mValue
            End Get
            Set(ByVal value As Integer)
                mValue = value
                setDirty()
            End Set
        End Property

        Public Property StrValue() As String
            Get
                Return mStrValue
            End Get
            Set(ByVal value As String)
                mStrValue = value
                setDirty()
            End Set
        End Property

        Public Property Blob() As Byte()
            Get
                Return mBlob
            End Get
            Set(ByVal value As Byte())
                ' Keeps the array reference it is given, not a copy, so changing that array's
                ' bytes afterwards changes the row without marking it dirty.
                mBlob = value
                setDirty()
            End Set
        End Property
    End Class

End Namespace
