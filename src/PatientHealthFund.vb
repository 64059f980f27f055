' Holds one patient's health fund record: alias names, membership number, FundUPI, status text,
' update and expiry dates, a success flag and the fund Participant. It also keeps new and dirty
' flags for persistence. Most setters store the value, mark the object dirty both for persistence
' and for the current edit, and raise their own changed event followed by PropertyChanged. The
' IEditableObject methods snapshot all fields on BeginEdit. CancelEdit rolls them back or asks the
' container for removal, and EndEdit announces a finished edit with a single PropertyChanged named
' All.
Option Strict Off
Option Explicit On 

Imports HWSCommon

Public Class PatientHealthFund
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' Live values use the mvar prefix; mvarId stays -1 until a constructor or SetID assigns an id.
    ''' </summary>
    Dim mvarId As Integer = -1
    Dim mvarFundDesc As String
    Dim mvarAliasFamilyName As String
    Dim mvarAliasFirstName As String
    Dim mvarFundMembershipNum As String
    Dim mvarFundUPI As String
    Dim mvarPart As Participant
    Dim mvarUpdated As Date
    Dim mvarExpiry As Date
    Dim mvarIsSucc As Boolean
    ''' <summary>
    ''' These persistence flags back IsNew and IsDirty; they change only through the constructors,
    ''' setters, SetDirty, ClearDirty, ClearNew and RestoreState.
    ''' </summary>
    Dim mvarIsNew As Boolean = True
    Dim mvarIsDirty As Boolean

    'Variables for IEditableObject interface
	Private mId As Integer = -1
	''' <summary>
	''' Snapshot copies that SaveState fills when an edit starts and RestoreState copies back on
	''' cancel; each mirrors one mvar field.
	''' </summary>
	Private mFundDesc As String
	Private mAliasFamilyName As String
	Private mAliasFirstName As String
    Private mFundMembershipNum As String
    Private mFundUPI As String
    Private mPart As Participant
    Private mUpdated As Date
    Private mexpiry As Date
    Private mIsSucc As Boolean
    Private mIsNew As Boolean = True
    Private mIsDirty As Boolean
    ''' <summary>
    ''' Tracks changes since the last BeginEdit and decides whether EndEdit raises PropertyChanged;
    ''' unlike mvarIsDirty, it is reset by each BeginEdit that opens an edit and by EndEdit.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or cancellation of a new object; it stops a
    ''' nested BeginEdit from overwriting the first snapshot.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit, so CancelEdit on an object that has never finished an edit
    ''' asks for removal instead of restoring.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    'Events raised by changes within the object
    Public Event AliasFirstNameChangedEvent(ByVal o As Object, ByVal e As EventArgs)
    Public Event AliasFamilyNameChangedEvent(ByVal o As Object, ByVal e As EventArgs)
    Public Event FundMembershipNumChangedEvent(ByVal o As Object, ByVal e As EventArgs)
    Public Event FundUPIChangedEvent(ByVal o As Object, ByVal e As EventArgs)
    Public Event DtUpdatedChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DtExpiryChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event IsSuccChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FundStatusDescChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DeletedChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised by CancelEdit so that a containing list can drop an object whose first edit was
    ''' cancelled.
    ''' </summary>
    Public Event RemoveMe(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

    Public Sub New()
        MyBase.New()
        ' Setting DtExpiry through the property marks the object dirty and raises
        ' DtExpiryChangedEvent and PropertyChanged, which is why the next line resets the dirty
        ' flag.
        DtExpiry = Date.MinValue
        mvarIsNew = True
        mvarIsDirty = False
    End Sub

    Public Sub New(ByVal id As Integer)
        Me.New()
        ' Chaining to New() first supplies the MinValue expiry; an object built with an id counts
        ' as already stored.
        mvarIsNew = False
        mvarId = id
        mvarIsDirty = False
    End Sub

	Public ReadOnly Property ID() As Integer
		Get
			ID = mvarId
		End Get
	End Property

	''' <summary>
	''' Friend, so only code in the same assembly can assign the id; the new and dirty flags are
	''' left alone.
	''' </summary>
	Friend Sub SetID(ByVal id As Integer)
		mvarId = id
	End Sub

	Public Property DtUpdatedOn() As Date
		Get
			DtUpdatedOn = mvarUpdated
		End Get
		Set(ByVal Value As Date)
            ' The date and status setters assign without comparing, so storing the same value
            ' again still marks the object dirty and raises the events.
            mvarUpdated = Value
            mIsEditableDirty = True
            SetDirty = True
            OnDtUpdatedOnChanged(New System.EventArgs)
        End Set
	End Property

    Public Property DtExpiry() As Date
        Get
            DtExpiry = mvarExpiry
        End Get
        Set(ByVal Value As Date)
            mvarExpiry = Value
            mIsEditableDirty = True
            SetDirty = True
            OnDtExpiryChanged(New System.EventArgs)

        End Set
    End Property

    Public Property FundStatusDesc() As String
        Get
            FundStatusDesc = mvarFundDesc
        End Get

        Set(ByVal Value As String)
            mvarFundDesc = Value
            mIsEditableDirty = True
            SetDirty = True
            OnFundStatusDescChanged(New System.EventArgs)
        End Set
    End Property

    Public Property AliasFirstName() As String
        Get
            AliasFirstName = mvarAliasFirstName
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text is case-insensitive, so changing smith to SMITH is ignored: the
            ' old casing stays and no event fires. StrComp treats Nothing as an empty string, so
            ' replacing an empty name with Nothing is ignored too.
            If StrComp(Value, Me.AliasFirstName, CompareMethod.Text) <> 0 Then
                mvarAliasFirstName = Value
                mIsEditableDirty = True
                SetDirty = True
                OnAliasFirstNameChanged(New System.EventArgs)
            End If
        End Set
    End Property

    Public Property AliasFamilyName() As String
        Get
            AliasFamilyName = mvarAliasFamilyName
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, Me.AliasFamilyName, CompareMethod.Text) <> 0 Then
                mvarAliasFamilyName = Value
                mIsEditableDirty = True
                SetDirty = True
                OnAliasFamilyNameChanged(New System.EventArgs)
            End If
        End Set
    End Property

    Public Property FundMembershipNum() As String
        Get
            FundMembershipNum = mvarFundMembershipNum
        End Get

        Set(ByVal Value As String)
            ' The comparison uses the untrimmed value but the stored value is trimmed. With 123
            ' stored, setting " 123" counts as different, stores 123 again, and still marks the
            ' object dirty and raises the events.
            If StrComp(Me.FundMembershipNum, Value, CompareMethod.Text) <> 0 Then
                Value = Trim(Value)
                mvarFundMembershipNum = Value
                mIsEditableDirty = True
                SetDirty = True
                OnFundMembershipNumChanged(New System.EventArgs)
            End If
        End Set
    End Property

	Public Property FundUPI() As String
		Get
			FundUPI = mvarFundUPI
		End Get
        Set(ByVal Value As String)
            ' Same compare-then-trim order as FundMembershipNum.
            If StrComp(Me.FundUPI, Value, CompareMethod.Text) <> 0 Then
                Value = Trim(Value)
                mvarFundUPI = Value
                mIsEditableDirty = True
                SetDirty = True
                OnFundUPIChanged(New System.EventArgs)
            End If
        End Set
	End Property

	Public Property HealthFund() As Participant
		Get
			Return mvarPart
		End Get
		Set(ByVal Value As Participant)
            ' Unlike the other setters this one raises no changed event, so listeners learn of a
            ' new fund at the next EndEdit through the All notification.
            mvarPart = Value
            mIsEditableDirty = True
            SetDirty = True
		End Set
	End Property

    Public Property IsSuccessful() As Boolean
        Get
            Return mvarIsSucc
        End Get
        Set(ByVal Value As Boolean)
            ' Compared first, so assigning the current value leaves the flags and events
            ' untouched.
            If mvarIsSucc <> Value Then
                mvarIsSucc = Value
                mIsEditableDirty = True
                SetDirty = True
                OnIsSuccChanged(New System.EventArgs)
            End If
        End Set
    End Property

	Public ReadOnly Property HealthFundName() As String
		Get
			' Both derived properties read through HealthFund and throw NullReferenceException
			' while no Participant is assigned.
			HealthFundName = HealthFund.ParticipantName
		End Get
	End Property

	Public ReadOnly Property IsDeleted() As Boolean
		Get
            IsDeleted = HealthFund.IsDeleted
		End Get
	End Property

	Public ReadOnly Property IsDirty() As Boolean
		Get
			IsDirty = mvarIsDirty
		End Get
	End Property

	''' <summary>
	''' Write-only switch used by every setter; it changes only the persistence flag, not
	''' mIsEditableDirty.
	''' </summary>
	Public WriteOnly Property SetDirty() As Boolean
		Set(ByVal Value As Boolean)
			If Value = True Then
				mvarIsDirty = True
			Else
				mvarIsDirty = False
			End If
		End Set
	End Property

	Public ReadOnly Property IsNew() As Boolean
		Get
			IsNew = mvarIsNew
		End Get
	End Property

	Public Overridable Sub ClearDirty()
		' Resets only the persistence flag; mIsEditableDirty and any open edit are left as they
		' are.
		mvarIsDirty = False
	End Sub

	Public Overridable Sub ClearNew()
		mvarIsNew = False
	End Sub

	'Begins an edit on an object.
	Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Only the outermost BeginEdit takes a snapshot; while an edit is open further calls do
        ' nothing, so CancelEdit restores the first snapshot.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

	'Discards changes since the last BeginEdit call.
	Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
		If mIsEditing Then
            If mIsEditableNew Then
                'Raise an event so the list can remove this object
				OnRemoveMe(New System.EventArgs)
                ' mIsEditing is cleared by hand here because RestoreState, which normally clears
                ' it, is skipped on this path.
                mIsEditing = False
            Else
                ' Copies every snapshot back, including the new and dirty flags, without raising
                ' any change events.
                RestoreState()
            End If
        End If
	End Sub

	'Pushes changes since the last BeginEdit or IBindingList.AddNew call into the underlying object.
	Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
		' Runs even when no edit is open and always clears mIsEditableNew, so a later CancelEdit
		' restores rather than removes.
		mIsEditing = False
		mIsEditableNew = False
		If mIsEditableDirty Then
			' One notification named All stands in for all the individual changes made during the
			' edit.
			OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
		End If
		mIsEditableDirty = False
	End Sub

	Private Sub SaveState()
        ' SaveState sets mIsEditing itself, and BeginEdit's guard depends on this.
        mIsEditing = True
		mId = mvarId
        mFundDesc = mvarFundDesc
		mAliasFamilyName = mvarAliasFamilyName
        mAliasFirstName = mvarAliasFirstName
        mFundMembershipNum = mvarFundMembershipNum
		mFundUPI = mvarFundUPI
        mPart = mvarPart
        mUpdated = mvarUpdated
        mIsSucc = mvarIsSucc
		mexpiry = mvarExpiry
		mIsNew = mvarIsNew
		mIsDirty = mvarIsDirty
	End Sub

	Private Sub RestoreState()
		mvarId = mId
		mvarFundDesc = mFundDesc
        mvarAliasFamilyName = mAliasFamilyName
        mvarAliasFirstName = mAliasFirstName
        mvarFundMembershipNum = mFundMembershipNum
		mvarFundUPI = mFundUPI
        mvarPart = mPart
        mvarUpdated = mUpdated
        mvarIsSucc = mIsSucc
        mvarExpiry = mexpiry
		mvarIsNew = mIsNew
		mvarIsDirty = mIsDirty
		mIsEditing = False
	End Sub

	Protected Sub OnRemoveMe(ByVal e As EventArgs)
		RaiseEvent RemoveMe(Me, e)
	End Sub

	Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
		RaiseEvent PropertyChanged(Me, e)
	End Sub
	Protected Sub OnPropertyChangedMethod(ByVal name As String)
		OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(name))
	End Sub
    ''' <summary>
    ''' Each helper below raises its specific event first and then PropertyChanged with a property
    ''' name, so both kinds of listener hear of the same change in that order.
    ''' </summary>
    Protected Sub OnDtExpiryChanged(ByVal e As System.EventArgs)
        RaiseEvent DtExpiryChangedEvent(Me, New System.EventArgs)
        OnPropertyChangedMethod("DTExpiry")
    End Sub

    Protected Sub OnDtUpdatedOnChanged(ByVal e As System.EventArgs)
        RaiseEvent DtUpdatedChangedEvent(Me, New System.EventArgs)
        OnPropertyChangedMethod("DtUpdatedOn")
    End Sub

    Protected Sub OnIsSuccChanged(ByVal e As System.EventArgs)
        RaiseEvent IsSuccChangedEvent(Me, New System.EventArgs)
        OnPropertyChangedMethod("IsSuccessful")
    End Sub

    Protected Sub OnFundStatusDescChanged(ByVal e As System.EventArgs)
        RaiseEvent FundStatusDescChangedEvent(Me, New System.EventArgs)
        OnPropertyChangedMethod("FundStatusDesc")
    End Sub

    Protected Sub OnAliasFirstNameChanged(ByVal e As EventArgs)
        RaiseEvent AliasFirstNameChangedEvent(Me, e)
        OnPropertyChangedMethod("AliasFirstName")
    End Sub

    Protected Sub OnFundMembershipNumChanged(ByVal e As EventArgs)
        RaiseEvent FundMembershipNumChangedEvent(Me, e)
        OnPropertyChangedMethod("FundMembershipNum")
    End Sub

    Protected Sub OnFundUPIChanged(ByVal e As EventArgs)
        RaiseEvent FundUPIChangedEvent(Me, e)
        OnPropertyChangedMethod("FundUPI")
    End Sub

    Protected Sub OnAliasFamilyNameChanged(ByVal e As EventArgs)
        RaiseEvent AliasFamilyNameChangedEvent(Me, e)
        OnPropertyChangedMethod("AliasFamilyName")
    End Sub

    Protected Sub OnIsDeletedChanged(ByVal e As EventArgs)
        RaiseEvent DeletedChangedEvent(Me, New System.EventArgs)
        OnPropertyChangedMethod("IsDeleted")
    End Sub
End Class
