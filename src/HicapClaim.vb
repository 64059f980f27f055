' A claim record built for data binding: each public property stores its value through [Set] or
' SetNullable, which raise PropertyChanged and mark the row only when the value really changes.
' RowState is a separate save status, set directly by SetAdded, SetModified, SetDelete and
' AcceptChanges, and moved from Unchanged to Modified by RowUpdated. The IEditableObject members
' run their own cycle: BeginEdit copies the editable fields into the E_ fields, CancelEdit either
' raises RemoveMe for a never-committed row or writes the copy back through the setters, and
' EndEdit raises EditComplete if anything changed since the copy.
Imports GPCCommon = GPC.Application.Common
Imports GPC.Interfaces

Imports GPC.HIC.Interfaces

Partial Public Class HicapClaim
    Implements System.ComponentModel.INotifyPropertyChanged, System.ComponentModel.IEditableObject
    Implements GPCCommon.IHDataObject
    Implements GPC.HIC.Interfaces.IHicapClaim

#Region " Class Level Variables"
    ''' <summary>
    ''' Backing fields for the bindable properties; writing them through their property setters
    ''' rather than directly is what raises PropertyChanged and updates RowState and the dirty flag.
    ''' </summary>
    Private _ID As System.Int32?
    Private _CreateDate As DateTime
    Private _RRN As String
    Private _TransactionAmount As Decimal
    Private _ProviderNumberID As String
    Private _PrimaryAccountNumber As String
    Private _MerchantNumber As String
    Private _HealthFund As String
    Private _TerminalNumber As String
    Private _TransactionDate As Date?
    Private _TotalClaim As Decimal
    Private _TotalBenefit As Decimal
    Private _CardNumber As String
    Private _MembershipNumber As String
    Private _ResponseCode As String
    Private _ClaimMessage As String
    Private _ClaimStatus As GPC.HIC.Interfaces.EClaimStatus
    Private _TransmissionResult As GPC.HIC.Interfaces.ITransmissionResult
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Date?
    Private _LastUpdatedTimestamp As Date?

    ''' <summary>
    ''' Both child lists are created with the instance and the getters below hand out these same
    ''' objects, so items added or removed by callers bypass [Set] and raise no PropertyChanged or
    ''' RowUpdated from this class.
    ''' </summary>
    Private _Vouchers As New GPCCommon.HList(Of Voucher)

    Private _ClaimDetails As New GPCCommon.HList(Of HicapClaimDetail)

#End Region

#Region " Public Properties"

    ''' <summary>
    ''' Sets the state directly instead of going through RowUpdated, so no PropertyChanged is raised
    ''' and the edit dirty flag is left alone.
    ''' </summary>
    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        _RowState = GPCCommon.ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements GPC.Application.Common.IGPCDataObject.SetModified
        _RowState = GPCCommon.ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements GPC.Application.Common.IGPCDataObject.SetAdded
        _RowState = GPCCommon.ObjectState.Added
    End Sub

    Private _RowState As GPCCommon.ObjectState
    Public ReadOnly Property RowState As GPCCommon.ObjectState Implements GPCCommon.IGPCDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    Protected Sub RowUpdated()
        ' Only Unchanged moves to Modified; a row already Added or Deleted keeps that state when a
        ' property changes, so a new row is not turned into an update.
        If _RowState = GPCCommon.ObjectState.Unchanged Then _RowState = GPCCommon.ObjectState.Modified
        ' Marks the current edit as dirty so that EndEdit raises EditComplete.
        _IsEditableDirty = True
    End Sub

    ''' <summary>
    ''' Resets only the save status; the IEditableObject flags are left untouched.
    ''' </summary>
    Public Sub AcceptChanges() Implements GPC.Application.Common.IGPCDataObject.AcceptChanges
        _RowState = GPCCommon.ObjectState.Unchanged
    End Sub

#End Region

#Region " Change Tracking/Notification "

    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' For a value type such as Decimal the field is never Nothing, so these null branches are
        ' skipped and the comparison further down decides.
        If src Is Nothing AndAlso value Is Nothing Then Return

        If src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString <> value.ToString OrElse Not src.Equals(value) Then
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
        ' Nullable.Equals is True when both have no value or both hold equal values, so assigning
        ' Nothing over Nothing, or 5 over 5, raises nothing, while Nothing over 5 does.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Overridable so a derived class can add work on each change; skipping the RaiseEvent in an
    ''' override would stop bound controls from refreshing.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
    End Sub

#End Region

#Region " Public DataBindable Properties"
    Public Property ID() As System.Nullable(Of Int32)
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Nullable(Of Int32))
            SetNullable(_ID, value, "ID")
        End Set
    End Property
    Public Property CreateDate() As Date
        Get
            Return _CreateDate
        End Get
        Set(ByVal value As Date)
            [Set](_CreateDate, value, "CreateDate")
        End Set
    End Property
    Public Property RRN() As String
        Get
            Return _RRN
        End Get
        Set(ByVal value As String)
            [Set](_RRN, value, "RRN")
        End Set
    End Property
    Public Property TransactionAmount() As Decimal
        Get
            Return _TransactionAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](_TransactionAmount, value, "TransactionAmount")
        End Set
    End Property
    Public Property ProviderNumberID() As String
        Get
            Return _ProviderNumberID
        End Get
        Set(ByVal value As String)
            [Set](_ProviderNumberID, value, "ProviderNumberID")
        End Set
    End Property
    Public Property PrimaryAccountNumber() As String
        Get
            Return _PrimaryAccountNumber
        End Get
        Set(ByVal value As String)
            [Set](_PrimaryAccountNumber, value, "PrimaryAccountNumber")
        End Set
    End Property
    Public Property MerchantNumber() As String
        Get
            Return _MerchantNumber
        End Get
        Set(ByVal value As String)
            [Set](_MerchantNumber, value, "MerchantNumber")
        End Set
    End Property
    Public Property HealthFund() As String
        Get
            Return _HealthFund
        End Get
        Set(ByVal value As String)
            [Set](_HealthFund, value, "HealthFund")
        End Set
    End Property
    Public Property TerminalNumber() As String
        Get
            Return _TerminalNumber
        End Get
        Set(ByVal value As String)
            [Set](_TerminalNumber, value, "TerminalNumber")
        End Set
    End Property
    Public Property TransactionDate() As System.Nullable(Of DateTime)
        Get
            Return _TransactionDate
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            SetNullable(_TransactionDate, value, "TransactionDate")
        End Set
    End Property
    Public Property TotalClaim() As Decimal
        Get
            Return _TotalClaim
        End Get
        Set(ByVal value As Decimal)
            [Set](_TotalClaim, value, "TotalClaim")
        End Set
    End Property
    Public Property TotalBenefit() As Decimal
        Get
            Return _TotalBenefit
        End Get
        Set(ByVal value As Decimal)
            [Set](_TotalBenefit, value, "TotalBenefit")
        End Set
    End Property
    Public Property CardNumber() As String
        Get
            Return _CardNumber
        End Get
        Set(ByVal value As String)
            [Set](_CardNumber, value, "CardNumber")
        End Set
    End Property
    Public Property MembershipNumber() As String
        Get
            Return _MembershipNumber
        End Get
        Set(ByVal value As String)
            [Set](_MembershipNumber, value, "MembershipNumber")
        End Set
    End Property
    Public Property ResponseCode() As String
        Get
            Return _ResponseCode
        End Get
        Set(ByVal value As String)
            [Set](_ResponseCode, value, "ResponseCode")
        End Set
    End Property
    Public Property ClaimMessage() As String
        Get
            Return _ClaimMessage
        End Get
        Set(ByVal value As String)
            [Set](_ClaimMessage, value, "ClaimMessage")
        End Set
    End Property
    ''' <summary>
    ''' Returns the live list typed as IList, so callers see and change the same collection the
    ''' claim holds.
    ''' </summary>
    Public ReadOnly Property Vouchers() As System.Collections.IList Implements GPC.HIC.Interfaces.IHicapClaim.Vouchers
        Get
            Return _Vouchers
        End Get
    End Property

    Public ReadOnly Property ClaimDetails() As System.Collections.IList Implements GPC.HIC.Interfaces.IHicapClaim.ClaimDetails
        Get
            Return _ClaimDetails
        End Get
    End Property

    Public Property ClaimStatus() As GPC.HIC.Interfaces.EClaimStatus Implements GPC.HIC.Interfaces.IHicapClaim.ClaimStatus
        Get
            Return _ClaimStatus
        End Get
        Set(ByVal value As GPC.HIC.Interfaces.EClaimStatus)
            [Set](_ClaimStatus, value, "ClaimStatus")
        End Set
    End Property

    ''' <summary>
    ''' Read-only on this property; SaveState and RestoreState do not copy or restore it, so
    ''' CancelEdit leaves it as it is.
    ''' </summary>
    Public ReadOnly Property TransmissionResult As GPC.HIC.Interfaces.ITransmissionResult Implements GPC.HIC.Interfaces.IHicapClaim.TransmissionResult
        Get
            Return _TransmissionResult
        End Get
    End Property

    Public Property LastUpdatedByCode() As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property
    Public Property CreatedTimestamp() As System.Nullable(Of DateTime)
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property
    Public Property LastUpdatedTimestamp() As System.Nullable(Of DateTime)
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

#End Region

#Region " Event Declarations "
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' RemoveMe is raised only by CancelEdit on a row that has never had EndEdit; EditComplete only
    ''' by EndEdit when the row is dirty.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements GPC.Application.Common.IHDataObject.RemoveMe
    Public Event EditComplete As EventHandler Implements GPC.Application.Common.IHDataObject.EditComplete
#End Region

#Region " IEditableObject Interface "
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Starts True so a freshly created claim is treated as an uncommitted row until its first
    ''' EndEdit.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    Private _IsEditableDirty As Boolean

    Private ReadOnly Property IsEditing() As Boolean Implements GPCCommon.IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    ''' <summary>
    ''' Return if object is in an editable state and has not been saved at all. i.e. a new unsaved row
    ''' EditableNew would be also be true after a BeginEdit / CancelEdit cycle
    ''' </summary>
    Private ReadOnly Property IsEditableNew() As Boolean Implements GPCCommon.IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit before EndEdit or CancelEdit keeps the first copy, so cancelling goes
        ' back to the values from the start of the outer edit.
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' A row that has never been committed is not restored; the owner is asked to remove it,
        ' and the flag stays True, so a later cancel asks again.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, System.EventArgs.Empty)
        ElseIf _IsEditing Then
            ' RestoreState writes through the property setters, so each field that differs raises
            ' PropertyChanged and may move RowState from Unchanged to Modified; RowState is not
            ' put back here.
            RestoreState()
            _IsEditing = False
        End If
        ' Cleared after the restore because the setters called by RestoreState set the dirty flag
        ' again through RowUpdated.
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        _IsEditing = False
        ' EditComplete fires only when some setter actually changed a value after the copy; an
        ' edit that changed nothing ends quietly.
        If _IsEditableDirty Then RaiseEvent EditComplete(Me, EventArgs.Empty)
        _IsEditableDirty = False
        ' From here on CancelEdit restores the copied values instead of raising RemoveMe.
        _IsEditableNew = False
    End Sub
#End Region

#Region " Edit State Storage "

    'Save State Backup Fields
    Private E_ID As System.Nullable(Of Int32)
    ''' <summary>
    ''' Copies taken by SaveState; strings and the enum are copied by value or immutable reference,
    ''' so later edits to the live fields cannot alter them.
    ''' </summary>
    Private E_CreateDate As DateTime
    Private E_RRN As String
    Private E_TransactionAmount As Decimal
    Private E_ProviderNumberID As String
    Private E_PrimaryAccountNumber As String
    Private E_MerchantNumber As String
    Private E_HealthFund As String
    Private E_TerminalNumber As String
    Private E_TransactionDate As System.Nullable(Of DateTime)
    Private E_TotalClaim As Decimal
    Private E_TotalBenefit As Decimal
    Private E_CardNumber As String
    Private E_MembershipNumber As String
    Private E_ResponseCode As String
    Private E_ClaimMessage As String
    Private E_ClaimStatus As GPC.HIC.Interfaces.EClaimStatus
    Private E_TransmissionResult As GPC.HIC.Interfaces.ITransmissionResult
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As System.Nullable(Of DateTime)
    Private E_LastUpdatedTimestamp As System.Nullable(Of DateTime)

    ''' <summary>
    ''' Overridable so a derived class that adds fields can extend the copy; an override should also
    ''' extend RestoreState so both cover the same fields.
    ''' </summary>
    Protected Overridable Sub SaveState()
        'Save State of Editable Values
        E_ID = _ID
        E_CreateDate = _CreateDate
        E_RRN = _RRN
        E_TransactionAmount = _TransactionAmount
        E_ProviderNumberID = _ProviderNumberID
        E_PrimaryAccountNumber = _PrimaryAccountNumber
        E_MerchantNumber = _MerchantNumber
        E_HealthFund = _HealthFund
        E_TerminalNumber = _TerminalNumber
        E_TransactionDate = _TransactionDate
        E_TotalClaim = _TotalClaim
        E_TotalBenefit = _TotalBenefit
        E_CardNumber = _CardNumber
        E_MembershipNumber = _MembershipNumber
        E_ResponseCode = _ResponseCode
        E_ClaimMessage = _ClaimMessage
        E_ClaimStatus = _ClaimStatus
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp

        ' The dirty flag now means changed since this copy, which is what EndEdit checks.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Assigns the copies back through the public properties rather than the fields, so bound
    ''' controls are notified of every value that reverts.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        'Restore Editable Values
        ID = E_ID
        CreateDate = E_CreateDate
        RRN = E_RRN
        TransactionAmount = E_TransactionAmount
        ProviderNumberID = E_ProviderNumberID
        PrimaryAccountNumber = E_PrimaryAccountNumber
        MerchantNumber = E_MerchantNumber
        HealthFund = E_HealthFund
        TerminalNumber = E_TerminalNumber
        TransactionDate = E_TransactionDate
        TotalClaim = E_TotalClaim
        TotalBenefit = E_TotalBenefit
        CardNumber = E_CardNumber
        MembershipNumber = E_MembershipNumber
        ResponseCode = E_ResponseCode
        ClaimMessage = E_ClaimMessage
        ' Restores the status value; TransmissionResult is not among the fields written back,
        ' because it has no setter.
        ClaimStatus = E_ClaimStatus
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp

        'Set Proper state
        _IsEditableDirty = False
    End Sub

#End Region

End Class
