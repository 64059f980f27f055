''' <summary>
''' One antenatal visit of a pregnancy (OBSTETRIC_RECORD row, OBSREC_* columns), held in the
''' pregnancy's ObstetricRecords and saved by ObstetricRecordDBLayer. The ...Str properties are the visit
''' table of the antenatal letter: blank where nothing was recorded.
''' </summary>
Public Class ObstetricRecord
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' An ID of -1 means none has been given yet; setObstetric only replaces ObsID with a positive
    ''' pregnancy ID, so a pregnancy still at 0 or -1 leaves ObsID at -1.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarObsID As Integer = -1
    ''' <summary>
    ''' An unset RecordDate is Nothing, which is Date.MinValue; RecordDateStr shows that value, and
    ''' Date.MaxValue, as blank.
    ''' </summary>
    Private mvarRecordDate As Date
    ''' <summary>
    ''' Numeric readings default to zero, and the ...Str properties treat zero or less as not
    ''' recorded.
    ''' </summary>
    Private mvarWeight As Single
    Private mvarBPSys As Integer
    Private mvarBPDia As Integer
    Private mvarOedema As String
    Private mvarSize As Integer
    Private mvarSizeDays As Integer
    Private mvarFH As String
    Private mvarFHH As String
    Private mvarPresentation As String
    Private mvarUrine As String
    Private mvarComment As String
    ''' <summary>
    ''' IsDirty tracks unsaved changes for the data layer. It is separate from mIsEditableDirty,
    ''' which tracks changes made since the last BeginEdit or EndEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' IsNew stays True until clearNew is called; nothing else in this class clears it.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mObsID As Integer
    Private mRecordDate As Date
    Private mWeight As Single
    Private mBPSys As Integer
    Private mBPDia As Integer
    Private mOedema As String
    Private mSize As Integer
    Private mSizeDays As Integer
    Private mFH As String
    Private mFHH As String
    Private mPresentation As String
    Private mUrine As String
    Private mComment As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Every setter sets this when it changes a value. BeginEdit and EndEdit reset it, and EndEdit
    ''' raises its single "All" notice only when it is True.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    ''' <summary>
    ''' Every setter follows the same pattern. An unchanged value is ignored. Otherwise the field
    ''' and both dirty flags are set, then the property's own event and PropertyChanged are raised,
    ''' in that order.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals compares the boxed values, so writing the same ID again neither
            ' dirties the record nor raises events.
            If Not Object.Equals(mvarID, Value) Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ObsID() As Integer
        Get
            Return mvarObsID
        End Get
        Set(ByVal Value As Integer)
            ' Setting ObsID through this property marks the record dirty and raises ObsIDChanged;
            ' setObstetric writes the same field silently.
            If Not Object.Equals(mvarObsID, Value) Then
                mvarObsID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObsIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RecordDate() As Date
        Get
            Return mvarRecordDate
        End Get
        Set(ByVal Value As Date)
            ' Dates are compared by their full value, time included, so the same day with a
            ' different time of day counts as a change.
            If Not Object.Equals(mvarRecordDate, Value) Then
                mvarRecordDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecordDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Weight() As Single
        Get
            Return mvarWeight
        End Get
        Set(ByVal Value As Single)
            ' Singles are compared exactly, so 65.0 and 65.00001 count as different weights and
            ' mark the record dirty.
            If Not Object.Equals(mvarWeight, Value) Then
                mvarWeight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWeightChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPSys() As Integer
        Get
            Return mvarBPSys
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarBPSys, Value) Then
                mvarBPSys = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPSysChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPDia() As Integer
        Get
            Return mvarBPDia
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarBPDia, Value) Then
                mvarBPDia = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPDiaChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Oedema() As String
        Get
            Return mvarOedema
        End Get
        Set(ByVal Value As String)
            ' For strings Object.Equals is an ordinal, case-sensitive comparison, and Nothing
            ' differs from "". Changing "Nil" to "nil", or Nothing to "", therefore marks the
            ' record dirty.
            If Not Object.Equals(mvarOedema, Value) Then
                mvarOedema = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOedemaChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Size() As Integer
        Get
            Return mvarSize
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarSize, Value) Then
                mvarSize = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSizeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SizeDays() As Integer
        Get
            Return mvarSizeDays
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarSizeDays, Value) Then
                mvarSizeDays = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSizeDaysChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property FH() As String
        Get
            Return mvarFH
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarFH, Value) Then
                mvarFH = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFHChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property FHH() As String
        Get
            Return mvarFHH
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarFHH, Value) Then
                mvarFHH = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFHHChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Presentation() As String
        Get
            Return mvarPresentation
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarPresentation, Value) Then
                mvarPresentation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPresentationChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Urine() As String
        Get
            Return mvarUrine
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarUrine, Value) Then
                mvarUrine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUrineChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return mvarComment
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarComment, Value) Then
                mvarComment = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCommentChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written only by setObstetric; the record never writes anything back to the pregnancy.
    ''' </summary>
    Private mvarObstetric As Obstetric

    ''' <summary>
    ''' The pregnancy this visit belongs to; AddRecord sets it before the record joins the list, and
    ''' the record takes the pregnancy's ID.
    ''' </summary>
    Public Sub setObstetric(ByVal obs As Obstetric)
        mvarObstetric = obs
        ' The ID is copied straight into the field, so taking the pregnancy's ID neither marks the
        ' record dirty nor raises ObsIDChanged. A pregnancy with ID 12 sets ObsID to 12; one with
        ' ID 0 leaves ObsID unchanged.
        If obs IsNot Nothing AndAlso obs.ID > 0 Then mvarObsID = obs.ID
    End Sub

    ''' <summary>
    ''' Nothing until setObstetric has been called.
    ''' </summary>
    Public ReadOnly Property Obstetric() As Obstetric
        Get
            Return mvarObstetric
        End Get
    End Property

    Public ReadOnly Property RecordDateStr() As String
        Get
            ' Comparing a Date with Nothing compares it with Date.MinValue, the value of a date
            ' that was never set.
            If RecordDate <> Nothing AndAlso RecordDate <> Date.MaxValue Then
                ' The escaped slashes are literal, so "/" is used whatever the culture's date
                ' separator is; day and month are zero-padded to two digits and the year has four.
                Return RecordDate.ToString("dd\/MM\/yyyy")
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Size by dates in weeks, with the days after a plus: 32 weeks 4 days gives "32+4".
    ''' </summary>
    Public ReadOnly Property SizeStr() As String
        Get
            ' A size of zero or less hides the whole value, days included.
            If Size <= 0 Then Return ""
            ' Days are shown only when positive: 32 weeks with 0 days gives "32", and 32 weeks
            ' with 4 days gives "32+4".
            If SizeDays > 0 Then Return Size & "+" & SizeDays
            Return CStr(Size)
        End Get
    End Property

    ''' <summary>
    ''' Systolic over diastolic, "120/80"; blank when neither was taken.
    ''' </summary>
    Public ReadOnly Property BPStr() As String
        Get
            ' Blank only when both readings are zero or less. If only one is missing it shows as
            ' 0, so BPSys 120 with BPDia 0 gives "120/0", and BPDia -5 also gives "120/0" through
            ' Math.Max.
            If BPSys <= 0 AndAlso BPDia <= 0 Then Return ""
            Return Math.Max(BPSys, 0) & "/" & Math.Max(BPDia, 0)
        End Get
    End Property

    Public ReadOnly Property WeightStr() As String
        Get
            If Weight <= 0 Then Return ""
            ' CStr formats with the current culture, so 65.5 shows as "65,5" where the comma is
            ' the decimal separator.
            Return CStr(Weight)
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
    ''' <summary>
    ''' PropertyChanged carries the per-field and "All" notices. RemoveMe is raised only by
    ''' CancelEdit on a record whose first edit has not yet ended.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event ObsIDChanged As System.EventHandler
    Public Event RecordDateChanged As System.EventHandler
    Public Event WeightChanged As System.EventHandler
    Public Event BPSysChanged As System.EventHandler
    Public Event BPDiaChanged As System.EventHandler
    Public Event OedemaChanged As System.EventHandler
    Public Event SizeChanged As System.EventHandler
    Public Event SizeDaysChanged As System.EventHandler
    Public Event FHChanged As System.EventHandler
    Public Event FHHChanged As System.EventHandler
    Public Event PresentationChanged As System.EventHandler
    Public Event UrineChanged As System.EventHandler
    Public Event CommentChanged As System.EventHandler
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
    ''' Each On...Changed raises its own event first and then the PropertyChanged notice. Only the
    ''' PropertyChanged notice is held back during an open edit; the specific event fires at once.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnObsIDChanged(ByVal e As System.EventArgs)
        RaiseEvent ObsIDChanged(Me, e)
        OnPropertyChangedMethod("ObsID")
    End Sub

    Protected Sub OnRecordDateChanged(ByVal e As System.EventArgs)
        RaiseEvent RecordDateChanged(Me, e)
        OnPropertyChangedMethod("RecordDate")
    End Sub

    Protected Sub OnWeightChanged(ByVal e As System.EventArgs)
        RaiseEvent WeightChanged(Me, e)
        OnPropertyChangedMethod("Weight")
    End Sub

    Protected Sub OnBPSysChanged(ByVal e As System.EventArgs)
        RaiseEvent BPSysChanged(Me, e)
        OnPropertyChangedMethod("BPSys")
    End Sub

    Protected Sub OnBPDiaChanged(ByVal e As System.EventArgs)
        RaiseEvent BPDiaChanged(Me, e)
        OnPropertyChangedMethod("BPDia")
    End Sub

    Protected Sub OnOedemaChanged(ByVal e As System.EventArgs)
        RaiseEvent OedemaChanged(Me, e)
        OnPropertyChangedMethod("Oedema")
    End Sub

    Protected Sub OnSizeChanged(ByVal e As System.EventArgs)
        RaiseEvent SizeChanged(Me, e)
        OnPropertyChangedMethod("Size")
    End Sub

    Protected Sub OnSizeDaysChanged(ByVal e As System.EventArgs)
        RaiseEvent SizeDaysChanged(Me, e)
        OnPropertyChangedMethod("SizeDays")
    End Sub

    Protected Sub OnFHChanged(ByVal e As System.EventArgs)
        RaiseEvent FHChanged(Me, e)
        OnPropertyChangedMethod("FH")
    End Sub

    Protected Sub OnFHHChanged(ByVal e As System.EventArgs)
        RaiseEvent FHHChanged(Me, e)
        OnPropertyChangedMethod("FHH")
    End Sub

    Protected Sub OnPresentationChanged(ByVal e As System.EventArgs)
        RaiseEvent PresentationChanged(Me, e)
        OnPropertyChangedMethod("Presentation")
    End Sub

    Protected Sub OnUrineChanged(ByVal e As System.EventArgs)
        RaiseEvent UrineChanged(Me, e)
        OnPropertyChangedMethod("Urine")
    End Sub

    Protected Sub OnCommentChanged(ByVal e As System.EventArgs)
        RaiseEvent CommentChanged(Me, e)
        OnPropertyChangedMethod("Comment")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Only IsNew is cleared. The edit-cycle flag mIsEditableNew is independent of it and is
    ''' cleared only by EndEdit.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. While it is True, CancelEdit asks the list to remove the
    ''' record instead of restoring the snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            ' SaveState also sets mIsEditing, which holds back PropertyChanged notices until
            ' EndEdit or CancelEdit.
            SaveState()
            ' Reset here so that EndEdit's "All" notice reflects only the changes made during this
            ' edit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' CancelEdit does nothing when no edit is open.
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs)
                ' The values set during the edit stay on the object; only the editing flag is
                ' cleared.
                mIsEditing = False
            Else
                ' RestoreState writes the fields directly, so no change events fire, and IsDirty
                ' and IsNew return to their values at BeginEdit. mIsEditableDirty is left as it is
                ' until the next BeginEdit or EndEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' EndEdit also runs without a prior BeginEdit. In that case it only clears the flags, and
        ' it raises "All" if any setter changed a value since the last reset.
        mIsEditing = False
        mIsEditableNew = False
        ' mIsEditing has already been cleared above, so this notice is not held back.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Copies every field and both flags. A field added to the class needs a line here and one in
    ''' RestoreState, or CancelEdit will not undo changes to it.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mObsID = mvarObsID
        mRecordDate = mvarRecordDate
        mWeight = mvarWeight
        mBPSys = mvarBPSys
        mBPDia = mvarBPDia
        mOedema = mvarOedema
        mSize = mvarSize
        mSizeDays = mvarSizeDays
        mFH = mvarFH
        mFHH = mvarFHH
        mPresentation = mvarPresentation
        mUrine = mvarUrine
        mComment = mvarComment
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarObsID = mObsID
        mvarRecordDate = mRecordDate
        mvarWeight = mWeight
        mvarBPSys = mBPSys
        mvarBPDia = mBPDia
        mvarOedema = mOedema
        mvarSize = mSize
        mvarSizeDays = mSizeDays
        mvarFH = mFH
        mvarFHH = mFHH
        mvarPresentation = mPresentation
        mvarUrine = mUrine
        mvarComment = mComment
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' The edit ends without any notice; listeners see the restored values only when they next
        ' read them.
        mIsEditing = False
    End Sub
#End Region

End Class
