' Holds one cardio/ECG result record for data binding, with a change-tracking flag for persistence
' and IEditableObject support for grid-style editing. Each property setter stores a new value only
' when it differs. When it does, it marks the record dirty for saving and dirty for the current
' edit, raises that property's own event, and then raises PropertyChanged. BeginEdit snapshots all
' fields, CancelEdit restores them or asks to be removed if the item was new, and EndEdit raises
' one PropertyChanged named "All" when anything changed. PropertyChanged is suppressed while an
' edit is open, but the per-property events are not.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Public Class DvResultCardio
    Implements IEditableObject

    ''' <summary>
    ''' Unlike the other properties, setting this marks nothing dirty, raises no events and is not
    ''' part of the edit snapshot, so CancelEdit does not undo it.
    ''' </summary>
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

    Private mvarID As Integer
    Private mvarPatientID As Integer
    Private mvarDeviceID As String
    Private mvarDt As Date
    Private mvarTime As Date
    Private mvarECGType As String
    Private mvarIsDeleted As Boolean
    Private mvarDBFileName As String
    Private mvarDBFileNumber As String
    Private mvarLocalFileName As String
    ''' <summary>
    ''' Persistence dirty flag: set by every tracked setter and cleared only by clearDirty.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' True until clearNew is called, so a freshly constructed record reports IsNew.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarPatientNumber As String

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Every tracked setter follows the same order: compare, store, set both dirty flags,
            ' then raise events. Assigning an equal value does nothing.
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

    Public Property DeviceID() As String
        Get
            Return mvarDeviceID
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so changing only the capitalization of
            ' the value is not stored and raises nothing.
            If StrComp(mvarDeviceID, Value, CompareMethod.Text) <> 0 Then
                mvarDeviceID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDeviceIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Dt() As Date
        Get
            Return mvarDt
        End Get
        Set(ByVal Value As Date)
            If CmpDateSame(mvarDt, Value) = False Then
                mvarDt = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDtChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Time() As Date
        Get
            Return mvarTime
        End Get
        Set(ByVal Value As Date)
            ' A full Date comparison, so any difference in the time component counts as a change.
            If mvarTime <> Value Then
                mvarTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ECGType() As String
        Get
            Return mvarECGType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarECGType, Value, CompareMethod.Text) <> 0 Then
                mvarECGType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnECGTypeChanged(EventArgs.Empty)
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

    Public Property DBFileName() As String
        Get
            Return mvarDBFileName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDBFileName, Value, CompareMethod.Text) <> 0 Then
                mvarDBFileName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBFileNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DBFileNumber() As String
        Get
            Return mvarDBFileNumber
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDBFileNumber, Value, CompareMethod.Text) <> 0 Then
                mvarDBFileNumber = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBFileNumberChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property LocalFileName() As String
        Get
            Return mvarLocalFileName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLocalFileName, Value, CompareMethod.Text) <> 0 Then
                mvarLocalFileName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLocalFileNameChanged(EventArgs.Empty)
            End If
        End Set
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

    ' Implement an event for each property.
    Public Event PropertyChanged As PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit for an item that has never completed an edit, so the owning list can
    ''' drop it.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event DeviceIDChanged As EventHandler
    Public Event DtChanged As EventHandler
    Public Event TimeChanged As EventHandler
    Public Event ECGTypeChanged As EventHandler
    Public Event IsDeletedChanged As EventHandler
    Public Event DBFileNameChanged As EventHandler
    Public Event DBFileNumberChanged As EventHandler
    Public Event LocalFileNameChanged As EventHandler

    'For IEditable
    Private mIsEditing As Boolean
    ''' <summary>
    ''' Edit-session state kept separate from the persistence flags. mIsEditableNew stays True until
    ''' the first EndEdit, and mIsEditableDirty records whether a setter ran during the current
    ''' edit.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Snapshot fields filled by SaveState and copied back by RestoreState.
    ''' </summary>
    Private mID As Integer
    Private mPatientID As Integer
    Private mDeviceID As String
    Private mDt As Date
    Private mTime As Date
    Private mECGType As String
    Private mIsDeleted As Boolean
    Private mDBFileName As String
    Private mDBFileNumber As String
    Private mLocalFileName As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    ' Implement a method for each event to raise the event.
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' While an edit is open, PropertyChanged is held back so bound controls see a single "All"
        ' notification at EndEdit.
        If mIsEditing = False Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnDeviceIDChanged(ByVal e As EventArgs)
        RaiseEvent DeviceIDChanged(Me, e)
        OnPropertyChangedMethod("DeviceID")
    End Sub

    Protected Sub OnDtChanged(ByVal e As EventArgs)
        RaiseEvent DtChanged(Me, e)
        OnPropertyChangedMethod("Dt")
    End Sub

    Protected Sub OnTimeChanged(ByVal e As EventArgs)
        RaiseEvent TimeChanged(Me, e)
        OnPropertyChangedMethod("Time")
    End Sub

    Protected Sub OnECGTypeChanged(ByVal e As EventArgs)
        RaiseEvent ECGTypeChanged(Me, e)
        OnPropertyChangedMethod("ECGType")
    End Sub

    Protected Sub OnIsDeletedChanged(ByVal e As EventArgs)
        RaiseEvent IsDeletedChanged(Me, e)
        OnPropertyChangedMethod("IsDeleted")
    End Sub

    Protected Sub OnDBFileNameChanged(ByVal e As EventArgs)
        RaiseEvent DBFileNameChanged(Me, e)
        OnPropertyChangedMethod("DBFileName")
    End Sub

    Protected Sub OnDBFileNumberChanged(ByVal e As EventArgs)
        RaiseEvent DBFileNumberChanged(Me, e)
        OnPropertyChangedMethod("DBFileNumber")
    End Sub

    Protected Sub OnLocalFileNameChanged(ByVal e As EventArgs)
        RaiseEvent LocalFileNameChanged(Me, e)
        OnPropertyChangedMethod("LocalFileName")
    End Sub

    ''' <summary>
    ''' Resets only the persistence flag; mIsEditableDirty is left alone.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    'Implement IEditableObject
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        'Here we use a boolean to indicate that an edit has begun.
        If Not mIsEditing Then
            ' A nested BeginEdit while already editing is a no-op, so the first snapshot is kept.
            ' SaveState sets mIsEditing to True.
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        'A new item asks to be removed from the parent collection;
        'otherwise the saved values are restored.
        If mIsEditing Then
            ' An item still new to the edit cycle raises RemoveMe and keeps its current values. An
            ' existing item gets its snapshot back through RestoreState, which also ends the edit.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        ' Raised after mIsEditing is cleared, so the "All" notification is not suppressed. It is
        ' skipped when no tracked setter changed a value.
        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Copies every tracked field and both persistence flags, so a cancel also restores IsDirty and
    ''' IsNew as they were when the edit began.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mPatientID = mvarPatientID
        mDeviceID = mvarDeviceID
        mDt = mvarDt
        mTime = mvarTime
        mECGType = mvarECGType
        mIsDeleted = mvarIsDeleted
        mDBFileName = mvarDBFileName
        mDBFileNumber = mvarDBFileNumber
        mLocalFileName = mvarLocalFileName
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub

    ''' <summary>
    ''' Restores the fields directly, without raising any change events, and then ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarPatientID = mPatientID
        mvarDeviceID = mDeviceID
        mvarDt = mDt
        mvarTime = mTime
        mvarECGType = mECGType
        mvarIsDeleted = mIsDeleted
        mvarDBFileName = mDBFileName
        mvarDBFileNumber = mDBFileNumber
        mvarLocalFileName = mLocalFileName
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew

        mIsEditing = False
    End Sub

End Class
