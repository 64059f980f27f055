' Holds one claim detail line as an editable, change-tracked object. Each tracked property setter
' goes through Set or SetNullable, which store a differing value, raise PropertyChanged and call
' RowUpdated to move RowState from Unchanged to Modified and mark the edit dirty. BeginEdit copies
' the tracked fields into the E_ snapshot. CancelEdit either restores that snapshot or, for an
' object that has never finished an edit, raises RemoveMe. EndEdit raises EditComplete only when
' something changed, and RowState is otherwise set directly by SetAdded, SetModified, SetDelete
' and AcceptChanges.
Imports System.ComponentModel
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces

Partial Public Class HicapClaimDetail
	Implements INotifyPropertyChanged, IEditableObject, IHDataObject, GPC.HIC.Interfaces.IHiCapClaimDetail, GPC.Application.Common.IGPCDataObject

	Private _ID As Nullable(Of Integer) 
	Private _ClaimID As Nullable(Of Integer) 
	Private _VoucherID As Nullable(Of Integer) 
	Private _ServiceID As Nullable(Of Integer) 
	Private _PatientID As String 
	Private _ItemNum As String 
	Private _BodyPartNum As String 
	Private _DateOfService As String 
	Private _ClaimAmount As Decimal 
	Private _BenefitAmount As Decimal 
	Private _ResponseCode As String 
	Private _LastUpdatedByCode As String 
	Private _CreatedTimestamp As Nullable(Of DateTime) 
	Private _LastUpdatedTimestamp As Nullable(Of DateTime) 
	''' <summary>
	''' The E_ fields are the snapshot taken by SaveState at the start of an edit and written back
	''' by RestoreState; each mirrors the tracked field of the same name.
	''' </summary>
	Private E_ID As Nullable(Of Integer)
    Private E_ClaimID As Nullable(Of Integer)
    Private E_VoucherID As Nullable(Of Integer)
    Private E_ServiceID As Nullable(Of Integer)
    Private E_PatientID As String
    Private E_ItemNum As String
    Private E_BodyPartNum As String
    Private E_DateOfService As String
    Private E_ClaimAmount As Decimal
    Private E_BenefitAmount As Decimal
    Private E_ResponseCode As String
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As Nullable(Of DateTime)
    Private E_LastUpdatedTimestamp As Nullable(Of DateTime)
	''' <summary>
	''' Changed only by the Set methods, AcceptChanges and RowUpdated; property setters never
	''' produce Added or Deleted.
	''' </summary>
	Private _RowState As ObjectState
	Public Event PropertyChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
	Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe
	Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete
	Public Sub SetDelete() Implements IHDataObject.SetDelete
		_RowState = ObjectState.Deleted
	End Sub
	Public Sub SetModified() Implements IHDataObject.SetModified
		_RowState = ObjectState.Modified
	End Sub
	Public Sub SetAdded() Implements IHDataObject.SetAdded
		_RowState = ObjectState.Added
	End Sub
	ReadOnly Property RowState() As ObjectState Implements IHDataObject.RowState
		Get
			Return _RowState
		End Get
	End Property

	''' <summary>
	''' Called after every real property change. An Unchanged row becomes Modified, while Added and
	''' Deleted rows keep their state, so a pending insert or delete is not turned into an update.
	''' </summary>
	Protected Sub RowUpdated()
		If _RowState = ObjectState.Unchanged Then
			_RowState = ObjectState.Modified
		End If
		_IsEditableDirty = True
	End Sub
	''' <summary>
	''' Resets RowState to Unchanged without touching the field values or the edit snapshot.
	''' </summary>
	Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges
		_RowState = ObjectState.Unchanged
	End Sub

	''' <summary>
	''' Generic setter for reference fields and non-Nullable fields. Nothing to Nothing is no
	''' change, and a switch to or from Nothing is always a change. Otherwise values are compared by
	''' ToString, so for a Decimal, 10.5 set to 10.50 counts as a change because "10.5" and "10.50"
	''' differ.
	''' </summary>
	Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
		If src Is Nothing AndAlso value Is Nothing Then
			'nothing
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
	''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
	''' (a value against Nothing, or two different values), raises the same notifications.
	''' </summary>
	Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
		' Nullable.Equals treats two empty values as equal and an empty value against any value as
		' different, so Nothing to 0 raises the change.
		If Not Nullable.Equals(src, value) Then
			src = value
			OnPropertyChanged(propName)
			RowUpdated()
		End If
	End Sub
	''' <summary>
	''' Overridable, so a subclass can react to every tracked change; the base raises
	''' PropertyChanged with the name passed by the setter.
	''' </summary>
	Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
	End Sub


    Public Property ID() As Nullable(Of Integer)
        Get
            Return _ID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me.SetNullable(_ID, value, "ID")
        End Set
    End Property
    Public Property ClaimID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IHiCapClaimDetail.ClaimId
        Get
            Return _ClaimID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me.SetNullable(_ClaimID, value, "ClaimID")
        End Set
    End Property
    Public Property VoucherID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IHiCapClaimDetail.VoucherId
        Get
            Return _VoucherID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me.SetNullable(_VoucherID, value, "VoucherID")
        End Set
    End Property
    Public Property ServiceID() As Nullable(Of Integer)
        Get
            Return _ServiceID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me.SetNullable(_ServiceID, value, "ServiceID")
        End Set
    End Property
    Public Property PatientID() As String Implements GPC.HIC.Interfaces.IHiCapClaimDetail.PatientId
        Get
            Return _PatientID
        End Get
        Set(ByVal value As String)
            Me.Set(_PatientID, value, "PatientID")
        End Set
    End Property
    Public Property ItemNum() As String
        Get
            Return _ItemNum
        End Get
        Set(ByVal value As String)
            Me.Set(_ItemNum, value, "ItemNum")
        End Set
    End Property
    Public Property BodyPartNum() As String Implements GPC.HIC.Interfaces.IHiCapClaimDetail.BodyPartNum
        Get
            Return _BodyPartNum
        End Get
        Set(ByVal value As String)
            Me.Set(_BodyPartNum, value, "BodyPartNum")
        End Set
    End Property
    Public Property DateOfService() As String Implements GPC.HIC.Interfaces.IHiCapClaimDetail.DateOfService
        Get
            Return _DateOfService
        End Get
        Set(ByVal value As String)
            Me.Set(_DateOfService, value, "DateOfService")
        End Set
    End Property
    ''' <summary>
    ''' ClaimAmount and BenefitAmount are plain Decimal, so they go through Set and its ToString
    ''' comparison.
    ''' </summary>
    Public Property ClaimAmount() As Decimal Implements GPC.HIC.Interfaces.IHiCapClaimDetail.ClaimAmount
        Get
            Return _ClaimAmount
        End Get
        Set(ByVal value As Decimal)
            Me.Set(_ClaimAmount, value, "ClaimAmount")
        End Set
    End Property
    Public Property BenefitAmount() As Decimal Implements GPC.HIC.Interfaces.IHiCapClaimDetail.BenefitAmount
        Get
            Return _BenefitAmount
        End Get
        Set(ByVal value As Decimal)
            Me.Set(_BenefitAmount, value, "BenefitAmount")
        End Set
    End Property
    Public Property ResponseCode() As String Implements GPC.HIC.Interfaces.IHiCapClaimDetail.ResponseCode
        Get
            Return _ResponseCode
        End Get
        Set(ByVal value As String)
            Me.Set(_ResponseCode, value, "ResponseCode")
        End Set
    End Property
    Public Property LastUpdatedByCode() As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            Me.Set(_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property
    Public Property CreatedTimestamp() As Nullable(Of DateTime)
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me.SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property
    Public Property LastUpdatedTimestamp() As Nullable(Of DateTime)
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me.SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

#Region "IEditableObject"
    Dim _IsEditing As Boolean
    ''' <summary>
    ''' Stays True until the first EndEdit; while it is True, CancelEdit removes the object instead
    ''' of restoring it.
    ''' </summary>
    Dim _IsEditableNew As Boolean = True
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
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' The snapshot is taken only on the first BeginEdit, so nested calls keep the original
        ' values for CancelEdit.
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' An object that has never finished an edit raises RemoveMe instead of being restored; its
        ' fields are left as they are and _IsEditing is not cleared.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            ' RestoreState assigns through the property setters, so each field that differs from
            ' the snapshot raises PropertyChanged and passes through RowUpdated, which turns an
            ' Unchanged row into Modified.
            RestoreState()
            _IsEditing = False
        End If
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        _IsEditing = False
        ' EditComplete fires only if some setter changed a value since the snapshot. Ending an
        ' edit also clears the new flag, so later CancelEdit calls restore rather than remove.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    ''' <summary>
    ''' Set by RowUpdated, and cleared by SaveState, RestoreState, CancelEdit and EndEdit.
    ''' </summary>
    Dim _IsEditableDirty As Boolean

    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_ClaimID = _ClaimID
        E_VoucherID = _VoucherID
        E_ServiceID = _ServiceID
        E_PatientID = _PatientID
        E_ItemNum = _ItemNum
        E_BodyPartNum = _BodyPartNum
        E_DateOfService = _DateOfService
        E_ClaimAmount = _ClaimAmount
        E_BenefitAmount = _BenefitAmount
        E_ResponseCode = _ResponseCode
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        _IsEditableDirty = False
    End Sub

    Protected Overridable Sub RestoreState()
        ID = E_ID
        ClaimID = E_ClaimID
        VoucherID = E_VoucherID
        ServiceID = E_ServiceID
        PatientID = E_PatientID
        ItemNum = E_ItemNum
        BodyPartNum = E_BodyPartNum
        DateOfService = E_DateOfService
        ClaimAmount = E_ClaimAmount
        BenefitAmount = E_BenefitAmount
        ResponseCode = E_ResponseCode
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        ' Cleared after the restore because the setters above have just set it through RowUpdated.
        _IsEditableDirty = False
    End Sub

#End Region
    ''' <summary>
    ''' Voucher and VoucherService are plain references: their setters raise no PropertyChanged,
    ''' leave RowState alone and are not part of the edit snapshot.
    ''' </summary>
    Private _VoucherService As VoucherService
    Property VoucherService() As VoucherService
        Get
            Return _VoucherService
        End Get
        Set(ByVal value As VoucherService)
            _VoucherService = value
        End Set
    End Property
    Private _Voucher As Voucher
    Property Voucher() As Voucher
        Get
            Return _Voucher
        End Get
        Set(ByVal value As Voucher)
            _Voucher = value
        End Set
    End Property
End Class
