' Holds one stored device result file record and supports grid-style editing through
' IEditableObject. Each setter writes the live mvar field, marks the record dirty and raises its
' own changed event plus PropertyChanged, but PropertyChanged is held back while an edit is open.
' BeginEdit copies the live fields into the m snapshot fields. CancelEdit either copies them back
' or, for a row never committed, asks the owner to drop it through RemoveMe. EndEdit closes the
' edit with one PropertyChanged named All if anything changed, and Option Compare Text makes the
' StrComp checks in the string setters case-insensitive.
Option Compare Text

Imports HWSCommon

Public Class DevResultFile
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' Live values that the getters read and RestoreState overwrites from the m snapshot fields
    ''' below.
    ''' </summary>
    Private mvarID As Integer 'local copy
    Private mvarDeviceID As Integer 'local copy
    Private mvarDevType As String 'local copy
    Private mvarDevFileName As String 'local copy
    Private mvarDevFileNumber As String 'local copy
    Private mvarIsDirty As Boolean 'local copy
    ''' <summary>
    ''' Starts True, so an object built with New counts as unsaved until clearNew is called after a
    ''' load or insert.
    ''' </summary>
    Private mvarIsNew As Boolean = True 'local copy
    Private mvarDevOriginalFilename As String 'local copy

    ' Properties to hold temporary values while editing
    Private mID As Integer
    Private mDeviceID As Integer
    Private mDevType As String
    Private mDevFileName As String
    Private mDevFileNumber As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' True when any setter changed a value since the last BeginEdit or EndEdit; EndEdit uses it to
    ''' decide whether to announce the All change.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mDevOriginalFilename As String


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler

    Public Event IDChanged As EventHandler
    Public Event DeviceIDChanged As EventHandler
    Public Event DevTypeChanged As EventHandler
    Public Event DevFileNameChanged As EventHandler
    Public Event DevFileNumberChanged As EventHandler
    Public Event DevOriginalFilenameChanged As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open the generic notification is dropped, so bound controls are not
        ' refreshed field by field; the specific XxxChanged events are still raised.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnDevOriginalFilenameChanged(ByVal e As System.EventArgs)
        RaiseEvent DevOriginalFilenameChanged(Me, e)
        OnPropertyChangedMethod("DevOriginalFilename")
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnDeviceIDChanged(ByVal e As EventArgs)
        RaiseEvent DeviceIDChanged(Me, e)
        OnPropertyChangedMethod("DeviceID")
    End Sub

    Protected Sub OnDevTypeChanged(ByVal e As EventArgs)
        RaiseEvent DevTypeChanged(Me, e)
        OnPropertyChangedMethod("DevType")
    End Sub

    Protected Sub OnDevFileNameChanged(ByVal e As EventArgs)
        RaiseEvent DevFileNameChanged(Me, e)
        OnPropertyChangedMethod("DevFileName")
    End Sub

    Protected Sub OnDevFileNumberChanged(ByVal e As EventArgs)
        RaiseEvent DevFileNumberChanged(Me, e)
        OnPropertyChangedMethod("DevFileNumber")
    End Sub


    ' Properties
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Example: with ID 5, setting 5 again does nothing; setting 6 marks the object dirty,
            ' sets mIsEditableDirty, raises IDChanged, then PropertyChanged for ID unless an edit
            ' is open.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DeviceID() As Integer
        Get
            DeviceID = mvarDeviceID
        End Get
        Set(ByVal Value As Integer)
            If mvarDeviceID <> Value Then
                mvarDeviceID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDeviceIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DevType() As String
        Get
            DevType = mvarDevType
        End Get
        Set(ByVal Value As String)
            ' StrComp follows Option Compare Text here, so changing DevType from s to S is ignored
            ' and raises no events.
            If StrComp(mvarDevType, Value) <> 0 Then
                mvarDevType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDevTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DevFileName() As String
        Get
            DevFileName = mvarDevFileName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDevFileName, Value) <> 0 Then
                mvarDevFileName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDevFileNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DevFileNumber() As String
        Get
            DevFileNumber = mvarDevFileNumber
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDevFileNumber, Value) <> 0 Then
                mvarDevFileNumber = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDevFileNumberChanged(EventArgs.Empty)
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
    Public Property DevOriginalFilename() As String
        Get
            DevOriginalFilename = mvarDevOriginalFilename
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDevOriginalFilename, Value) <> 0 Then
                mvarDevOriginalFilename = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDevOriginalFilenameChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Used by the data layer after a load or save; it leaves mIsEditableDirty alone, so EndEdit
    ''' can still announce the change.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    ' Members that hold the temp values while editing

    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit; while True, CancelEdit treats the object as a freshly added
    ''' row to discard rather than one to restore.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit is ignored, so the snapshot keeps the values from
        ' the first call.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' In this branch the field values are not restored; the owner is expected to drop the
            ' object.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' RestoreState writes fields directly, so no changed events fire for the reverted
                ' values.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing is cleared before notifying because OnPropertyChanged drops events during an
        ' edit. Example: after BeginEdit, changing DevType from S to E raises DevTypeChanged at
        ' once but holds PropertyChanged; this call then raises PropertyChanged once with All.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Snapshots the dirty and new flags too, so CancelEdit undoes flag changes as well; setting
    ''' mIsEditing first marks the edit as open.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mDeviceID = mvarDeviceID
        mDevType = mvarDevType
        mDevFileName = mvarDevFileName
        mDevFileNumber = mvarDevFileNumber
        mDevOriginalFilename = mvarDevOriginalFilename
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Also ends the edit, so a later CancelEdit does nothing until BeginEdit is called again.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarDeviceID = mDeviceID
        mvarDevType = mDevType
        mvarDevFileName = mDevFileName
        mvarDevFileNumber = mDevFileNumber
        mvarDevOriginalFilename = mDevOriginalFilename
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub


End Class
