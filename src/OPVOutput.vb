' Holds one patient's status record (ID, name, Medicare card and reference numbers, Medicare and
' fund status codes with text, last updater, timestamps) as a bindable object that tracks its own
' changes. Every property setter goes through [Set] or SetNullable, which store the value only
' when it differs, raise PropertyChanged and call RowUpdated. RowUpdated moves RowState from
' Unchanged to Modified and marks the object dirty. The IEditableObject methods snapshot the
' fields into the E_ copies on BeginEdit, put them back on CancelEdit, and raise EditComplete on
' EndEdit only if something changed in between.
Imports System.ComponentModel
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces

Partial Public Class OPVOutput
    Implements INotifyPropertyChanged, IEditableObject, IHDataObject, GPC.HIC.Interfaces.IOPVOutput, GPC.Application.Common.IGPCDataObject


    Public Sub New()
        ' A new object counts as unsaved, so CancelEdit raises RemoveMe for it instead of
        ' restoring fields; only EndEdit clears this flag.
        _IsEditableNew = True
    End Sub

    Dim _RowState As ObjectState

    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub
    Public Sub SetModified() Implements GPC.Application.Common.IGPCDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub
    Public Sub SetAdded() Implements GPC.Application.Common.IGPCDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub
    Public ReadOnly Property RowState() As ObjectState Implements GPC.Application.Common.IGPCDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property
    ''' <summary>
    ''' Called by both setter helpers after a real change. Only Unchanged becomes Modified; Added
    ''' and Deleted are kept, so a new or deleted row keeps that state when edited. The dirty flag
    ''' is set whether or not an edit is open, which is why SaveState clears it.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = ObjectState.Unchanged Then
            _RowState = ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub
    Public Sub AcceptChanges() Implements GPC.Application.Common.IGPCDataObject.AcceptChanges
        _RowState = ObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' Compares by ToString text once both sides are non-null, so for Int32 fields setting 3 over 3
    ''' does nothing, while 3 to 4 stores, notifies and marks the row. For strings, Nothing to ""
    ''' counts as a change because only one side is Nothing.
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
        ElseIf Not src.ToString() = value.ToString() Then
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
        ' Nullable.Equals treats two empty values as equal and an empty value against a date as
        ' different, so setting Nothing over Nothing raises nothing.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Dim _ID As String
    Dim _CurrentPatientFirstName As String
    Dim _CurrentPatientMedicareCardNum As String
    Dim _CurrentPatientMedicareRefNum As String
    Dim _MedicareStatus As Int32
    Dim _MedicareStatusText As String
    Dim _FundStatus As Int32
    Dim _FundStatusText As String
    Dim _LastUpdatedByCode As String
    Dim _CreatedTimestamp As Nullable(Of DateTime)
    Dim _LastUpdatedTimestamp As Nullable(Of DateTime)

    ''' <summary>
    ''' Overridable so a derived class can react to each property change; it runs before RowUpdated
    ''' in both setter helpers.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property ID() As String Implements IOPVOutput.ID
        Get
            Return _ID
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._ID, value, "ID")
        End Set
    End Property
    Public Property CurrentPatientFirstName() As String Implements IOPVOutput.CurrentPatientFirstName
        Get
            Return _CurrentPatientFirstName
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._CurrentPatientFirstName, value, "CurrentPatientFirstName")
        End Set
    End Property
    Public Property CurrentPatientMedicareCardNum() As String Implements IOPVOutput.CurrentPatientMedicareCardNum
        Get
            Return _CurrentPatientMedicareCardNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._CurrentPatientMedicareCardNum, value, "CurrentPatientMedicareCardNum")
        End Set
    End Property
    Public Property CurrentPatientMedicareRefNum() As String Implements IOPVOutput.CurrentPatientMedicareRefNum
        Get
            Return _CurrentPatientMedicareRefNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._CurrentPatientMedicareRefNum, value, "CurrentPatientMedicareRefNum")
        End Set
    End Property
    Public Property MedicareStatus() As Int32 Implements IOPVOutput.MedicareStatus
        Get
            Return _MedicareStatus
        End Get
        Set(ByVal value As Int32)
            [Set](Of Int32)(Me._MedicareStatus, value, "MedicareStatus")
        End Set
    End Property
    Public Property MedicareStatusText() As String Implements IOPVOutput.MedicareStatusText
        Get
            Return _MedicareStatusText
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._MedicareStatusText, value, "MedicareStatusText")
        End Set
    End Property
    Public Property FundStatus() As Int32 Implements IOPVOutput.FundStatus
        Get
            Return _FundStatus
        End Get
        Set(ByVal value As Int32)
            [Set](Of Int32)(Me._FundStatus, value, "FundStatus")
        End Set
    End Property
    Public Property FundStatusText() As String Implements IOPVOutput.FundStatusText
        Get
            Return _FundStatusText
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._FundStatusText, value, "FundStatusText")
        End Set
    End Property
    Public Property LastUpdatedByCode() As String Implements IOPVOutput.LastUpdatedByCode
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(Me._LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property
    Public Property CreatedTimestamp() As Nullable(Of DateTime) Implements IOPVOutput.CreatedTimestamp
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            SetNullable(Of DateTime)(Me._CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property
    Public Property LastUpdatedTimestamp() As Nullable(Of DateTime) Implements IOPVOutput.LastUpdatedTimestamp
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            SetNullable(Of DateTime)(Me._LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

#Region " Editable Transaction "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe
    Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete

    Private _IsEditing As Boolean
    Private _IsEditableNew As Boolean
    Private _IsEditableDirty As Boolean


    ''' <summary>
    ''' Private but implementing the interface member, so it is reachable only through an
    ''' IHDataObject reference.
    ''' </summary>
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

    Public Sub BeginEdit() Implements IEditableObject.BeginEdit

        ' Nested BeginEdit calls keep the first snapshot, so CancelEdit returns to the state
        ' before the outermost BeginEdit.
        If Not _IsEditing Then
            SaveState()
        End If
        _IsEditing = True

    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit

        ' For an object never ended with EndEdit, fields are not restored and _IsEditing is left
        ' as it was; RemoveMe is raised so a handler can discard it.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            If _IsEditing Then
                RestoreState()
                _IsEditing = False
            End If
        End If

        ' Cleared on every path, so a later EndEdit does not raise EditComplete for the cancelled
        ' changes.
        _IsEditableDirty = False

    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit

        _IsEditing = False

        ' EditComplete fires only if a setter changed a value since the last SaveState, CancelEdit
        ' or EndEdit. Example: BeginEdit, set FundStatus 1 to 2, EndEdit raises it; setting 1 over
        ' 1 does not. A change made without BeginEdit also makes EndEdit raise it.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        ' After the first EndEdit the object is treated as existing, so later cancels restore
        ' fields instead of raising RemoveMe.
        _IsEditableNew = False

    End Sub

    ''' <summary>
    ''' Snapshot copies filled by SaveState and read by RestoreState; they hold meaningful values
    ''' only after a BeginEdit.
    ''' </summary>
    Dim E_ID As String
    Dim E_CurrentPatientFirstName As String
    Dim E_CurrentPatientMedicareCardNum As String
    Dim E_CurrentPatientMedicareRefNum As String
    Dim E_MedicareStatus As Int32
    Dim E_MedicareStatusText As String
    Dim E_FundStatus As Int32
    Dim E_FundStatusText As String
    Dim E_LastUpdatedByCode As String
    Dim E_CreatedTimestamp As Nullable(Of DateTime)
    Dim E_LastUpdatedTimestamp As Nullable(Of DateTime)

    Protected Overridable Sub SaveState()

        E_ID = _ID
        E_CurrentPatientFirstName = _CurrentPatientFirstName
        E_CurrentPatientMedicareCardNum = _CurrentPatientMedicareCardNum
        E_CurrentPatientMedicareRefNum = _CurrentPatientMedicareRefNum
        E_MedicareStatus = _MedicareStatus
        E_MedicareStatusText = _MedicareStatusText
        E_FundStatus = _FundStatus
        E_FundStatusText = _FundStatusText
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp

        ' Starts the edit clean, so changes made before BeginEdit do not make EndEdit raise
        ' EditComplete.
        _IsEditableDirty = False

    End Sub

    ''' <summary>
    ''' Restores through the public setters rather than the fields, so bound listeners get
    ''' PropertyChanged for every field that differs from the snapshot. Each such setter also calls
    ''' RowUpdated.
    ''' </summary>
    Protected Overridable Sub RestoreState()

        ID = E_ID
        CurrentPatientFirstName = E_CurrentPatientFirstName
        CurrentPatientMedicareCardNum = E_CurrentPatientMedicareCardNum
        CurrentPatientMedicareRefNum = E_CurrentPatientMedicareRefNum
        MedicareStatus = E_MedicareStatus
        MedicareStatusText = E_MedicareStatusText
        FundStatus = E_FundStatus
        FundStatusText = E_FundStatusText
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp

        ' Needed because the setters above set the dirty flag while restoring. Without this reset,
        ' EndEdit would report the restore as a completed edit.
        _IsEditableDirty = False

    End Sub

#End Region


End Class
