''' <summary>
''' One family-history entry of a patient (FAMILY_HISTORY row), loaded by FamilyHistoryDBLayer and
''' held in FamilyHistories; the letter merge prints HistDateStr and Condition.
''' </summary>
Public Class FamilyHistory
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Minus one marks an entry that has no database key or patient yet; populateHist overwrites
    ''' both from the row it reads.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarHistoryYear As String
    Private mvarHistoryDate As Date
    Private mvarCondition As String
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and is cleared only by clearNew or by RestoreState putting back a False
    ''' snapshot, so objects built in code report IsNew until saved.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mPatientID As Integer
    Private mHistoryYear As String
    Private mHistoryDate As Date
    Private mCondition As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Set by every setter that changes a value and reset by BeginEdit and EndEdit; EndEdit raises
    ''' the "All" notification only when it is True. It is kept apart from mvarIsDirty, which
    ''' clearDirty resets.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals boxes both sides and compares by value, so assigning the current value
            ' raises no events and leaves both dirty flags unchanged.
            If Not Object.Equals(mvarID, Value) Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarPatientID, Value) Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HistoryYear() As String
        Get
            Return mvarHistoryYear
        End Get
        Set(ByVal Value As String)
            ' For strings Nothing and an empty string are not equal, so setting "" on an entry
            ' whose year is Nothing counts as a change.
            If Not Object.Equals(mvarHistoryYear, Value) Then
                mvarHistoryYear = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHistoryYearChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HistoryDate() As Date
        Get
            Return mvarHistoryDate
        End Get
        Set(ByVal Value As Date)
            If Not Object.Equals(mvarHistoryDate, Value) Then
                mvarHistoryDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHistoryDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Condition() As String
        Get
            Return mvarCondition
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarCondition, Value) Then
                mvarCondition = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnConditionChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The problem date when one is set, otherwise the year as entered.
    ''' </summary>
    Public ReadOnly Property HistDateStr() As String
        Get
            ' A Date compared with Nothing is compared with the default Date (1 January of year
            ' 1), so that value and Date.MaxValue both mean no date. For example, 3 March 2020
            ' gives "03/03/2020", because the escaped slashes stay literal whatever the culture's
            ' separator is. With no date and a year of " 1998 ", the result is "1998".
            If HistoryDate <> Nothing AndAlso HistoryDate <> Date.MaxValue Then
                Return HistoryDate.ToString("dd\/MM\/yyyy")
            End If
            Return Trim(HistoryYear)
        End Get
    End Property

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

#Region "Property Changed Events"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event HistoryYearChanged As System.EventHandler
    Public Event HistoryDateChanged As System.EventHandler
    Public Event ConditionChanged As System.EventHandler
#End Region

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open the per-field notifications are held back; EndEdit raises one
        ' "All" in their place.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The field-specific event is raised even during an edit; only PropertyChanged is held back by
    ''' OnPropertyChanged.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnHistoryYearChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryYearChanged(Me, e)
        OnPropertyChangedMethod("HistoryYear")
    End Sub

    Protected Sub OnHistoryDateChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryDateChanged(Me, e)
        OnPropertyChangedMethod("HistoryDate")
    End Sub

    Protected Sub OnConditionChanged(ByVal e As System.EventArgs)
        RaiseEvent ConditionChanged(Me, e)
        OnPropertyChangedMethod("Condition")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        ' Nothing here sets IsNew back to True; only RestoreState can do that.
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. Rows loaded by populateHist pass through EndEdit, so
    ''' cancelling an edit on them restores the snapshot instead of raising RemoveMe.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Reset here so that EndEdit reports only the changes made since this BeginEdit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' In this branch the fields keep their edited values; only the RemoveMe event and
                ' the end of the edit happen.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' EndEdit does not check mIsEditing. Called without BeginEdit, it still clears
        ' mIsEditableNew and raises "All" if a setter changed a value since the last reset.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mPatientID = mvarPatientID
        mHistoryYear = mvarHistoryYear
        mHistoryDate = mvarHistoryDate
        mCondition = mvarCondition
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' Writes the fields directly instead of going through the setters, so restoring raises no
        ' change events and puts back the saved dirty and new flags.
        mvarID = mID
        mvarPatientID = mPatientID
        mvarHistoryYear = mHistoryYear
        mvarHistoryDate = mHistoryDate
        mvarCondition = mCondition
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region

#Region "ISearchableObjectProvider"
    ''' <summary>
    ''' The type argument is ignored; each call returns a new FamilyHistoryDBLayer.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New FamilyHistoryDBLayer()
    End Function
#End Region

End Class
