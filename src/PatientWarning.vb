Option Compare Text

''' <summary>
''' One warning on a patient (PATIENT_WARNING; the text is a Warninig pick-list entry). Held by
''' PatientWarnings.
''' </summary>
Public Class PatientWarning
    Implements System.ComponentModel.IEditableObject

    Private mvarID As Integer = -1
    Private mvarPatientID As Integer
    Private mvarName As String

    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A record starts as new until clearNew is called, which is expected after it has been stored.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    'Editing Variables
    Private mIsEditableDirty As Boolean = False
    'Local variables to store current status of Business Object
    Private mID As Integer
    Private mPatientID As Integer
    Private mName As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, which decides whether CancelEdit removes the row or
    ''' restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event PatientIDChanged As System.EventHandler
    Public Event NameChanged As System.EventHandler

    Protected Sub OnPropertyChanged( _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, PropertyChanged is held back so a bound grid does not refresh
        ' after every field. EndEdit raises one "All" notification instead. The per-field events
        ' still fire during the edit.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe( _
            ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnPatientIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property

    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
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
    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarName, Value) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Used by the data layer once the row has been stored and its key is known.
    ''' </summary>
    Friend Sub setID(ByVal id As Integer)
        mvarID = id
    End Sub

    ''' <summary>
    ''' Setting a property to a different value sets the flags again.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#Region " IEditableObject "

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Grids may call BeginEdit more than once, so a repeated call keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A row never confirmed by EndEdit asks its owner to drop it through RemoveMe.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mPatientID = mvarPatientID
        mName = mvarName
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarPatientID = mPatientID
        mvarName = mName
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub

#End Region

    Public Sub New()

    End Sub

    Public Sub New(ByVal id As Integer)
        Me.New()
        ' An object built with its key is a stored row, so a save updates it.
        mvarID = id
        mvarIsNew = False
    End Sub

End Class
