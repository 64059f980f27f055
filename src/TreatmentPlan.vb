' Represents a treatment plan as a data object that tracks its own changes for binding and saving.
' Every property write goes through [Set] or SetNullable, which raise PropertyChanged and call
' RowUpdated only when the value really changes. RowUpdated then moves RowState and flags the
' current edit as dirty. For IEditableObject, BeginEdit takes a snapshot of the fields, CancelEdit
' writes it back through the setters, and EndEdit raises EditComplete when something changed. The
' plan also owns a list of visits, exposed both untyped and typed.
Imports GPC.Application.Common
Imports System.ComponentModel

Partial Public Class TreatmentPlan : Implements INotifyPropertyChanged, IEditableObject, IHDataObject, GPC.Interfaces.ITreatmentPlan

    'Fields
    Private _ID As Integer
    Private _PatientID As Integer
    Private _Name As String
    Private _CreateDate As System.Nullable(Of Date)
    Private _Deleted As Boolean

    'List Assignment
    Private _Visits As New GPC.Application.Common.HList(Of Visit)

    'Edit Variables
    Dim E_ID As Integer
    Dim E_PatientID As Integer
    Dim E_Name As String
    Dim E_CreateDate As System.Nullable(Of Date)
    Dim E_Deleted As Boolean

    'Status Variables
    Private _RowState As ObjectState

    Public Sub SetDelete() Implements IHDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Public ReadOnly Property RowState() As ObjectState Implements IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Added and Deleted states are kept, and only UnChanged becomes Modified. The dirty flag is
    ''' what lets EndEdit decide whether to raise EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = ObjectState.UnChanged Then
            _RowState = ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub

    Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges
        _RowState = ObjectState.UnChanged
    End Sub

    'Property Set Template - Non Nullable and Nullable Generic Routines
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Compares by ToString, so Integer 5 to 5 raises nothing while False to True does. For
        ' value types the Is Nothing tests are False, so only the text comparison applies. A
        ' Nothing string replaced by an empty one counts as a change.
        If src Is Nothing AndAlso value Is Nothing Then
            Exit Sub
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
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal Value As Integer)
            Me.Set(_ID, Value, "ID")
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return _PatientID
        End Get
        Set(ByVal Value As Integer)
            Me.Set(_PatientID, Value, "PatientID")
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            Me.Set(_Name, Value, "Name")
        End Set
    End Property

    Public ReadOnly Property GridName() As String
        Get
            ' When Name is Nothing the concatenation yields just the prefix.
            Return "Treatment: " & Me.Name
        End Get
    End Property

    Public Property CreateDate() As System.Nullable(Of Date)

        Get
            Return _CreateDate
        End Get
        Set(ByVal Value As System.Nullable(Of Date))
            Me.SetNullable(_CreateDate, Value, "CreateDate")
        End Set
    End Property

    Public Property Deleted() As Boolean
        Get
            Return _Deleted
        End Get
        Set(ByVal Value As Boolean)
            Me.Set(_Deleted, Value, "Deleted")
        End Set
    End Property

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Public Event RemoveMe(ByVal sender As Object, ByVal e As EventArgs) Implements IHDataObject.RemoveMe
    Public Event EditComplete(ByVal sender As Object, ByVal e As EventArgs) Implements IHDataObject.EditComplete

    'Ihdataobject variables
    Dim _IsEditing As Boolean
    ''' <summary>
    ''' Starts True, so a plan that is cancelled before any EndEdit asks its owner to remove it
    ''' instead of restoring its fields.
    ''' </summary>
    Dim _IsEditableNew As Boolean = True
    Dim _IsEditableDirty As Boolean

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
        ' Nested BeginEdit calls keep the first snapshot.
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' For a plan that was never committed, only RemoveMe is raised; the fields are not
        ' restored and the editing flag is left as it is.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            ' RestoreState runs through the property setters, so each restored difference raises
            ' PropertyChanged and RowUpdated, and RowState stays Modified after a cancel.
            RestoreState()
            _IsEditing = False
        End If
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        _IsEditing = False
        ' EditComplete fires only if a setter changed something since the last snapshot. Clearing
        ' the new flag means later cancels restore the fields rather than raise RemoveMe.
        If _IsEditableDirty Then RaiseEvent EditComplete(Me, EventArgs.Empty)
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_PatientID = _PatientID
        E_Name = _Name
        E_CreateDate = _CreateDate
        E_Deleted = _Deleted
        ' Resets the dirty flag so that only changes made after this snapshot count.
        _IsEditableDirty = False
    End Sub

    Protected Overridable Sub RestoreState()
        Me.ID = E_ID
        Me.PatientID = E_PatientID
        Me.Name = E_Name
        Me.CreateDate = E_CreateDate
        Me.Deleted = E_Deleted
        ' Needed because the setters above have just set the flag again through RowUpdated.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Visits and VisitsList return the same list instance: one untyped for the interface, one
    ''' typed.
    ''' </summary>
    Public ReadOnly Property Visits() As System.Collections.IList Implements GPC.Interfaces.ITreatmentPlan.Visits
        Get
            Return _Visits
        End Get
    End Property

    Public ReadOnly Property VisitsList() As GPC.Application.Common.HList(Of AllDataObjects.Visit)
        Get
            Return _Visits
        End Get
    End Property

    Dim _VisitsDirty As Boolean
    ''' <summary>
    ''' A plain flag; no setter or edit method in this class changes it.
    ''' </summary>
    Public Property VisitsDirty() As Boolean
        Get
            Return _VisitsDirty
        End Get
        Set(ByVal value As Boolean)
            _VisitsDirty = value
        End Set
    End Property

End Class
