Imports System.Globalization

''' <summary>
''' One measurement of a patient (PATIENT_MEASUREMENTS row, PAT_MEA_* columns), keyed by its GP code and
''' SubType. Setting ValStr1 or ValStr2 also sets ValNum1 or ValNum2 to the number the text holds (0 when it
''' holds none), so a reading taken from text can be computed with at once.
''' </summary>
Public Class PatientMeasure
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Working values. The property setters change them, set both dirty flags and raise events; the
    ''' second constructor and RestoreState write them directly, with no flags set and no events
    ''' raised.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarPatientID As Integer
    Private mvarEncounterID As Integer
    Private mvarPathResultID As Integer
    Private mvarMeaDate As Date
    Private mvarRecDate As Date
    Private mvarRecTime As Date
    Private mvarGPCode As String
    Private mvarName As String
    Private mvarFromPath As Boolean
    Private mvarValStr1 As String
    Private mvarValStr2 As String
    ''' <summary>
    ''' ValNum1 is recomputed from the text whenever ValStr1 is set, but it can also be set on its
    ''' own, so the number and the text can differ.
    ''' </summary>
    Private mvarValNum1 As Single
    Private mvarValNum2 As Single
    Private mvarUnitMeasure As String
    Private mvarRefRange As String
    Private mvarAbnormalFlag As String
    Private mvarSubType As String
    Private mvarComment As String
    Private mvarSymptomGroup As SymptomGroup
    ''' <summary>
    ''' Save flag: set by any real change through a setter, cleared only by clearDirty, and put back
    ''' to its snapshot value by RestoreState.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A newly constructed object counts as new until clearNew runs.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    ''' <summary>
    ''' The snapshot also keeps mIsDirty and mIsNew, so a cancelled edit puts back the save flags as
    ''' well as the values.
    ''' </summary>
    Private mPatientID As Integer
    Private mEncounterID As Integer
    Private mPathResultID As Integer
    Private mMeaDate As Date
    Private mRecDate As Date
    Private mRecTime As Date
    Private mGPCode As String
    Private mName As String
    Private mFromPath As Boolean
    Private mValStr1 As String
    Private mValStr2 As String
    Private mValNum1 As Single
    Private mValNum2 As Single
    Private mUnitMeasure As String
    Private mRefRange As String
    Private mAbnormalFlag As String
    Private mSubType As String
    Private mComment As String
    Private mSymptomGroup As SymptomGroup
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Records a change since BeginEdit. Setters set it even when no edit is open, so an EndEdit
    ''' that follows changes made outside an edit still raises "All".
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    ''' <summary>
    ''' Leaves the defaults: ID -1, IsNew True, IsDirty False, strings Nothing and numbers 0.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A reading of the given GP code for a patient's encounter, as PatientMeasures builds them from
    ''' a Measurement. It belongs to the Measurement group.
    ''' </summary>
    Public Sub New(ByVal value As String, ByVal gpcode As String, ByVal patientId As Integer, ByVal encounterId As Integer)
        ' The fields below are written directly, so the new reading starts with IsDirty False,
        ' IsNew True and no change events raised. For example, a value of "36.6" gives ValNum1
        ' 36.6.
        Me.New()
        mvarValStr1 = value
        mvarValNum1 = ToNum(value)
        mvarGPCode = gpcode
        mvarPatientID = patientId
        mvarEncounterID = encounterId
        mvarSymptomGroup = SymptomGroup.Measurement
    End Sub

    ''' <summary>
    ''' The number at the start of the text, read with a dot as decimal separator; 0 when there is
    ''' none. "120" gives 120 and "36.6" gives 36.6.
    ''' </summary>
    Private Shared Function ToNum(ByVal value As String) As Single
        Dim d As Double
        ' Blank or all-space text gives 0 before any parsing. Trim turns Nothing into an empty
        ' string, so Nothing also gives 0.
        If Trim(value) = "" Then Return 0
        ' The invariant culture reads "36.6" as 36.6 on any regional setting. Float allows a sign,
        ' an exponent and surrounding spaces, but no thousands separator. The result is narrowed
        ' to Single, which keeps about seven significant digits.
        If Double.TryParse(Trim(value), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return CSng(d)
        ' Fallback for text that is not a plain number. Val reads the leading number and stops at
        ' the first character it cannot use, so "120/80" gives 120, "12,5" gives 12 and "abc"
        ' gives 0.
        Return CSng(Val(value))
    End Function

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals compares the boxed values, so assigning the current value changes
            ' nothing and raises nothing. The new value is stored and both flags are set before
            ' the events fire, so handlers see the updated state.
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

    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarEncounterID, Value) Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PathResultID() As Integer
        Get
            Return mvarPathResultID
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarPathResultID, Value) Then
                mvarPathResultID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPathResultIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MeaDate() As Date
        Get
            Return mvarMeaDate
        End Get
        Set(ByVal Value As Date)
            ' Dates compare by their full value including the time part, so changing only the time
            ' still counts as a change.
            If Not Object.Equals(mvarMeaDate, Value) Then
                mvarMeaDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMeaDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RecDate() As Date
        Get
            Return mvarRecDate
        End Get
        Set(ByVal Value As Date)
            If Not Object.Equals(mvarRecDate, Value) Then
                mvarRecDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RecTime() As Date
        Get
            Return mvarRecTime
        End Get
        Set(ByVal Value As Date)
            If Not Object.Equals(mvarRecTime, Value) Then
                mvarRecTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecTimeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property GPCode() As String
        Get
            Return mvarGPCode
        End Get
        Set(ByVal Value As String)
            ' Object.Equals treats Nothing and "" as different, so replacing Nothing with an empty
            ' string marks the object dirty and raises GPCodeChanged.
            If Not Object.Equals(mvarGPCode, Value) Then
                mvarGPCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGPCodeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarName, Value) Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property FromPath() As Boolean
        Get
            Return mvarFromPath
        End Get
        Set(ByVal Value As Boolean)
            If Not Object.Equals(mvarFromPath, Value) Then
                mvarFromPath = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFromPathChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ValStr1() As String
        Get
            Return mvarValStr1
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarValStr1, Value) Then
                ' The text is stored before ToNum runs, so it is kept even when it holds no
                ' number.
                mvarValStr1 = Value
                ' This overwrites any ValNum1 set separately. ValNum1Changed is not raised for the
                ' change; only ValStr1Changed fires.
                mvarValNum1 = ToNum(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnValStr1Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ValStr2() As String
        Get
            Return mvarValStr2
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarValStr2, Value) Then
                mvarValStr2 = Value
                ' The same pairing for the second value: for example, "80" sets ValNum2 to 80.
                mvarValNum2 = ToNum(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnValStr2Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ValNum1() As Single
        Get
            Return mvarValNum1
        End Get
        Set(ByVal Value As Single)
            If Not Object.Equals(mvarValNum1, Value) Then
                ' Setting the number directly leaves ValStr1 as it was.
                mvarValNum1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnValNum1Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ValNum2() As Single
        Get
            Return mvarValNum2
        End Get
        Set(ByVal Value As Single)
            If Not Object.Equals(mvarValNum2, Value) Then
                mvarValNum2 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnValNum2Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property UnitMeasure() As String
        Get
            Return mvarUnitMeasure
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarUnitMeasure, Value) Then
                mvarUnitMeasure = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUnitMeasureChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RefRange() As String
        Get
            Return mvarRefRange
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarRefRange, Value) Then
                mvarRefRange = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefRangeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AbnormalFlag() As String
        Get
            Return mvarAbnormalFlag
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarAbnormalFlag, Value) Then
                mvarAbnormalFlag = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbnormalFlagChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SubType() As String
        Get
            Return mvarSubType
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarSubType, Value) Then
                mvarSubType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSubTypeChanged(System.EventArgs.Empty)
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

    Public Property SymptomGroup() As SymptomGroup
        Get
            Return mvarSymptomGroup
        End Get
        Set(ByVal Value As SymptomGroup)
            If Not Object.Equals(mvarSymptomGroup, Value) Then
                mvarSymptomGroup = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSymptomGroupChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes only through clearNew, setNew or a RestoreState that puts back the snapshot value.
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

#Region "Property Changed Events"
    ''' <summary>
    ''' Carries the name of the changed property, or "All" from EndEdit. OnPropertyChanged holds it
    ''' back while an edit is open.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only by CancelEdit on an object whose first edit has not been ended, so that a list
    ''' handling it can drop the object.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    ''' <summary>
    ''' These per-property events are raised even during an open edit, unlike PropertyChanged.
    ''' </summary>
    Public Event IDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event EncounterIDChanged As System.EventHandler
    Public Event PathResultIDChanged As System.EventHandler
    Public Event MeaDateChanged As System.EventHandler
    Public Event RecDateChanged As System.EventHandler
    Public Event RecTimeChanged As System.EventHandler
    Public Event GPCodeChanged As System.EventHandler
    Public Event NameChanged As System.EventHandler
    Public Event FromPathChanged As System.EventHandler
    Public Event ValStr1Changed As System.EventHandler
    Public Event ValStr2Changed As System.EventHandler
    Public Event ValNum1Changed As System.EventHandler
    Public Event ValNum2Changed As System.EventHandler
    Public Event UnitMeasureChanged As System.EventHandler
    Public Event RefRangeChanged As System.EventHandler
    Public Event AbnormalFlagChanged As System.EventHandler
    Public Event SubTypeChanged As System.EventHandler
    Public Event CommentChanged As System.EventHandler
    Public Event SymptomGroupChanged As System.EventHandler
#End Region

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open the per-field notifications are held back; EndEdit raises one
        ' "All" in their place.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps the property name in event args; every On...Changed method below passes its own
    ''' property name through here.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On...Changed method raises the specific event first and then the general
    ''' PropertyChanged, which may be held back during an edit.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnEncounterIDChanged(ByVal e As System.EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub

    Protected Sub OnPathResultIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PathResultIDChanged(Me, e)
        OnPropertyChangedMethod("PathResultID")
    End Sub

    Protected Sub OnMeaDateChanged(ByVal e As System.EventArgs)
        RaiseEvent MeaDateChanged(Me, e)
        OnPropertyChangedMethod("MeaDate")
    End Sub

    Protected Sub OnRecDateChanged(ByVal e As System.EventArgs)
        RaiseEvent RecDateChanged(Me, e)
        OnPropertyChangedMethod("RecDate")
    End Sub

    Protected Sub OnRecTimeChanged(ByVal e As System.EventArgs)
        RaiseEvent RecTimeChanged(Me, e)
        OnPropertyChangedMethod("RecTime")
    End Sub

    Protected Sub OnGPCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent GPCodeChanged(Me, e)
        OnPropertyChangedMethod("GPCode")
    End Sub

    Protected Sub OnNameChanged(ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Protected Sub OnFromPathChanged(ByVal e As System.EventArgs)
        RaiseEvent FromPathChanged(Me, e)
        OnPropertyChangedMethod("FromPath")
    End Sub

    Protected Sub OnValStr1Changed(ByVal e As System.EventArgs)
        RaiseEvent ValStr1Changed(Me, e)
        OnPropertyChangedMethod("ValStr1")
    End Sub

    Protected Sub OnValStr2Changed(ByVal e As System.EventArgs)
        RaiseEvent ValStr2Changed(Me, e)
        OnPropertyChangedMethod("ValStr2")
    End Sub

    Protected Sub OnValNum1Changed(ByVal e As System.EventArgs)
        RaiseEvent ValNum1Changed(Me, e)
        OnPropertyChangedMethod("ValNum1")
    End Sub

    Protected Sub OnValNum2Changed(ByVal e As System.EventArgs)
        RaiseEvent ValNum2Changed(Me, e)
        OnPropertyChangedMethod("ValNum2")
    End Sub

    Protected Sub OnUnitMeasureChanged(ByVal e As System.EventArgs)
        RaiseEvent UnitMeasureChanged(Me, e)
        OnPropertyChangedMethod("UnitMeasure")
    End Sub

    Protected Sub OnRefRangeChanged(ByVal e As System.EventArgs)
        RaiseEvent RefRangeChanged(Me, e)
        OnPropertyChangedMethod("RefRange")
    End Sub

    Protected Sub OnAbnormalFlagChanged(ByVal e As System.EventArgs)
        RaiseEvent AbnormalFlagChanged(Me, e)
        OnPropertyChangedMethod("AbnormalFlag")
    End Sub

    Protected Sub OnSubTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent SubTypeChanged(Me, e)
        OnPropertyChangedMethod("SubType")
    End Sub

    Protected Sub OnCommentChanged(ByVal e As System.EventArgs)
        RaiseEvent CommentChanged(Me, e)
        OnPropertyChangedMethod("Comment")
    End Sub

    Protected Sub OnSymptomGroupChanged(ByVal e As System.EventArgs)
        RaiseEvent SymptomGroupChanged(Me, e)
        OnPropertyChangedMethod("SymptomGroup")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' After this, IsNew is False. A later CancelEdit of an edit that was already open puts back
    ''' the snapshot value of True.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Marks the object as not yet stored, so the next save inserts it.
    ''' </summary>
    Public Sub setNew()
        mvarIsNew = True
    End Sub

#Region "IEditableObject"
    ''' <summary>
    ''' True from SaveState until EndEdit, CancelEdit or RestoreState clears it.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, so cancelling any edit before then raises RemoveMe
    ''' instead of restoring the values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Only changes made after this point make EndEdit raise "All".
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' CancelEdit with no open edit does nothing.
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' No values are rolled back here. The object keeps its edited state and
                ' mIsEditableNew stays True, so the handler is expected to discard it.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState writes the fields directly, so no change events fire for the
                ' rolled-back values. mIsEditableDirty is left set until the next BeginEdit or
                ' EndEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' EndEdit runs even when no edit is open. It still clears mIsEditableNew, after which
        ' CancelEdit can no longer raise RemoveMe.
        mIsEditing = False
        mIsEditableNew = False
        ' A single "All" notification replaces the per-property notifications held back during the
        ' edit. It is raised after mIsEditing is cleared, so OnPropertyChanged lets it through.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Every working field has a copy below. A new field therefore needs a line both here and
        ' in RestoreState, or a cancelled edit would leave its edited value in place.
        mIsEditing = True
        mID = mvarID
        mPatientID = mvarPatientID
        mEncounterID = mvarEncounterID
        mPathResultID = mvarPathResultID
        mMeaDate = mvarMeaDate
        mRecDate = mvarRecDate
        mRecTime = mvarRecTime
        mGPCode = mvarGPCode
        mName = mvarName
        mFromPath = mvarFromPath
        mValStr1 = mvarValStr1
        mValStr2 = mvarValStr2
        mValNum1 = mvarValNum1
        mValNum2 = mvarValNum2
        mUnitMeasure = mvarUnitMeasure
        mRefRange = mvarRefRange
        mAbnormalFlag = mvarAbnormalFlag
        mSubType = mvarSubType
        mComment = mvarComment
        mSymptomGroup = mvarSymptomGroup
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarPatientID = mPatientID
        mvarEncounterID = mEncounterID
        mvarPathResultID = mPathResultID
        mvarMeaDate = mMeaDate
        mvarRecDate = mRecDate
        mvarRecTime = mRecTime
        mvarGPCode = mGPCode
        mvarName = mName
        mvarFromPath = mFromPath
        mvarValStr1 = mValStr1
        mvarValStr2 = mValStr2
        mvarValNum1 = mValNum1
        mvarValNum2 = mValNum2
        mvarUnitMeasure = mUnitMeasure
        mvarRefRange = mRefRange
        mvarAbnormalFlag = mAbnormalFlag
        mvarSubType = mSubType
        mvarComment = mComment
        mvarSymptomGroup = mSymptomGroup
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' Closing the edit here means a later EndEdit raises "All" only if mIsEditableDirty is
        ' still set from the cancelled edit.
        mIsEditing = False
    End Sub
#End Region

#Region "ISearchableObjectProvider"
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Returns a new PatientMeasureDBLayer on every call, whatever type is passed in.
        Return New PatientMeasureDBLayer()
    End Function
#End Region

End Class
