''' <summary>
''' Holds one staff member's record: identity, provider and payee numbers, flags, dates and a Name
''' object, along with attached working-hours and fee objects that point back to it. Most setters
''' store a value only when it differs from the current one. They then raise a property-specific
''' change event, followed by the general PropertyChanged event, and finally mark the record dirty.
''' Edits made inside Name reach listeners through a handler attached at construction, and isDirty
''' folds in Name's own dirty flag. Friend and Protected Friend methods let code in the same
''' assembly set the ID and reset the new and dirty flags. A StaffFactory is handed out as the
''' search provider.
''' </summary>
Public Class Staff
    Implements SearchObject.ISearchableObjectProvider, HWSCommon.IHaveKey

#Region "Constructors"

    ''' <summary>
    ''' Builds an unsaved record with IsNew true and DOB set to Date's default value, which is what
    ''' CType(Nothing, Date) yields. Fresh working-hours and fee objects are attached, and their
    ''' Staff is pointed back at this instance.
    ''' </summary>
    Public Sub New()

        mvarIsNew = True
        mvarDOB = CType(Nothing, Date)
        mvarIsDirty = False
        Me.WorkingHours = New StaffWorkingHours()
        Me.WorkingHours.Staff = Me
        Me.Pfee = New ManagementProviderFees()
        Me.Pfee.Staff = Me
        ' mvarName is created by its field initializer before this body runs, so subscribing to
        ' its PropertyChanged here never meets Nothing.
        addHandlers()
    End Sub


    ''' <summary>
    ''' To be called in get from DB by Staff Name (Code).
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        ' Builds a record for an existing ID, so IsNew is false. Only the working hours are
        ' attached here, so Pfee stays Nothing until a caller assigns one.
        MyBase.New()
        mvarIsNew = False
        mvarID = id
        mvarDOB = CType(Nothing, Date)
        wkg = New StaffWorkingHours()
        wkg.Staff = Me
        mvarIsDirty = False
        addHandlers()
    End Sub

#End Region

#Region "Members"

    ''' <summary>
    ''' Both constructors set these flags again explicitly, so these initial values only matter if
    ''' that code changes.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False
    Private mvarCode As String

    Private mvarProvNo As String
    Private mvarPresNo As String
    Private mvarTFN As String
    Private mvarName As Name = New Name
    Private mvarDOB As Date

    Private mvarSex As String

    ''' <summary>
    ''' Starts at -1 and keeps it until the id constructor or setId supplies a value.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarAway As String
    Private mvarDeleted As String
    Private _isLocum As String
    Private _isLocumForId As Integer
    Private mvarBillingCode As String
    Private mvarCurrentDateFrom As DateTime
    Private mvarCurrentDateTo As DateTime

    Private mvarResults As Boolean

    Private mvarIsSignedMandatory As Boolean

    Private mvarIKey As String

    Private mvarProviderType As String

    Private mvarIsAgreementSigned As Boolean
    Private mvarLocumProvNo As String

    ''' <summary>
    ''' Starts at -1, like mvarID. The PayeeProvID setter compares against it, so assigning -1 to a
    ''' fresh record raises no event.
    ''' </summary>
    Private mvarPayeeProvID As Integer = -1
    Private mvarPayeeProvNo As String

    Private mvarIsLMO As Boolean
    Private mvarIsLMORural As Boolean
    ''' <summary>
    ''' Starts at -1. The AppointmentInterval setter writes it without comparing, raising events or
    ''' marking dirty.
    ''' </summary>
    Private mAppointmentInterval As Integer = -1

#End Region


#Region "Properties"

    Public Property IsSignedMandatory() As Boolean
        Get
            Return mvarIsSignedMandatory
        End Get
        Set(ByVal Value As Boolean)
            ' The field is written before the events fire, so handlers read the new value.
            ' mvarIsDirty is set only afterwards, so a handler that checks isDirty on a clean
            ' record during the event still sees False.
            If Value <> Me.IsSignedMandatory Then
                mvarIsSignedMandatory = Value
                OnIsSignedMandatoryChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property IKey() As String
        Get
            Return mvarIKey
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so changing "abc" to "ABC" stores
            ' nothing and raises no event. StrComp also treats Nothing as an empty string, so
            ' assigning "" over Nothing is skipped as well. Every string setter below behaves the
            ' same way.
            If StrComp(Value, Me.IKey, CompareMethod.Text) <> 0 Then
                mvarIKey = Value
                OnIKeyChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ProviderType() As String
        Get
            Return mvarProviderType
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ProviderType, CompareMethod.Text) <> 0 Then
                mvarProviderType = Value
                OnProviderTypeChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property IsAgreementSigned() As Boolean
        Get
            Return mvarIsAgreementSigned
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Me.IsAgreementSigned Then
                mvarIsAgreementSigned = Value
                OnIsAgreementSignedChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property LocumProvNo() As String
        Get
            Return mvarLocumProvNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.LocumProvNo, CompareMethod.Text) <> 0 Then
                mvarLocumProvNo = Value
                OnLocumProvNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PayeeProvID() As Integer
        Get
            Return mvarPayeeProvID
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me.PayeeProvID Then
                mvarPayeeProvID = Value
                OnPayeeProvIDChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PayeeProvNo() As String
        Get
            Return mvarPayeeProvNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.PayeeProvNo, CompareMethod.Text) <> 0 Then
                mvarPayeeProvNo = Value
                OnPayeeProvNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property IsLMO() As Boolean
        Get
            Return mvarIsLMO
        End Get
        Set(ByVal Value As Boolean)
            ' Compares against the field rather than the getter; the result is identical because
            ' the getter returns the field unchanged.
            If Value <> mvarIsLMO Then
                mvarIsLMO = Value
                OnIsLMOChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public Property IsLMORural() As Boolean
        Get
            Return mvarIsLMORural
        End Get
        Set(ByVal Value As Boolean)
            If Value <> mvarIsLMORural Then
                mvarIsLMORural = Value
                OnIsLMORuralChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property Title() As String
        Get
            Return mvarName.title
        End Get
    End Property

    Public ReadOnly Property LastName() As String
        Get
            Return mvarName.lastName
        End Get
    End Property

    Public ReadOnly Property FirstName() As String
        Get
            Return mvarName.firstName
        End Get
    End Property

    Public ReadOnly Property MI() As String
        Get
            Return mvarName.middleInitial
        End Get
    End Property

    Public ReadOnly Property StaffName() As String
        Get
            ' For title "DR", last name "SMITH" and first name "JOHN", this yields "DR SMITH,
            ' JOHN", or "DR SMITH, JOHN, A" when the middle initial is "A". A Nothing or empty
            ' initial gives the shorter form.
            If Not (mvarName.middleInitial Is Nothing) Then
                If mvarName.middleInitial = String.Empty OrElse mvarName.middleInitial = "" Then
                    Return mvarName.title & " " & mvarName.lastName & ", " & mvarName.firstName
                Else
                    Return mvarName.title & " " & mvarName.lastName & ", " & mvarName.firstName & ", " & mvarName.middleInitial
                End If
            Else
                Return mvarName.title & " " & mvarName.lastName & ", " & mvarName.firstName
            End If
        End Get
    End Property

    Public ReadOnly Property StaffFormalName() As String
        Get
            ' Any exception from ShortFormalName is swallowed, and the property falls through to
            ' return Nothing.
            Try
                Return mvarName.ShortFormalName()
            Catch ex As Exception
            End Try

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IndianName() As String
        Get
            Try
                ' If IndianName() returns "X" and Key is "ABC", the result is "X(ABC)". The name
                ' text becomes part of the format string, so braces in it, or any other exception,
                ' lead to an empty string.
                Return String.Format(mvarName.IndianName() & "({0})", Me.Key)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Private wkg As StaffWorkingHours

    Public Property WorkingHours() As StaffWorkingHours
        Get
            Return wkg
        End Get
        Set(ByVal Value As StaffWorkingHours)
            ' Unlike the constructors, assigning here does not set the new object's Staff
            ' back-reference, raise an event or mark the record dirty.
            wkg = Value
        End Set
    End Property

    Private _pfee As ManagementProviderFees

    Public Property Pfee() As ManagementProviderFees
        Get
            Return _pfee
        End Get
        Set(ByVal value As ManagementProviderFees)
            ' Same as WorkingHours: the new fee object's Staff is not set, no event fires and the
            ' dirty flag is left alone.
            _pfee = value
        End Set
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property

    Public Property BillingCode() As String
        Get
            Return mvarBillingCode
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.BillingCode, CompareMethod.Text) <> 0 Then
                mvarBillingCode = Value
                OnBillingCodeChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the IHaveKey key and is stored in mvarCode. Changes raise CodeChanged and a
    ''' PropertyChanged named "Code", not "Key".
    ''' </summary>
    Public Property Key() As String Implements HWSCommon.IHaveKey.Key
        Get
            Return mvarCode
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Key, CompareMethod.Text) <> 0 Then
                mvarCode = Value
                OnCodeChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ProvNo() As String
        Get
            Return mvarProvNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ProvNo, CompareMethod.Text) <> 0 Then
                mvarProvNo = Value
                OnProvNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    ReadOnly Property IsRealDoctor() As Boolean
        Get
            Try
                ' Title "DR" with ProvNo "123456" (six characters) gives True, while "12345" gives
                ' False. StartsWith is case-sensitive, so "Dr" fails. A Nothing Title or ProvNo
                ' throws inside the Try and yields False.
                Return Title.StartsWith("DR") AndAlso ProvNo.Length > 5
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public Property PresNo() As String
        Get
            Return mvarPresNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.PresNo, CompareMethod.Text) <> 0 Then
                mvarPresNo = Value
                OnPresNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property TFN() As String
        Get
            Return mvarTFN
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.TFN, CompareMethod.Text) <> 0 Then
                mvarTFN = Value
                OnTFNChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Away() As String
        Get
            Return mvarAway
        End Get
        Set(ByVal Value As String)
            ' Unlike the other string setters, this one raises no event and does not mark the
            ' record dirty, so a change to Away alone leaves isDirty False.
            If StrComp(Value, Me.Away, CompareMethod.Text) <> 0 Then
                mvarAway = Value
            End If
        End Set
    End Property

    Public ReadOnly Property IsAway() As Boolean
        Get
            ' True only for exactly "1"; Nothing, "", "0" and any other value give False.
            Return mvarAway = "1"
        End Get
    End Property

    Public Property Deleted() As String
        Get
            Return mvarDeleted
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Deleted, CompareMethod.Text) <> 0 Then
                mvarDeleted = Value
                OnDeletedChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property Name() As Name
        Get
            Return mvarName
        End Get
    End Property

    Public Property DOB() As Date
        Get
            Return mvarDOB
        End Get
        Set(ByVal Value As Date)
            ' The default from the constructors is Date's minimum value, so assigning that value
            ' to a fresh record changes nothing.
            If Value <> Me.DOB Then
                mvarDOB = Value
                OnDOBChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Sex() As String
        Get
            Return mvarSex
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Sex, CompareMethod.Text) <> 0 Then
                mvarSex = Value
                OnSexChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property isLocum() As String
        Get
            Return _isLocum
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.isLocum, CompareMethod.Text) <> 0 Then
                _isLocum = Value
                OnIsLocumChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property isLocumForId() As Integer
        Get
            Return _isLocumForId
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me.isLocumForId Then
                _isLocumForId = Value
                OnIsLocumForIdChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property CurrentDateFrom() As DateTime
        Get
            Return mvarCurrentDateFrom
        End Get
        Set(ByVal Value As DateTime)
            ' Marks the record dirty but raises no change or PropertyChanged event; CurrentDateTo
            ' below works the same way.
            If Value <> Me.CurrentDateFrom Then
                mvarCurrentDateFrom = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property CurrentDateTo() As DateTime
        Get
            Return mvarCurrentDateTo
        End Get
        Set(ByVal Value As DateTime)
            If Value <> Me.CurrentDateTo Then
                mvarCurrentDateTo = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property DontShowResults() As Boolean
        Get
            Return mvarResults
        End Get
        Set(ByVal Value As Boolean)
            ' Compares the "True"/"False" text forms, which gives the same result as comparing the
            ' Booleans. No event fires and the dirty flag is untouched.
            If StrComp(CStr(Value), CStr(Me.DontShowResults), CompareMethod.Text) <> 0 Then
                mvarResults = Value
            End If
        End Set
    End Property

    Public Property AppointmentInterval() As Integer
        Get
            Return mAppointmentInterval
        End Get
        Set(ByVal value As Integer)
            ' Stored unconditionally, with no comparison, event or dirty flag.
            mAppointmentInterval = value
        End Set
    End Property

#End Region

#Region "isDirty, IsNew Flag Code"

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            ' The Name flag is folded into the stored field, so once Name has reported dirty this
            ' stays True even if Name is later cleared on its own. Only clearDirty resets both.
            mvarIsDirty = mvarIsDirty Or Name.isDirty
            Return mvarIsDirty
        End Get
    End Property


#End Region

#Region "Additional Properties"

    Public ReadOnly Property IsDoctor() As Boolean
        Get
            ' Trim turns Nothing into "", so a missing ProvNo gives False. So does a ProvNo equal
            ' to StaffFactory.NURSE_PROV_NO; any other non-blank value gives True.
            If Trim(ProvNo) = "" OrElse Trim(ProvNo) = StaffFactory.NURSE_PROV_NO Then
                Return False
            End If
            Return True
        End Get
    End Property

    ReadOnly Property IsBillable() As Boolean
        Get
            ' Only checks for a non-blank ProvNo, so a ProvNo equal to the nurse value counts as
            ' billable while IsDoctor reports False.
            Return Trim(Me.ProvNo) <> ""
        End Get
    End Property

#End Region

#Region "Controlled Public/Access Methods"

    ''' <summary>
    ''' Changes only the ID. IsNew and the dirty flag are left for makeNew, clearNew and clearDirty
    ''' to manage.
    ''' </summary>
    Friend Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub

    Protected Friend Sub makeDirty()
        mvarIsDirty = True
    End Sub

    Protected Friend Sub makeNew()
        mvarIsNew = True
    End Sub

    Protected Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    Protected Friend Sub clearDirty()
        ' Clears the Name flag too; otherwise the next isDirty read would fold it back in and
        ' report True again.
        mvarIsDirty = False
        Name.clearDirty()
    End Sub

    Protected Sub addHandlers()
        ' Each call adds another subscription, so calling this more than once would make each name
        ' change raise NameChanged repeatedly. Each constructor calls it once.
        AddHandler Name.PropertyChanged, AddressOf nameChangedMethod
    End Sub

#End Region

#Region "IsSignedMandatoryChanged, OnIsSignedMandatoryChanged"

    Public Event IsSignedMandatoryChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Each OnXChanged method below raises its own event first and then PropertyChanged carrying
    ''' the property name, so specific listeners run before general ones.
    ''' </summary>
    Protected Sub OnIsSignedMandatoryChanged(ByVal e As System.EventArgs)
        RaiseEvent IsSignedMandatoryChanged(Me, e)
        OnPropertyChangedMethod("IsSignedMandatory")
    End Sub

#End Region

#Region "IKeyChanged, OnIKeyChanged"

    Public Event IKeyChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnIKeyChanged(ByVal e As System.EventArgs)
        RaiseEvent IKeyChanged(Me, e)
        OnPropertyChangedMethod("IKey")
    End Sub

#End Region

#Region "ProviderTypeChanged, OnProviderTypeChanged"

    Public Event ProviderTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnProviderTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent ProviderTypeChanged(Me, e)
        OnPropertyChangedMethod("ProviderType")
    End Sub

#End Region

#Region "IsAgreementSignedChanged, OnIsAgreementSignedChanged"

    Public Event IsAgreementSignedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnIsAgreementSignedChanged(ByVal e As System.EventArgs)
        RaiseEvent IsAgreementSignedChanged(Me, e)
        OnPropertyChangedMethod("IsAgreementSigned")
    End Sub

#End Region

#Region "LocumProvNoChanged, OnLocumProvNoChanged"

    Public Event LocumProvNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnLocumProvNoChanged(ByVal e As System.EventArgs)
        RaiseEvent LocumProvNoChanged(Me, e)
        OnPropertyChangedMethod("LocumProvNo")
    End Sub

#End Region

#Region "PayeeProvIDChanged, OnPayeeProvIDChanged"

    Public Event PayeeProvIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnPayeeProvIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PayeeProvIDChanged(Me, e)
        OnPropertyChangedMethod("PayeeProvID")
    End Sub

#End Region

#Region "PayeeProvNoChanged, OnPayeeProvNoChanged"

    Public Event PayeeProvNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnPayeeProvNoChanged(ByVal e As System.EventArgs)
        RaiseEvent PayeeProvNoChanged(Me, e)
        OnPropertyChangedMethod("PayeeProvNo")
    End Sub

#End Region

#Region "IsLMOChanged, OnIsLMOChanged"

    Public Event IsLMOChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnIsLMOChanged(ByVal e As System.EventArgs)
        RaiseEvent IsLMOChanged(Me, e)
        OnPropertyChangedMethod("IsLMO")
    End Sub

#End Region

#Region "IsLMORuralChanged, OnIsLMORuralChanged"

    Public Event IsLMORuralChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Sub OnIsLMORuralChanged(ByVal e As System.EventArgs)
        RaiseEvent IsLMORuralChanged(Me, e)
        OnPropertyChangedMethod("IsLMORural")
    End Sub

#End Region

#Region "PropertyChanged, OnPropertyChanged"

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

    ''' <summary>
    ''' Protected so derived classes can raise PropertyChanged; OnPropertyChangedMethod wraps a
    ''' property name in the event arguments for the handlers in this class.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyname As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyname))
    End Sub

#End Region

#Region "CodeChanged, OnCodeChanged"

    Public Event CodeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent CodeChanged(Me, e)
        ' Listeners filtering PropertyChanged must look for "Code" to catch changes to Key.
        OnPropertyChangedMethod("Code")
    End Sub

#End Region

#Region "BillingCodeChanged, OnBillingCodeChanged"

    Public Event BillingCodeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnBillingCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent BillingCodeChanged(Me, e)
        OnPropertyChangedMethod("BillingCode")
    End Sub

#End Region

#Region "ProvNoChanged, OnProvNoChanged"

    Public Event ProvNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnProvNoChanged(ByVal e As System.EventArgs)
        RaiseEvent ProvNoChanged(Me, e)
        OnPropertyChangedMethod("ProvNo")
    End Sub

#End Region

#Region "PresNoChanged, OnPresNoChanged"

    Public Event PresNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnPresNoChanged(ByVal e As System.EventArgs)
        RaiseEvent PresNoChanged(Me, e)
        OnPropertyChangedMethod("PresNo")
    End Sub

#End Region

#Region "TFNChanged, OnTFNChanged"

    Public Event TFNChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnTFNChanged(ByVal e As System.EventArgs)
        RaiseEvent TFNChanged(Me, e)
        OnPropertyChangedMethod("TFN")
    End Sub

#End Region

#Region "AwayChanged, OnAwayChanged"

    Public Event AwayChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnAwayChanged(ByVal e As System.EventArgs)
        ' The Away setter does not call this, so AwayChanged fires only when this method is
        ' invoked directly.
        RaiseEvent AwayChanged(Me, e)
        OnPropertyChangedMethod("Away")
    End Sub

#End Region

#Region "DeletedChanged, OnDeletedChanged"

    Public Event DeletedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnDeletedChanged(ByVal e As System.EventArgs)
        RaiseEvent DeletedChanged(Me, e)
        OnPropertyChangedMethod("Deleted")
    End Sub

#End Region

#Region "NameChanged, OnNameChanged"

    Public Event NameChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnNameChanged(ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

#End Region

#Region "DOBChanged, OnDOBChanged"

    Public Event DOBChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnDOBChanged(ByVal e As System.EventArgs)
        RaiseEvent DOBChanged(Me, e)
        OnPropertyChangedMethod("DOB")
    End Sub

#End Region

#Region "SexChanged, OnSexChanged"

    Public Event SexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnSexChanged(ByVal e As System.EventArgs)
        RaiseEvent SexChanged(Me, e)
        OnPropertyChangedMethod("Sex")
    End Sub

#End Region

#Region "IsLocumChanged, OnIsLocumChanged"

    Public Event IsLocumChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnIsLocumChanged(ByVal e As System.EventArgs)
        RaiseEvent IsLocumChanged(Me, e)
        ' The names passed here keep the lower-case spelling of the isLocum and isLocumForId
        ' properties, so string matches must use the same case.
        OnPropertyChangedMethod("isLocum")
    End Sub

#End Region

#Region "IsLocumForIdChanged, OnIsLocumForIdChanged"

    Public Event IsLocumForIdChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub OnIsLocumForIdChanged(ByVal e As System.EventArgs)
        RaiseEvent IsLocumForIdChanged(Me, e)
        OnPropertyChangedMethod("isLocumForId")
    End Sub

#End Region

    Private Sub nameChangedMethod(ByVal sender As System.Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Forwards Name's PropertyChanged. Name's PropertyChangedEventArgs is passed on as the
        ' EventArgs of NameChanged, so handlers can read which part of the name changed.
        ' PropertyChanged is then raised with "Name". The dirty flag is not set here; isDirty
        ' picks up Name's flag instead.
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

#Region "ISearchableObjectProvider Members"

    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' The requested type is ignored, and each call returns a new StaffFactory.
        Return New StaffFactory
    End Function

#End Region
End Class
