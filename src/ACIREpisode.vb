' Holds one vaccine record with change tracking and undo for data binding. Each field exists
' twice: the current value behind a property, and an E_ snapshot that BeginEdit takes. Every
' property setter goes through [Set] or SetNullable, so only a real change raises PropertyChanged
' and calls RowUpdated, which sets the edit-dirty flag and moves an Unchanged RowState to
' Modified. The expected order is BeginEdit, then setters, then EndEdit or CancelEdit.
' AcceptChanges resets RowState once the record has been loaded or saved.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports GPC.HIC.Interfaces
Imports GPC.Application.Common

''' <summary>
''' One vaccine given in an immunisation-register encounter (ACIR_EPISODE row): the vaccine, its
''' dose and batch. Held by ACIREncounter.Episodes; ACIREpisodeDBLayer loads and stores it.
''' </summary>
Partial Public Class ACIREpisode
    Implements INotifyPropertyChanged
    Implements IEditableObject
    Implements IHDataObject
    Implements IGPCDataObject

    Private _ID As Integer?
    Private _EncounterID As Integer?
    Private _VaccineCode As String
    Private _VaccineDose As Integer?
    Private _VaccineBatch As String
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Date?
    Private _LastUpdatedTimestamp As Date?

    ''' <summary>
    ''' Snapshot fields, written only by SaveState and read only by RestoreState.
    ''' </summary>
    Private E_ID As Integer?
    Private E_EncounterID As Integer?
    Private E_VaccineCode As String
    Private E_VaccineDose As Integer?
    Private E_VaccineBatch As String
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As Date?
    Private E_LastUpdatedTimestamp As Date?

    ''' <summary>
    ''' ACIREpisodeDBLayer.Save picks insert, update or delete from this value and skips any other
    ''' state.
    ''' </summary>
    Private _RowState As ObjectState

    Public Sub SetDelete() Implements IHDataObject.SetDelete
        ' Overrides every prior state, Added included; Save then deletes only if ID has a value,
        ' so an Added row that is marked deleted before it is ever inserted writes nothing.
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Public ReadOnly Property RowState As ObjectState Implements IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Writable counterpart of RowState over the same field, for serialisation.
    ''' </summary>
    Public Property RowStateWCF As ObjectState
        Get
            Return _RowState
        End Get
        Set(value As ObjectState)
            _RowState = value
        End Set
    End Property

    Protected Sub RowUpdated()
        ' Only Unchanged moves to Modified; Added and Deleted are kept.
        If _RowState = ObjectState.Unchanged Then _RowState = ObjectState.Modified
        ' Set for Added and Deleted rows too, so EndEdit still raises EditComplete for them.
        _IsEditableDirty = True
    End Sub

    Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges
        ' Setters run during a load mark the row Modified, which is why SetData calls this
        ' afterwards; the edit flags are left alone.
        _RowState = ObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' Stores value and, only when it differs from the current field (compared by ToString; two
    ''' Nothings are equal), raises PropertyChanged and marks the row updated.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Both are Nothing, so nothing changes and no event is raised.
        If src Is Nothing AndAlso value Is Nothing Then
        ElseIf src Is Nothing AndAlso Not value Is Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso Not src Is Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString <> value.ToString Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' A Nullable without a value equals only another without a value; for example, 5 compared
        ' with Nothing is a change, and Nothing compared with Nothing is not.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property ID As Integer?
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer?)
            ' ID goes through the same tracking as the data fields, so assigning the key returned
            ' by an insert marks the row updated until AcceptChanges.
            SetNullable(_ID, value, "ID")
        End Set
    End Property

    ''' <summary>
    ''' The encounter (ACIR_ENCOUNTER row) the episode belongs to.
    ''' </summary>
    Public Property EncounterID As Integer?
        Get
            Return _EncounterID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_EncounterID, value, "EncounterID")
        End Set
    End Property

    Public Property VaccineCode As String
        Get
            Return _VaccineCode
        End Get
        Set(ByVal value As String)
            [Set](_VaccineCode, value, "VaccineCode")
        End Set
    End Property

    Public Property VaccineDose As Integer?
        Get
            Return _VaccineDose
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_VaccineDose, value, "VaccineDose")
        End Set
    End Property

    Public Property VaccineBatch As String
        Get
            Return _VaccineBatch
        End Get
        Set(ByVal value As String)
            [Set](_VaccineBatch, value, "VaccineBatch")
        End Set
    End Property

    Public Property LastUpdatedByCode As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property

    Public Property CreatedTimestamp As Date?
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As Date?)
            SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property

    Public Property LastUpdatedTimestamp As Date?
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As Date?)
            SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised by CancelEdit while the object is still new; the owner takes it out of its list.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements IEditableDataObject.RemoveMe

    Public Event EditComplete As EventHandler Implements IEditableDataObject.EditComplete

    Private _IsEditing As Boolean
    <IgnoreDataMember()> _
    Public ReadOnly Property IsEditing As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    ''' <summary>
    ''' Starts True, so the object counts as new until its first EndEdit; a CancelEdit before then
    ''' raises RemoveMe instead of restoring.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    <IgnoreDataMember()> _
    Public ReadOnly Property IsEditableNew As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' Set by RowUpdated and cleared by SaveState, RestoreState, CancelEdit and EndEdit; it alone
    ''' decides whether EndEdit raises EditComplete.
    ''' </summary>
    Private _IsEditableDirty As Boolean

    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A nested BeginEdit keeps the first snapshot, so CancelEdit reverts to the values from
        ' before the first BeginEdit.
        If Not _IsEditing Then
            SaveState()
        End If
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If _IsEditableNew Then
            ' Never confirmed by EndEdit: the owner drops it.
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            If _IsEditing Then
                ' RowState is not reverted: an Unchanged row that was edited and then cancelled
                ' stays Modified.
                RestoreState()
                _IsEditing = False
            End If
        End If
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        _IsEditing = False
        ' For example, BeginEdit followed by setting VaccineDose from 2 to 2 leaves the flag
        ' clear, so no EditComplete is raised.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        ' From here on, CancelEdit restores the snapshot instead of asking the owner to drop the
        ' object.
        _IsEditableNew = False
    End Sub

    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_EncounterID = _EncounterID
        E_VaccineCode = _VaccineCode
        E_VaccineDose = _VaccineDose
        E_VaccineBatch = _VaccineBatch
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        ' Clearing this means dirtiness is measured from the moment the snapshot is taken.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Writes the snapshot back through the setters, so reverted fields raise PropertyChanged.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ID = E_ID
        EncounterID = E_EncounterID
        VaccineCode = E_VaccineCode
        VaccineDose = E_VaccineDose
        VaccineBatch = E_VaccineBatch
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        ' The setters above set the dirty flag through RowUpdated whenever a value reverts, so it
        ' is cleared again here.
        _IsEditableDirty = False
    End Sub


    Public Sub New()

    End Sub
End Class
