''' <summary>
''' Holds one vaccine as an editable record with ID, Name and Type that supports data binding, and
''' compares vaccines by name for sorting. Setters mark the record dirty and raise a per-field event
''' plus a PropertyChanged. Between BeginEdit and EndEdit, PropertyChanged is held back, and EndEdit
''' sends one "All" notice if anything changed. CancelEdit restores the snapshot taken at BeginEdit,
''' or raises RemoveMe for a record that was never committed.
''' </summary>
Public Class Vaccine
    Implements ComponentModel.IEditableObject, IComparable


    Private mvarID As Integer
    Private mvarName As String
    Private mvarType As String
    Private mvarAge_Months As Integer

    ''' <summary>
    ''' Both flags start False, and nothing here sets IsNew to true, so a Vaccine built with New
    ''' reads as not new.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Only a real change marks the record dirty and fires events.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            ' A binary compare sees case, so a case-only rename is stored. StrComp treats
            ' Nothing as an empty string.
            If StrComp(mvarName, Value, CompareMethod.Binary) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Type() As String
        Get
            Type = mvarType
        End Get
        Set(ByVal Value As String)
            ' Type uses the same case-sensitive compare as Name.
            If StrComp(mvarType, Value, CompareMethod.Binary) <> 0 Then
                mvarType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

#Region " Events and Event Methods "
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event NameChanged As EventHandler
    Public Event TypeChanged As EventHandler
    Public Event Age_MonthsChanged As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As ComponentModel.PropertyChangedEventArgs)
        ' Suppressed while an edit session is open; the per-field events raised before this call
        ' still reach their listeners.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub
    Protected Sub OnTypeChanged(ByVal e As EventArgs)
        RaiseEvent TypeChanged(Me, e)
        OnPropertyChangedMethod("Type")
    End Sub
    Protected Sub OnAge_MonthsChanged(ByVal e As EventArgs)
        RaiseEvent Age_MonthsChanged(Me, e)
        OnPropertyChangedMethod("Age_Months")
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Called after loading, so a record read from the database reports no unsaved changes.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
#End Region


#Region " Members "
    ''' <summary>
    ''' Snapshot written by SaveState and read back by RestoreState; it covers ID, Name, Type and
    ''' the two flags.
    ''' </summary>
    Private mID As Integer
    Private mName As String
    Private mType As String
    Private mAge_Months As Integer

    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    ''' <summary>
    ''' Set by each setter during a session; EndEdit sends its "All" notice only when this is true.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
#End Region

#Region " Implement IEditableObject "
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays true until the first EndEdit marks the record as committed; CancelEdit uses it to
    ''' choose between RemoveMe and restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Ignored when a session is already open, which keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A record that was never committed asks its container to drop it through RemoveMe,
            ' and its values are not restored.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Editing is cleared before the notice so that OnPropertyChanged does not suppress it.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub
    Private Sub SaveState()
        mIsEditing = True

        mID = mvarID
        mName = mvarName
        mType = mvarType

        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub
    ''' <summary>
    ''' Writes the fields directly, so cancelling fires no change events.
    ''' </summary>
    Private Sub RestoreState()

        mvarID = mID
        mvarName = mName
        mvarType = mType

        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region

    ''' <summary>
    ''' Orders by Name ignoring case and returns -1, 0 or 1; for example, "BCG" against "bcg" gives
    ''' 0, and "Alpha" against "Beta" gives -1.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Return StrComp(Me.Name, obj.Name, CompareMethod.Text)
    End Function
End Class
