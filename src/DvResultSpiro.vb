''' <summary>
''' Business Object for a SpiroResults belonging to a given patient
''' </summary>
''' <remarks></remarks>
Public Class DvResultSpiro
    Implements System.ComponentModel.IEditableObject

#Region " CodeGen Private local variables"
    ''' <summary>
    ''' Outside the edit snapshot and the dirty flag: changing it never marks the object dirty or
    ''' raises an event.
    ''' </summary>
    Private mvarPatientNumber As String
    Private mvarID As Integer
    Private mvarPatientID As Integer
    Private mvarsessionDt As Date
    Private mvarsessionTime As Date
    Private mvarSpiroType As String
    Private mvarIsDeleted As Boolean
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean
    ''' <summary>
    ''' Snapshot of the mvar fields, taken by SaveState at BeginEdit and written back by
    ''' RestoreState on CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mPatientID As Integer
    Private msessionDt As Date
    Private msessionTime As Date
    Private mSpiroType As String
    Private mIsDeleted As Boolean
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Set by every tracked setter and cleared at BeginEdit and EndEdit; EndEdit checks it to
    ''' decide whether to raise PropertyChanged for All.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event sessionDtChanged As EventHandler
    Public Event sessionTimeChanged As EventHandler
    Public Event SpiroTypeChanged As EventHandler
    Public Event IsDeletedChanged As EventHandler


#End Region

#Region " CodeGen Properties"

    Public Property PatientNumber() As String
        Get
            Return mvarPatientNumber
        End Get
        Set(ByVal Value As String)
            If mvarPatientNumber <> Value Then
                mvarPatientNumber = Value
            End If
        End Set
    End Property

    Private _files As Collection
    ''' <summary>
    ''' File paths that the save routine reads on insert. Like DBFiles and Results, it is outside
    ''' the edit snapshot and dirty tracking.
    ''' </summary>
    Public Property Files As Collection
        Get
            Return _files
        End Get
        Set(ByVal value As Collection)
            _files = value
        End Set
    End Property

    Private _dbfiles As DevResultFiles
    Public Property DBFiles As DevResultFiles
        Get
            Return _dbfiles
        End Get
        Set(ByVal value As DevResultFiles)
            _dbfiles = value
        End Set
    End Property

    Private _rows As DvResultSpiroRows
    Public Property Results() As DvResultSpiroRows
        Get
            Return _rows
        End Get
        Set(value As DvResultSpiroRows)
            _rows = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Every tracked setter follows this pattern. Only a real change stores the value, sets
            ' both dirty flags and raises the property's own event. That event then raises
            ' PropertyChanged unless an edit is in progress.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property sessionDt() As Date
        Get
            Return mvarsessionDt
        End Get
        Set(ByVal Value As Date)
            ' Dates are compared with CmpDateSame rather than <>, so a value that it reports as
            ' the same leaves the object untouched.
            If Not CmpDateSame(mvarsessionDt, Value) Then
                mvarsessionDt = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnsessionDtChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property sessionTime() As Date
        Get
            Return mvarsessionTime
        End Get
        Set(ByVal Value As Date)
            If mvarsessionTime <> Value Then
                mvarsessionTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnsessionTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SpiroType() As String
        Get
            Return mvarSpiroType
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case. A new value differing only in case,
            ' such as abc against ABC, is neither stored nor marks the object dirty.
            If StrComp(mvarSpiroType, Value, CompareMethod.Text) <> 0 Then
                mvarSpiroType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSpiroTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsDeleted <> Value Then
                mvarIsDeleted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True from construction until clearNew; the save routine uses it to choose between insert and
    ''' update.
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

#Region " CodeGen Editable Object Implementation"

    ''' <summary>
    ''' While an edit is in progress, PropertyChanged is held back, though the per-property events
    ''' are still raised; EndEdit makes up for this with one notification for All.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub


    Protected Sub OnRemoveMe(ByVal e As EventArgs)

        RaiseEvent RemoveMe(Me, e)

    End Sub


    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)

        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))

    End Sub
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub


    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub


    Protected Sub OnsessionDtChanged(ByVal e As EventArgs)
        RaiseEvent sessionDtChanged(Me, e)
        OnPropertyChangedMethod("sessionDt")
    End Sub


    Protected Sub OnsessionTimeChanged(ByVal e As EventArgs)
        RaiseEvent sessionTimeChanged(Me, e)
        OnPropertyChangedMethod("sessionTime")
    End Sub


    Protected Sub OnSpiroTypeChanged(ByVal e As EventArgs)
        RaiseEvent SpiroTypeChanged(Me, e)
        OnPropertyChangedMethod("SpiroType")
    End Sub


    Protected Sub OnIsDeletedChanged(ByVal e As EventArgs)
        RaiseEvent IsDeletedChanged(Me, e)
        OnPropertyChangedMethod("IsDeleted")
    End Sub

    ''' <summary>
    ''' To be called by other classes in the project, to reset the IsDirty flag
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub clearDirty()
        ' Only mvarIsDirty is reset; mIsEditableDirty, and with it the All notification at
        ' EndEdit, is unaffected.
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' To be called by other classes in the project, to reset the IsNew flag
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub


    ''' <summary>
    ''' A new object starts as new for both the save logic and the edit logic. Results gets an empty
    ''' row collection, so it is not Nothing before a load.
    ''' </summary>
    Public Sub New()

        mvarIsNew = True
        mIsEditableDirty = False
        mIsEditableNew = True
        Me.Results = New DvResultSpiroRows
    End Sub

    Private mIsEditing As Boolean = False
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Nested calls are ignored, so the first snapshot is kept. mIsEditableDirty is reset after the
    ''' snapshot, so changes made before this edit do not count toward its All notification.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not Me.mIsEditing Then
            Me.SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' For an object that has never been through EndEdit, cancelling raises RemoveMe so an owning
    ''' list drops it, and its values are not restored. Otherwise the BeginEdit snapshot is written
    ''' back, including the dirty and new flags. Outside an edit, this does nothing.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If Me.mIsEditing Then
            If Me.mIsEditableNew Then
                Me.OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                Me.RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the edit even if none was begun, and from then on CancelEdit restores values rather
    ''' than removing the object. The All notification is raised after mIsEditing is cleared, so
    ''' OnPropertyChanged lets it through.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty = True Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
#End Region

#Region " CodeGen Private Methods"
    ''' <summary>
    ''' Copies the fields whose setters track changes, plus the dirty and new flags; PatientNumber,
    ''' Files, DBFiles and Results are not included.
    ''' </summary>
    Private Sub SaveState()
        'Indicate that the object is in Edit mode
        mIsEditing = True
        'CodeGen local variables
        mID = mvarID
        mPatientID = mvarPatientID
        msessionDt = mvarsessionDt
        msessionTime = mvarsessionTime
        mSpiroType = mvarSpiroType
        mIsDeleted = mvarIsDeleted
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub

    ''' <summary>
    ''' Writes the values straight into the fields, so no change events or PropertyChanged
    ''' notifications are raised for the restored values.
    ''' </summary>
    Private Sub RestoreState()
        'CodeGen local variables
        mvarID = mID
        mvarPatientID = mPatientID
        mvarsessionDt = msessionDt
        mvarsessionTime = msessionTime
        mvarSpiroType = mSpiroType
        mvarIsDeleted = mIsDeleted
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        'Indicate that object not being eddited
        mIsEditing = False

    End Sub

#End Region

End Class
