' Holds one visit item's fields (item number, description, price, GST, discount, rebates, total)
' together with audit timestamps, and tracks both a row state and an in-memory edit session. Each
' property setter except Parent's goes through Set or SetNullable, which store a value only when
' it differs, raise PropertyChanged and call RowUpdated. RowUpdated turns a Clean row into
' Modified and marks the edit as dirty. BeginEdit snapshots the fields into the E_ values.
' CancelEdit either raises RemoveMe for a new item that was never ended or restores that snapshot,
' and EndEdit raises EditComplete when something changed.
Imports System.ComponentModel
Imports GPC.Application.Common
Imports GPC.Interfaces

Partial Public Class VisitItem
    Implements INotifyPropertyChanged, IEditableObject, IHDataObject, IVisitItem, GPC.Application.Common.IGPCDataObject

    Public Sub New()

    End Sub

#Region "Base properties"
    ''' <summary>
    ''' Changed only by SetDelete, SetModified, SetAdded, RowUpdated and AcceptChanges; until one of
    ''' these runs, it holds the enum's default value.
    ''' </summary>
    Private _RowState As GPC.Application.Common.ObjectState

    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        _RowState = GPC.Application.Common.ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements GPC.Application.Common.IGPCDataObject.SetModified
        _RowState = GPC.Application.Common.ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements GPC.Application.Common.IGPCDataObject.SetAdded
        _RowState = GPC.Application.Common.ObjectState.Added
    End Sub

    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState Implements GPC.Application.Common.IGPCDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Called after every accepted property change. A Clean row becomes Modified, while Added,
    ''' Modified and Deleted rows keep their state, and the edit dirty flag is always set.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = GPC.Application.Common.ObjectState.Clean Then
            _RowState = GPC.Application.Common.ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub

    ''' <summary>
    ''' Resets only the row state to Clean; the editing flags and the snapshot stay as they are.
    ''' </summary>
    Public Sub AcceptChanges() Implements GPC.Application.Common.IGPCDataObject.AcceptChanges
        _RowState = GPC.Application.Common.ObjectState.Clean
    End Sub

    ''' <summary>
    ''' Compares values through ToString, and the Integer and Decimal fields are never Nothing, so
    ''' those fields always reach that comparison. Example: setting ItemNum from "A1" to "A1" does
    ''' nothing, while "A1" to "A2" stores the value, raises PropertyChanged for ItemNum and calls
    ''' RowUpdated.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' When both are Nothing, nothing has changed, so no event is raised and the row state is
        ' left alone.
        If src Is Nothing AndAlso value Is Nothing Then
            Return
        ElseIf src Is Nothing AndAlso (Not value Is Nothing) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso (Not src Is Nothing) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        Else
            If Not src.ToString() = value.ToString() Then
                src = value
                OnPropertyChanged(propName)
                RowUpdated()
            End If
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

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with Me as sender; changes made through Set and SetNullable,
    ''' including those from RestoreState, all arrive here.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
    End Sub

    Private _Parent As Visit
    ''' <summary>
    ''' A plain back reference to the owning Visit; setting it raises no PropertyChanged and leaves
    ''' RowState alone.
    ''' </summary>
    Public Property Parent() As Visit
        Get
            Return _Parent
        End Get
        Set(ByVal Value As Visit)
            _Parent = Value
        End Set
    End Property

    Public Event RemoveMe As EventHandler Implements GPC.Application.Common.IHDataObject.RemoveMe    'for a "new" object that is cancelled..tell parent to remove me
    Public Event EditComplete As EventHandler Implements GPC.Application.Common.IHDataObject.EditComplete
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Starts True and is cleared only by EndEdit, so until the first EndEdit a CancelEdit raises
    ''' RemoveMe instead of restoring values.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    Private _IsEditableDirty As Boolean

    ''' <summary>
    ''' Because these two are declared Private, they can be reached only through the IHDataObject
    ''' interface.
    ''' </summary>
    Private ReadOnly Property IsEditing() As Boolean Implements GPC.Application.Common.IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    Private ReadOnly Property IsEditableNew() As Boolean Implements GPC.Application.Common.IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' The snapshot is taken only on the first BeginEdit, so nested calls keep the original values
    ''' for CancelEdit.
    ''' </summary>
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not _IsEditing Then
            SaveState()
        End If
        _IsEditing = True
    End Sub

    ''' <summary>
    ''' For a new item that was never ended, RemoveMe is raised and no values are restored;
    ''' otherwise, if an edit is open, the snapshot is put back. The dirty flag is cleared in every
    ''' case.
    ''' </summary>
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            RestoreState()
            _IsEditing = False
        End If
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' EditComplete fires only when some property actually changed since the snapshot, and after
    ''' EndEdit the object no longer counts as new.
    ''' </summary>
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        _IsEditing = False
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    ''' <summary>
    ''' Copies each backing field straight into its E_ counterpart, so taking the snapshot raises no
    ''' events and does not change RowState.
    ''' </summary>
    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_VisitID = _VisitID
        E_ItemNum = _ItemNum
        E_ItemDesc = _ItemDesc
        E_Price = _Price
        E_Gst = _Gst
        E_Total = _Total
        E_Discount = _Discount
        E_MedicareRebate = _MedicareRebate
        E_PrivateRebate = _PrivateRebate
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Restores through the public setters, so each field that differs from the snapshot raises
    ''' PropertyChanged and calls RowUpdated, which turns a Clean row into Modified. The dirty flag
    ''' that those calls set is cleared at the end.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ID = E_ID
        VisitID = E_VisitID
        ItemNum = E_ItemNum
        ItemDesc = E_ItemDesc
        Price = E_Price
        Gst = E_Gst
        Total = E_Total
        Discount = E_Discount
        MedicareRebate = E_MedicareRebate
        PrivateRebate = E_PrivateRebate
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        _IsEditableDirty = False
    End Sub
#End Region

#Region "Properties"

#Region "ID"
    Private _ID As Integer
    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal Value As Integer)
            Me.Set(_ID, Value, "ID")
        End Set
    End Property
#End Region

#Region "Visit Id"
    Private _VisitID As Integer
    Public Property VisitID() As Integer Implements IVisitItem.VisitId
        Get
            Return _VisitID
        End Get
        Set(ByVal value As Integer)
            Me.Set(_VisitID, value, "VisitID")
        End Set
    End Property
#End Region

#Region "ItemNum"
    Private _ItemNum As String
    Public Property ItemNum() As String
        Get
            Return _ItemNum
        End Get
        Set(ByVal Value As String)
            Me.Set(_ItemNum, Value, "ItemNum")
        End Set
    End Property
#End Region

#Region "ItemDesc"
    Private _ItemDesc As String
    Public Property ItemDesc() As String
        Get
            Return _ItemDesc
        End Get
        Set(ByVal Value As String)
            Me.Set(_ItemDesc, Value, "ItemDesc")
        End Set
    End Property
#End Region

#Region "Price"
    Private _Price As Decimal
    Public Property Price() As Decimal
        Get
            Return _Price
        End Get
        Set(ByVal Value As Decimal)
            Me.Set(_Price, Value, "Price")
        End Set
    End Property
#End Region

#Region "Gst"
    Private _Gst As Decimal
    Public Property Gst() As Decimal
        Get
            Return _Gst
        End Get
        Set(ByVal Value As Decimal)
            Me.Set(_Gst, Value, "Gst")
        End Set
    End Property
#End Region

#Region "Total"
    Private _Total As Decimal
    Public Property Total() As Decimal
        Get
            Return _Total
        End Get
        Set(ByVal Value As Decimal)
            Me.Set(_Total, Value, "Total")
        End Set
    End Property
#End Region

#Region "Discount"
    Private _Discount As Decimal
    Public Property Discount() As Decimal
        Get
            Return _Discount
        End Get
        Set(ByVal Value As Decimal)
            Me.Set(_Discount, Value, "Discount")
        End Set
    End Property
#End Region

#Region "Balance"
    ''' <summary>
    ''' Computed on each read and never stored, so no PropertyChanged is ever raised for it.
    ''' Example: Total 100, MedicareRebate 40 and PrivateRebate 25 give a Balance of 35.
    ''' </summary>
    Public ReadOnly Property Balance() As Decimal Implements IVisitItem.Balance
        Get
            Return Total - MedicareRebate - PrivateRebate
        End Get
    End Property
#End Region

#Region "MedicareRebate"
    Private _MedicareRebate As Decimal
    Public Property MedicareRebate() As Decimal
        Get
            Return _MedicareRebate
        End Get
        Set(ByVal Value As Decimal)
            Me.Set(_MedicareRebate, Value, "MedicareRebate")
        End Set
    End Property
#End Region

#Region "Private Rebate"
    Private _PrivateRebate As Decimal
    Public Property PrivateRebate() As Decimal
        Get
            Return _PrivateRebate
        End Get
        Set(ByVal Value As Decimal)
            Me.Set(_PrivateRebate, Value, "PrivateRebate")
        End Set
    End Property
#End Region

#Region "LastUpdatedByCode"
    Private _LastUpdatedByCode As String
    Public Property LastUpdatedByCode() As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal Value As String)
            Me.Set(_LastUpdatedByCode, Value, "LastUpdatedByCode")
        End Set
    End Property
#End Region

#Region "CreatedTimestamp"
    ''' <summary>
    ''' Uses SetNullable, so going from Nothing to a value, or from a value back to Nothing, counts
    ''' as a change.
    ''' </summary>
    Private _CreatedTimestamp As Nullable(Of DateTime)
    Public Property CreatedTimestamp() As Nullable(Of DateTime)
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_CreatedTimestamp, Value, "CreatedTimestamp")
        End Set
    End Property
#End Region

#Region "LastUpdatedTimestamp"
    Private _LastUpdatedTimestamp As Nullable(Of DateTime)
    Public Property LastUpdatedTimestamp() As Nullable(Of DateTime)
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_LastUpdatedTimestamp, Value, "LastUpdatedTimestamp")
        End Set
    End Property
#End Region

#End Region

#Region "Saved Values"
    ''' <summary>
    ''' Snapshot written by SaveState on the first BeginEdit and read back by RestoreState on
    ''' CancelEdit; Parent and the row state are not part of it.
    ''' </summary>
    Private E_ID As Integer
    Private E_VisitID As Integer
    Private E_ItemNum As String
    Private E_ItemDesc As String
    Private E_Price As Decimal
    Private E_Gst As Decimal
    Private E_Total As Decimal
    Private E_Discount As Decimal
    Private E_MedicareRebate As Decimal
    Private E_PrivateRebate As Decimal
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As Nullable(Of DateTime)
    Private E_LastUpdatedTimestamp As Nullable(Of DateTime)

#End Region

End Class
