' Holds one record made of two generic code/name pairs, two class code/description pairs, an
' effect code and text, and an IA code and text, and tracks whether the record is new or changed.
' Each setter stores a differing value, marks the record dirty, raises its own changed event and
' then PropertyChanged. The IEditableObject members work as a unit: BeginEdit snapshots every
' field and silences PropertyChanged, CancelEdit either restores that snapshot or asks listeners
' to remove a never-committed record, and EndEdit re-enables notification with a single "All"
' change. The Actions list is filled on demand through MIMSInteractionDBLayer, at most once per
' instance.
Imports System.ComponentModel

Public Class MIMSInteraction
    Implements IEditableObject
    Private mvarGenericCode1 As Integer
    Private mvarGenericName1 As String
    Private mvarGenericCode2 As Integer
    Private mvarGenericName2 As String
    Private mvarClassCode1 As Integer
    Private mvarClassDesc1 As String
    Private mvarClassCode2 As Integer
    Private mvarClassDesc2 As String
    Private mvarEffectCode As Integer
    Private mvarEffectText As String
    Private mvarIATCode As Integer
    Private mvarIAText As String
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True for every constructed instance and is reset only through clearNew or by
    ''' RestoreState copying back a saved value.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Created with each instance and never reassigned in this class, so Actions always returns the
    ''' same list object that LoadActions fills.
    ''' </summary>
    Private mvarActions As New MIMSActions()
    ''' <summary>
    ''' Guards LoadActions so the database layer is asked for actions at most once per instance
    ''' after a successful load.
    ''' </summary>
    Private mvarHasAction As Boolean

#Region " Class Properties "
    Public Property GenericCode1() As Integer
        Get
            GenericCode1 = mvarGenericCode1
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the value already stored is a no-op: the record stays clean and no events
            ' are raised.
            If mvarGenericCode1 <> Value Then
                mvarGenericCode1 = Value
                mvarIsDirty = True
                OnGenericCode1Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property GenericName1() As String
        Get
            GenericName1 = mvarGenericName1
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text makes the check case-insensitive, so changing "warfarin" to
            ' "Warfarin" leaves the stored text unchanged and IsDirty untouched; StrComp also
            ' treats Nothing as an empty string, so Nothing versus "" counts as equal.
            If StrComp(mvarGenericName1, Value, CompareMethod.Text) <> 0 Then
                mvarGenericName1 = Value
                mvarIsDirty = True
                ' The per-property event is raised even during an edit; only the PropertyChanged
                ' that follows is held back while mIsEditing is True.
                OnGenericName1Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property GenericCode2() As Integer
        Get
            GenericCode2 = mvarGenericCode2
        End Get
        Set(ByVal Value As Integer)
            If mvarGenericCode2 <> Value Then
                mvarGenericCode2 = Value
                mvarIsDirty = True
                OnGenericCode2Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property GenericName2() As String
        Get
            GenericName2 = mvarGenericName2
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarGenericName2, Value, CompareMethod.Text) <> 0 Then
                mvarGenericName2 = Value
                mvarIsDirty = True
                OnGenericName2Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property ClassCode1() As Integer
        Get
            ClassCode1 = mvarClassCode1
        End Get
        Set(ByVal Value As Integer)
            If mvarClassCode1 <> Value Then
                mvarClassCode1 = Value
                mvarIsDirty = True
                OnClassCode1Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property ClassDesc1() As String
        Get
            ClassDesc1 = mvarClassDesc1
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarClassDesc1, Value, CompareMethod.Text) <> 0 Then
                mvarClassDesc1 = Value
                mvarIsDirty = True
                OnClassDesc1Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property ClassCode2() As Integer
        Get
            ClassCode2 = mvarClassCode2
        End Get
        Set(ByVal Value As Integer)
            If mvarClassCode2 <> Value Then
                mvarClassCode2 = Value
                mvarIsDirty = True
                OnClassCode2Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property ClassDesc2() As String
        Get
            ClassDesc2 = mvarClassDesc2
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarClassDesc2, Value, CompareMethod.Text) <> 0 Then
                mvarClassDesc2 = Value
                mvarIsDirty = True
                OnClassDesc2Changed(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property EffectCode() As Integer
        Get
            EffectCode = mvarEffectCode
        End Get
        Set(ByVal Value As Integer)
            If mvarEffectCode <> Value Then
                mvarEffectCode = Value
                mvarIsDirty = True
                OnEffectCodeChanged(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property EffectText() As String
        Get
            EffectText = mvarEffectText
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarEffectText, Value, CompareMethod.Text) <> 0 Then
                mvarEffectText = Value
                mvarIsDirty = True
                OnEffectTextChanged(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property IATCode() As Integer
        Get
            IATCode = mvarIATCode
        End Get
        Set(ByVal Value As Integer)
            If mvarIATCode <> Value Then
                mvarIATCode = Value
                mvarIsDirty = True
                OnIATCodeChanged(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property IAText() As String
        Get
            IAText = mvarIAText
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarIAText, Value, CompareMethod.Text) <> 0 Then
                mvarIAText = Value
                mvarIsDirty = True
                OnIATextChanged(EventArgs.Empty)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by any setter that actually changes a value; cleared only by clearDirty or when
    ''' RestoreState copies back a clean snapshot.
    ''' </summary>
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

    Public ReadOnly Property Actions() As MIMSActions
        Get
            Actions = mvarActions
        End Get
    End Property
#End Region

#Region "Events that model class will raise"
    Public Event PropertyChanged As PropertyChangedEventHandler
    ''' <summary>
    ''' Every PropertyChanged notification passes through here, so while an edit is open listeners
    ''' hear nothing until EndEdit announces "All".
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Public Event RemoveMe As EventHandler
    ''' <summary>
    ''' Raised only from CancelEdit when the record has never completed an edit, leaving its removal
    ''' to whoever handles the event.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event GenericCode1Changed As EventHandler
    ''' <summary>
    ''' The specific event fires first, then the generic PropertyChanged, so handlers of the
    ''' specific event see the new value before bound listeners are told.
    ''' </summary>
    Protected Sub OnGenericCode1Changed(ByVal e As EventArgs)
        RaiseEvent GenericCode1Changed(Me, e)
        OnPropertyChangedMethod("GenericCode1")
    End Sub

    Public Event GenericName1Changed As EventHandler
    Protected Sub OnGenericName1Changed(ByVal e As EventArgs)
        RaiseEvent GenericName1Changed(Me, e)
        OnPropertyChangedMethod("GenericName1")
    End Sub

    Public Event GenericCode2Changed As EventHandler
    Protected Sub OnGenericCode2Changed(ByVal e As EventArgs)
        RaiseEvent GenericCode2Changed(Me, e)
        OnPropertyChangedMethod("GenericCode2")
    End Sub

    Public Event GenericName2Changed As EventHandler
    Protected Sub OnGenericName2Changed(ByVal e As EventArgs)
        RaiseEvent GenericName2Changed(Me, e)
        OnPropertyChangedMethod("GenericName2")
    End Sub

    Public Event ClassCode1Changed As EventHandler
    Protected Sub OnClassCode1Changed(ByVal e As EventArgs)
        RaiseEvent ClassCode1Changed(Me, e)
        OnPropertyChangedMethod("ClassCode1")
    End Sub

    Public Event ClassDesc1Changed As EventHandler
    Protected Sub OnClassDesc1Changed(ByVal e As EventArgs)
        RaiseEvent ClassDesc1Changed(Me, e)
        OnPropertyChangedMethod("ClassDesc1")
    End Sub

    Public Event ClassCode2Changed As EventHandler
    Protected Sub OnClassCode2Changed(ByVal e As EventArgs)
        RaiseEvent ClassCode2Changed(Me, e)
        OnPropertyChangedMethod("ClassCode2")
    End Sub

    Public Event ClassDesc2Changed As EventHandler
    Protected Sub OnClassDesc2Changed(ByVal e As EventArgs)
        RaiseEvent ClassDesc2Changed(Me, e)
        OnPropertyChangedMethod("ClassDesc2")
    End Sub

    Public Event EffectCodeChanged As EventHandler
    Protected Sub OnEffectCodeChanged(ByVal e As EventArgs)
        RaiseEvent EffectCodeChanged(Me, e)
        OnPropertyChangedMethod("EffectCode")
    End Sub

    Public Event EffectTextChanged As EventHandler
    Protected Sub OnEffectTextChanged(ByVal e As EventArgs)
        RaiseEvent EffectTextChanged(Me, e)
        OnPropertyChangedMethod("EffectText")
    End Sub

    Public Event IATCodeChanged As EventHandler
    Protected Sub OnIATCodeChanged(ByVal e As EventArgs)
        RaiseEvent IATCodeChanged(Me, e)
        OnPropertyChangedMethod("IATCode")
    End Sub

    Public Event IATextChanged As EventHandler
    Protected Sub OnIATextChanged(ByVal e As EventArgs)
        RaiseEvent IATextChanged(Me, e)
        OnPropertyChangedMethod("IAText")
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Friend scope limits resetting the new and dirty flags to code in the same assembly; neither
    ''' reset raises any event.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Loads actions lazily; repeated calls after a successful load return immediately without
    ''' touching the database layer.
    ''' </summary>
    Public Sub LoadActions()
        If Not mvarHasAction Then
            ' The flag is set only after this call returns, so if loading throws, mvarHasAction
            ' stays False and the next call tries again.
            MIMSInteractionDBLayer.LoadActions(Me)
            mvarHasAction = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the twelve data fields into a fresh instance but not the actions, so the copy starts
    ''' with its own empty list and must call LoadActions itself.
    ''' </summary>
    Public Function Clone() As MIMSInteraction
        Clone = New MIMSInteraction()
        ' Opening an edit on the copy silences its PropertyChanged while twelve setters run, so
        ' listeners get one "All" notification instead of twelve.
        Clone.BeginEdit()
        Clone.GenericCode1 = mvarGenericCode1
        Clone.GenericName1 = mvarGenericName1
        Clone.GenericCode2 = mvarGenericCode2
        Clone.GenericName2 = mvarGenericName2
        Clone.ClassCode1 = mvarClassCode1
        Clone.ClassDesc1 = mvarClassDesc1
        Clone.ClassCode2 = mvarClassCode2
        Clone.ClassDesc2 = mvarClassDesc2
        Clone.EffectCode = mvarEffectCode
        Clone.EffectText = mvarEffectText
        Clone.IATCode = mvarIATCode
        Clone.IAText = mvarIAText
        ' EndEdit also clears the copy's mIsEditableNew, so a later CancelEdit on the copy
        ' restores a snapshot rather than raising RemoveMe.
        Clone.EndEdit()
        ' The setters above marked the copy dirty; clearing both flags makes it report as an
        ' existing, unchanged record like a loaded one.
        Clone.clearDirty()
        Clone.clearNew()
    End Function
#End Region

#Region "IEditableObject Implementation"

    ''' <summary>
    ''' True between SaveState and either EndEdit or a completed CancelEdit; while set,
    ''' OnPropertyChanged raises nothing.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit; decides whether CancelEdit discards the record via RemoveMe or
    ''' rolls its fields back.
    ''' </summary>
    Private mIsEditableNew As Boolean = True


    Public Sub New()
    End Sub

    ''' <summary>
    ''' A second BeginEdit while an edit is open does nothing, so the snapshot always reflects the
    ''' values from before the first BeginEdit.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not mIsEditing Then
            ' save the current field values in case EndEdit is canceled
            SaveState()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no edit is open, so repeated cancels are harmless.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing Then
            ' For a record that has never completed an edit, nothing is rolled back; the fields
            ' keep their edited values and listeners are asked to remove the object instead.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())

                ' clear flag - must be last line of this block!
                mIsEditing = False
            Else
                ' restore state - must be last line of this block!
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs unconditionally, so calling it with no edit open still clears both flags and raises the
    ''' "All" notification.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        ' clear flag
        mIsEditing = False
        mIsEditableNew = False

        ' mIsEditing is cleared before this call; otherwise OnPropertyChanged would swallow the
        ' notification.
        OnPropertyChanged(New PropertyChangedEventArgs("All"))
    End Sub

    ''' <summary>
    ''' The flag is set before copying so that any property change during the open edit is kept from
    ''' PropertyChanged listeners.
    ''' </summary>
    Private Sub SaveState()
        ' set flag so subsequent property changes don't raise events to change state
        mIsEditing = True

        mGenericCode1 = mvarGenericCode1
        mGenericName1 = mvarGenericName1
        mGenericCode2 = mvarGenericCode2
        mGenericName2 = mvarGenericName2
        mClassCode1 = mvarClassCode1
        mClassDesc1 = mvarClassDesc1
        mClassCode2 = mvarClassCode2
        mClassDesc2 = mvarClassDesc2
        mEffectCode = mvarEffectCode
        mEffectText = mvarEffectText
        mIATCode = mvarIATCode
        mIAText = mvarIAText
        ' The dirty and new flags are saved too, so a cancel reverts them: a clean record that is
        ' edited becomes dirty, and CancelEdit after a prior EndEdit makes it clean again.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly instead of using the setters, so the rollback raises no
    ''' per-property events and does not mark the record dirty.
    ''' </summary>
    Private Sub RestoreState()
        mvarGenericCode1 = mGenericCode1
        mvarGenericName1 = mGenericName1
        mvarGenericCode2 = mGenericCode2
        mvarGenericName2 = mGenericName2
        mvarClassCode1 = mClassCode1
        mvarClassDesc1 = mClassDesc1
        mvarClassCode2 = mClassCode2
        mvarClassDesc2 = mClassDesc2
        mvarEffectCode = mEffectCode
        mvarEffectText = mEffectText
        mvarIATCode = mIATCode
        mvarIAText = mIAText
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew

        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew

        ' clear flag - MUST be last line of this block!
        mIsEditing = False
    End Sub

    ' backups of current fields
    Private mGenericCode1 As Integer
    ''' <summary>
    ''' Backup values are meaningful only after SaveState has run; before the first BeginEdit they
    ''' hold type defaults, except mIsNew which starts True.
    ''' </summary>
    Private mGenericName1 As String
    Private mGenericCode2 As Integer
    Private mGenericName2 As String
    Private mClassCode1 As Integer
    Private mClassDesc1 As String
    Private mClassCode2 As Integer
    Private mClassDesc2 As String
    Private mEffectCode As Integer
    Private mEffectText As String
    Private mIATCode As Integer
    Private mIAText As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean = True

#End Region


End Class
