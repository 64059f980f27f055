''' <summary>
''' One pathology laboratory (a PD_PATHOLOGY row). PathologyFactory loads and saves it; a request
''' copies the laboratory's details when it is printed or sent (PathologyRequest.RequestPathology).
''' </summary>
Public Class Pathology
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

#Region " Protected Storage "
    ''' <summary>
    ''' Starts at -1. Assigning through ID marks the object dirty and raises IDChanged; setId
    ''' assigns silently.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarCode As String
    Private mvarName As String
    ''' <summary>
    ''' Starts as a new Address rather than Nothing, so address is never Nothing unless a caller
    ''' assigns Nothing.
    ''' </summary>
    Private mvaraddress As Address = New Address
    Private mvarPhone1 As String
    Private mvarPhone2 As String
    Private mvarFax As String
    Private mvarEmail As String
    Private mvarWeb As String
    ''' <summary>
    ''' A string, not a Boolean. Like the other string fields, it is compared case-insensitively in
    ''' its setter.
    ''' </summary>
    Private mvarisDeleted As String
    Private mvarisDefault As Boolean
    Private mvarPrintSpecimen As Boolean
    Private mvarMarginOffsetLeft As Integer
    Private mvarMarginOffsetTop As Integer
    ''' <summary>
    ''' Nullable, so "no electronic order type" is kept apart from 0. The setter compares with
    ''' Nullable.Equals: Nothing to Nothing is no change, but Nothing to 0 is a change.
    ''' </summary>
    Private mvarEorderPathType As Nullable(Of Integer)
    ''' <summary>
    ''' Set by every setter that changes a value and cleared only by clearDirty or a restored
    ''' snapshot. It is separate from mIsEditableDirty, which covers only the current edit.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    Private mvarIsNew As Boolean = True
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

#End Region

#Region " Properties "
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Setters change state only on a real difference. Assigning the same value marks
            ' nothing dirty and raises no event.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, and it treats Nothing as an empty
            ' string. Changing "abc" to "ABC", or Nothing to "", is therefore not a change: no
            ' dirty flag and no CodeChanged.
            If StrComp(mvarCode, Value, CompareMethod.Text) <> 0 Then
                mvarCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property address() As Address
        Get
            Return mvaraddress
        End Get
        Set(ByVal Value As Address)
            ' There is no equality check here, so assigning even the same Address object marks the
            ' object dirty and raises addressChanged. Changes made inside the Address object
            ' itself never pass through this setter.
            mvaraddress = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnaddressChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property Phone1() As String
        Get
            Return mvarPhone1
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPhone1, Value, CompareMethod.Text) <> 0 Then
                mvarPhone1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPhone1Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Phone2() As String
        Get
            Return mvarPhone2
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPhone2, Value, CompareMethod.Text) <> 0 Then
                mvarPhone2 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPhone2Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return mvarFax
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFax, Value, CompareMethod.Text) <> 0 Then
                mvarFax = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFaxChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Email() As String
        Get
            Return mvarEmail
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarEmail, Value, CompareMethod.Text) <> 0 Then
                mvarEmail = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEmailChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Web() As String
        Get
            Return mvarWeb
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWeb, Value, CompareMethod.Text) <> 0 Then
                mvarWeb = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWebChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property isDeleted() As String
        Get
            Return mvarisDeleted
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarisDeleted, Value, CompareMethod.Text) <> 0 Then
                mvarisDeleted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnisDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property isDefault() As Boolean
        Get
            Return mvarisDefault
        End Get
        Set(ByVal Value As Boolean)
            If mvarisDefault <> Value Then
                mvarisDefault = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnisDefaultChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PrintSpecimen() As Boolean
        Get
            Return mvarPrintSpecimen
        End Get
        Set(ByVal Value As Boolean)
            If mvarPrintSpecimen <> Value Then
                mvarPrintSpecimen = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPrintSpecimenChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MarginOffsetLeft() As Integer
        Get
            Return mvarMarginOffsetLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarMarginOffsetLeft <> Value Then
                mvarMarginOffsetLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMarginOffsetLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MarginOffsetTop() As Integer
        Get
            Return mvarMarginOffsetTop
        End Get
        Set(ByVal Value As Integer)
            If mvarMarginOffsetTop <> Value Then
                mvarMarginOffsetTop = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMarginOffsetTopChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property EorderPathType() As Nullable(Of Integer)
        Get
            Return mvarEorderPathType
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' Nullable.Equals treats two Nothings as equal and compares values otherwise. Going
            ' from 3 to Nothing counts as a change; going from Nothing to Nothing does not.
            If Not Nullable.Equals(mvarEorderPathType, Value) Then
                mvarEorderPathType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEorderPathTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True from construction until clearNew. A cancelled edit puts back whatever value the
    ''' snapshot held.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
#End Region

#Region " ISearchableObjectProvider "
    ''' <summary>
    ''' The type argument is ignored. Every call returns a new PathologyFactory, which describes the
    ''' PD_PATHOLOGY table to the search tool.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Called through the ISearchableObjectProvider interface.
        Return New PathologyFactory
    End Function
#End Region

#Region " Property Changed Events "
    ''' <summary>
    ''' Each property has its own event, raised before the general PropertyChanged. The per-property
    ''' events fire even during an edit; only PropertyChanged is held back then.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event CodeChanged As EventHandler
    Public Event NameChanged As EventHandler
    Public Event addressChanged As EventHandler
    Public Event Phone1Changed As EventHandler
    Public Event Phone2Changed As EventHandler
    Public Event FaxChanged As EventHandler
    Public Event EmailChanged As EventHandler
    Public Event WebChanged As EventHandler
    Public Event isDeletedChanged As EventHandler
    Public Event isDefaultChanged As EventHandler
    Public Event PrintSpecimenChanged As EventHandler
    Public Event MarginOffsetLeftChanged As EventHandler
    Public Event MarginOffsetTopChanged As EventHandler
    Public Event EorderPathTypeChanged As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back; EndEdit sends one "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' A containing list that handles RemoveMe drops this object. CancelEdit raises it for an
    ''' object whose first edit never ended.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        ' Wraps the property name, so handlers can tell which property changed. EndEdit uses "All"
        ' instead.
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnCodeChanged(ByVal e As EventArgs)
        RaiseEvent CodeChanged(Me, e)
        OnPropertyChangedMethod("Code")
    End Sub

    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Protected Sub OnaddressChanged(ByVal e As EventArgs)
        RaiseEvent addressChanged(Me, e)
        OnPropertyChangedMethod("address")
    End Sub

    Protected Sub OnPhone1Changed(ByVal e As EventArgs)
        RaiseEvent Phone1Changed(Me, e)
        OnPropertyChangedMethod("Phone1")
    End Sub

    Protected Sub OnPhone2Changed(ByVal e As EventArgs)
        RaiseEvent Phone2Changed(Me, e)
        OnPropertyChangedMethod("Phone2")
    End Sub

    Protected Sub OnFaxChanged(ByVal e As EventArgs)
        RaiseEvent FaxChanged(Me, e)
        OnPropertyChangedMethod("Fax")
    End Sub

    Protected Sub OnEmailChanged(ByVal e As EventArgs)
        RaiseEvent EmailChanged(Me, e)
        OnPropertyChangedMethod("Email")
    End Sub

    Protected Sub OnWebChanged(ByVal e As EventArgs)
        RaiseEvent WebChanged(Me, e)
        OnPropertyChangedMethod("Web")
    End Sub

    Protected Sub OnisDeletedChanged(ByVal e As EventArgs)
        RaiseEvent isDeletedChanged(Me, e)
        OnPropertyChangedMethod("isDeleted")
    End Sub

    Protected Sub OnisDefaultChanged(ByVal e As EventArgs)
        RaiseEvent isDefaultChanged(Me, e)
        OnPropertyChangedMethod("isDefault")
    End Sub

    Protected Sub OnPrintSpecimenChanged(ByVal e As EventArgs)
        RaiseEvent PrintSpecimenChanged(Me, e)
        OnPropertyChangedMethod("PrintSpecimen")
    End Sub

    Protected Sub OnMarginOffsetLeftChanged(ByVal e As EventArgs)
        RaiseEvent MarginOffsetLeftChanged(Me, e)
        OnPropertyChangedMethod("MarginOffsetLeft")
    End Sub

    Protected Sub OnMarginOffsetTopChanged(ByVal e As EventArgs)
        RaiseEvent MarginOffsetTopChanged(Me, e)
        OnPropertyChangedMethod("MarginOffsetTop")
    End Sub

    Protected Sub OnEorderPathTypeChanged(ByVal e As EventArgs)
        RaiseEvent EorderPathTypeChanged(Me, e)
        OnPropertyChangedMethod("EorderPathType")
    End Sub

#End Region

#Region " Commands "
    ''' <summary>
    ''' Called by the data layer once the values it read or wrote are the stored state.
    ''' </summary>
    Public Sub clearDirty()
        ' Leaves mIsEditableDirty untouched, so an open edit still sends its "All" notice at
        ' EndEdit.
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Changes the ID without marking the object dirty or raising events.
    ''' </summary>
    Public Sub setId(ByVal id As Integer)
        ' Neither IsDirty nor mIsEditableDirty changes, and IDChanged and PropertyChanged are not
        ' raised. Bound views are not told about the new ID.
        mvarID = id
    End Sub
#End Region

#Region " IEditableObject "
    ''' <summary>
    ''' Set by SaveState. Cleared by EndEdit, by RestoreState, and by CancelEdit on a never-ended
    ''' object. While True, OnPropertyChanged raises nothing.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Set by any setter that changes a value. It is reset at BeginEdit and after EndEdit, and it
    ''' decides whether EndEdit raises "All".
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While it is True, CancelEdit removes the object from its
    ''' list instead of restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Clearing mIsEditableDirty here makes EndEdit report only changes made after this point, not
    ''' earlier ones.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A nested BeginEdit is ignored so the first snapshot is kept.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' Outside an edit this does nothing. Example: on a fresh object, BeginEdit, set Name, then
        ' CancelEdit raises RemoveMe, and Name is not rolled back. After one EndEdit, the same
        ' steps restore the old Name silently.
        If mIsEditing Then
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing must be cleared before the "All" notice. Otherwise OnPropertyChanged would
        ' suppress that notice too. Even without a preceding BeginEdit, this call ends the
        ' object's "new for editing" state.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' One snapshot field per state field, including the dirty and new flags. A cancelled edit
    ''' therefore rolls back IsDirty and IsNew along with the values.
    ''' </summary>
    Private mID As Integer
    Private mCode As String
    Private mName As String
    Private maddress As Address
    Private mPhone1 As String
    Private mPhone2 As String
    Private mFax As String
    Private mEmail As String
    Private mWeb As String
    Private misDeleted As String
    Private misDefault As Boolean
    Private mPrintSpecimen As Boolean
    Private mMarginOffsetLeft As Integer
    Private mMarginOffsetTop As Integer
    Private mEorderPathType As Nullable(Of Integer)
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Private Sub SaveState()
        ' Entering the edit happens here, so BeginEdit's nested-call check depends on SaveState
        ' setting this flag.
        mIsEditing = True
        mID = mvarID
        mCode = mvarCode
        mName = mvarName
        maddress = mvaraddress
        mPhone1 = mvarPhone1
        mPhone2 = mvarPhone2
        mFax = mvarFax
        mEmail = mvarEmail
        mWeb = mvarWeb
        misDeleted = mvarisDeleted
        misDefault = mvarisDefault
        mPrintSpecimen = mvarPrintSpecimen
        mMarginOffsetLeft = mvarMarginOffsetLeft
        mMarginOffsetTop = mvarMarginOffsetTop
        mEorderPathType = mvarEorderPathType
        ' Capturing the flags lets a cancel undo the dirty marking done by setters during the
        ' edit. Example: clean before BeginEdit, dirty after setting Phone1, then clean again
        ' after CancelEdit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Puts back the snapshot silently and ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        ' Fields are written directly, bypassing the setters, so no per-property event or
        ' PropertyChanged is raised for the restored values.
        mvarID = mID
        mvarCode = mCode
        mvarName = mName
        mvaraddress = maddress
        mvarPhone1 = mPhone1
        mvarPhone2 = mPhone2
        mvarFax = mFax
        mvarEmail = mEmail
        mvarWeb = mWeb
        mvarisDeleted = misDeleted
        mvarisDefault = misDefault
        mvarPrintSpecimen = mPrintSpecimen
        mvarMarginOffsetLeft = mMarginOffsetLeft
        mvarMarginOffsetTop = mMarginOffsetTop
        mvarEorderPathType = mEorderPathType
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' mIsEditableDirty is not reset here. It stays as the setters left it until the next
        ' BeginEdit or EndEdit.
        mIsEditing = False
    End Sub
#End Region
End Class
