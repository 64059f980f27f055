' Holds one PCEHR draft document row with its staff details and supports editing it through
' IEditableObject with a backup-and-restore cycle. Property setters go through [Set] or
' SetNullable, which store a value only when it differs, raise PropertyChanged and call RowUpdated
' to move RowState from UnChanged to Modified and mark the edit dirty. BeginEdit snapshots the
' editable fields via SaveState. CancelEdit either asks the container to remove a never-committed
' object or restores the snapshot via RestoreState, and EndEdit raises EditComplete only when
' something changed. The database layer reads RowState to decide whether to insert, update or skip
' the row.
Imports System.ComponentModel
Imports GPC.Application.Common

Partial Public Class PCEHRDraft
    Implements INotifyPropertyChanged, IEditableObject, IHDataObject, GPC.Interfaces.IPCEHRDraft

    ''' <summary>
    ''' Backing fields for the editable properties; the Nullable ones use Nothing for a missing
    ''' value and are compared with Nullable.Equals in SetNullable.
    ''' </summary>
    Private _ID As System.Nullable(Of Integer)
    Private _PatientID As System.Nullable(Of Integer)
    Private _StaffID As System.Nullable(Of Integer)
    Private _AppointmentID As System.Nullable(Of Integer)
    Private _CreateDate As System.Nullable(Of Date)
    Private _CreateTime As System.Nullable(Of Date)
    Private _DocType As GPC.Interfaces.EPCEHRDocType
    Private _DataSet As String
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As System.Nullable(Of Date)
    Private _LastUpdatedTimestamp As System.Nullable(Of Date)
    ''' <summary>
    ''' The staff display fields are set directly by their properties, so they raise no
    ''' PropertyChanged, do not touch RowState and are not part of the edit backups.
    ''' </summary>
    Private _StaffCode As String
    Private _StaffFName As String
    Private _StaffLName As String
    ' Editor state variables for restore points in the editing process
    ' corresponds to each property that can be edited in the class.
    Private E_ID As System.Nullable(Of Integer)
    Private E_PatientID As System.Nullable(Of Integer)
    Private E_StaffID As System.Nullable(Of Integer)
    Private E_AppointmentID As System.Nullable(Of Integer)
    Private E_CreateDate As System.Nullable(Of Date)
    Private E_CreateTime As System.Nullable(Of Date)
    Private E_DocType As GPC.Interfaces.EPCEHRDocType
    Private E_DataSet As String
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As System.Nullable(Of Date)
    Private E_LastUpdatedTimestamp As System.Nullable(Of Date)

    Private _RowState As GPC.Application.Common.ObjectState
    Public Sub SetDelete() Implements GPC.Interfaces.IPCEHRDraft.SetDelete
        _RowState = GPC.Application.Common.ObjectState.Deleted
    End Sub
    Public Sub SetModified() Implements GPC.Interfaces.IPCEHRDraft.SetModified
        _RowState = GPC.Application.Common.ObjectState.Modified
    End Sub
    Public Sub SetAdded() Implements GPC.Interfaces.IPCEHRDraft.SetAdded
        _RowState = GPC.Application.Common.ObjectState.Added
    End Sub
    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState Implements GPC.Interfaces.IPCEHRDraft.RowState
        Get
            Return _RowState
        End Get
    End Property


    ''' <summary>
    ''' Only an UnChanged row becomes Modified; an Added or Deleted row keeps its state, so a new
    ''' draft is still inserted after later edits.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = GPC.Application.Common.ObjectState.UnChanged Then _RowState = GPC.Application.Common.ObjectState.Modified
        _IsEditableDirty = True
    End Sub

    Public Sub AcceptChanges() Implements GPC.Interfaces.IPCEHRDraft.AcceptChanges
        _RowState = GPC.Application.Common.ObjectState.UnChanged
    End Sub

    ''' <summary>
    ''' Generic setter for reference and enum fields. Is Nothing is always False for a value type
    ''' such as the DocType enum, so enums reach only the ToString branch. For strings, Nothing to
    ''' "" counts as a change, while "abc" to an equal "abc" raises nothing.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        If src Is Nothing AndAlso value Is Nothing Then
            Return
        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString() <> value.ToString() Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' Nullable.Equals treats two empty values as equal and compares the values otherwise: 5 to
        ' 5 is no change, and Nothing to 0 is a change.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property ID() As System.Nullable(Of Integer) Implements GPC.Interfaces.IPCEHRDraft.ID
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(_ID, value, "ID")
        End Set
    End Property
    Public Property PatientID() As System.Nullable(Of Integer) Implements GPC.Interfaces.IPCEHRDraft.PatientID
        Get
            Return _PatientID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(_PatientID, value, "PatientID")
        End Set
    End Property
    Public Property StaffID() As System.Nullable(Of Integer) Implements GPC.Interfaces.IPCEHRDraft.StaffID
        Get
            Return _StaffID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(_StaffID, value, "StaffID")
        End Set
    End Property
    Public Property AppointmentID() As System.Nullable(Of Integer) Implements GPC.Interfaces.IPCEHRDraft.AppointmentID
        Get
            Return _AppointmentID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(_AppointmentID, value, "AppointmentID")
        End Set
    End Property
    Public Property CreateDate() As System.Nullable(Of Date) Implements GPC.Interfaces.IPCEHRDraft.CreateDate
        Get
            Return _CreateDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_CreateDate, value, "CreateDate")
        End Set
    End Property
    Public Property CreateTime() As System.Nullable(Of Date) Implements GPC.Interfaces.IPCEHRDraft.CreateTime
        Get
            Return _CreateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_CreateTime, value, "CreateTime")
        End Set
    End Property
    Public Property DocType() As GPC.Interfaces.EPCEHRDocType Implements GPC.Interfaces.IPCEHRDraft.DocType
        Get
            Return _DocType
        End Get
        Set(ByVal value As GPC.Interfaces.EPCEHRDocType)
            [Set](_DocType, value, "DocType")
        End Set
    End Property
    ''' <summary>
    ''' Any DocType other than the two named ones yields Nothing rather than an empty string.
    ''' </summary>
    Public ReadOnly Property DocTypeStr() As String Implements GPC.Interfaces.IPCEHRDraft.DocTypeStr
        Get
            If DocType = GPC.Interfaces.EPCEHRDocType.EventSummary Then Return "Event Summary"
            If DocType = GPC.Interfaces.EPCEHRDocType.SharedHealthSummary Then Return "Shared Health Summary"
            Return Nothing
        End Get
    End Property
    Public Property DataSet() As String Implements GPC.Interfaces.IPCEHRDraft.DataSet
        Get
            Return _DataSet
        End Get
        Set(ByVal value As String)
            [Set](_DataSet, value, "DataSet")
        End Set
    End Property
    Public Property StaffCode() As String Implements GPC.Interfaces.IPCEHRDraft.StaffCode
        Get
            Return _StaffCode
        End Get
        Set(ByVal value As String)
            _StaffCode = value
        End Set
    End Property
    Public Property StaffFName() As String Implements GPC.Interfaces.IPCEHRDraft.StaffFName
        Get
            Return _StaffFName
        End Get
        Set(ByVal value As String)
            _StaffFName = value
        End Set
    End Property
    Public Property StaffLName() As String Implements GPC.Interfaces.IPCEHRDraft.StaffLName
        Get
            Return _StaffLName
        End Get
        Set(ByVal value As String)
            _StaffLName = value
        End Set
    End Property
    Public ReadOnly Property StaffName() As String Implements GPC.Interfaces.IPCEHRDraft.StaffName
        Get
            ' Last name upper-cased, then first name in proper case; for example "lee" and "ann
            ' marie" give "LEE Ann Marie".
            Return UCase(StaffLName) & " " & StrConv(StaffFName, vbProperCase)
        End Get
    End Property

    'Defines the propertyChanged event that will propagate
    'property changed notifications
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ' Notifies the containing collection that a new object is cancelled.
    Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe

    'Defines the Edit complete handler
    Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete

    'Whether currently Editing or not.
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Starts True so that a fresh object cancelled during its first edit is removed rather than
    ''' restored; EndEdit clears it.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    Private _IsEditableDirty As Boolean

    Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property
    Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    'Begin Edit
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A second BeginEdit while already editing keeps the first snapshot, so CancelEdit returns
        ' to the state from before the outermost BeginEdit.
        If Not _IsEditing Then
            SaveState()
            'create all backups
        End If
        _IsEditing = True
    End Sub

    'Cancel Edit
    'Discard changes for this object
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' A never-committed object is not restored; instead the container is asked via RemoveMe to
        ' drop it, and _IsEditing is left as is in that branch.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, System.EventArgs.Empty)
        Else
            'restore from backups
            If _IsEditing Then
                RestoreState()
                _IsEditing = False
            End If
        End If
        _IsEditableDirty = False
    End Sub
    'End Edit
    'Commit all changes for this object
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        _IsEditing = False
        ' EditComplete fires only if a setter reported a change since the last SaveState; EndEdit
        ' without BeginEdit still clears the new flag.
        If _IsEditableDirty Then RaiseEvent EditComplete(Me, System.EventArgs.Empty)
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    ''' <summary>
    ''' Backs up the eight editable properties plus the last-updated code and timestamps; the staff
    ''' display fields are not saved.
    ''' </summary>
    Protected Overridable Sub SaveState()
        'Implement a save of currently editable properties in property backup variables
        E_ID = _ID
        E_PatientID = _PatientID
        E_StaffID = _StaffID
        E_AppointmentID = _AppointmentID
        E_CreateDate = _CreateDate
        E_CreateTime = _CreateTime
        E_DocType = _DocType
        E_DataSet = _DataSet
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp

        'state data is now unedited again.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Restores through the public setters, so each differing value raises PropertyChanged and
    ''' RowUpdated, which can turn an UnChanged row into Modified. Only eight fields are written
    ''' back; the backed-up last-updated code and timestamps are not.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        'Implement a restore from backup variables
        ID = E_ID
        PatientID = E_PatientID
        StaffID = E_StaffID
        AppointmentID = E_AppointmentID
        CreateDate = E_CreateDate
        CreateTime = E_CreateTime
        DocType = E_DocType
        DataSet = E_DataSet

        'restore is always from clean state
        _IsEditableDirty = False
    End Sub

End Class
