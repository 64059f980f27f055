' Holds the fields of one voucher service record as a bindable object that tracks its own changes.
' Every property setter goes through [Set] or SetNullable, which store a value only when it really
' differs, raise PropertyChanged and call RowUpdated to update RowState and the edit-dirty flag.
' The restrictive-override and self-deemed codes are each held twice, as a string and as an enum,
' and either setter recomputes the other through HICConverter. BeginEdit copies every field into
' the E_ snapshot fields. CancelEdit then restores that snapshot, or raises RemoveMe while the
' object is still new, and EndEdit raises EditComplete only when something changed.
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces


Partial Public Class PatientVoucherService
    Implements System.ComponentModel.INotifyPropertyChanged
    Implements System.ComponentModel.IEditableObject
    Implements IHDataObject
    Implements GPC.HIC.Interfaces.IPatientClaimVoucherService
    Implements GPC.HIC.Interfaces.IVoucherService
    Implements IGPCDataObject

#Region " Private fields "
    Private _LccId As String
    Private _PatientContribAmt As Nullable(Of Decimal)
    Private _RestrictiveOverrideCde As String
    ''' <summary>
    ''' Kept in step with _RestrictiveOverrideCde by both of their setters, which write the two
    ''' fields directly rather than through each other's properties.
    ''' </summary>
    Private _RestrictiveOverrideCdeEnum As GPC.HIC.Interfaces.ERestrictiveOverrideCde
    Private _ServiceErrorCode As String
    Private _ServiceErrorLevel As String
    Private _ServiceErrorText As String

    Private _ID As Nullable(Of Integer)
    Private _ServiceID As Nullable(Of Integer)
    Private _VoucherID As Nullable(Of Integer)
    Private _MedicareVoucherNum As String
    Private _MedicareServiceNum As String
    Private _AccessionDateTime As Nullable(Of DateTime)
    Private _AfterCareOverrideInd As Boolean
    Private _ChargeAmount As Decimal
    Private _CollectionDateTime As Nullable(Of DateTime)
    Private _DuplicateServiceOverrideInd As Boolean
    Private _EquipmentId As Nullable(Of Integer)
    Private _FieldQuantity As Nullable(Of Integer)
    Private _ItemNum As String
    Private _LSPNum As String
    Private _MultipleProcedureOverrideInd As Boolean
    Private _NoOfPatientsSeen As Nullable(Of Integer)
    Private _NumberOfServices As Nullable(Of Integer)
    Private _Rule3ExemptInd As Boolean
    Private _S4b3ExemptInd As Boolean
    Private _SelfDeemedCde As String
    ''' <summary>
    ''' Kept in step with _SelfDeemedCde the same way as the restrictive-override pair.
    ''' </summary>
    Private _SelfDeemedCdeEnum As GPC.HIC.Interfaces.ESelfDeemedCde
    Private _SCPId As String
    Private _ServiceText As String
    Private _IsMultiOperation As Boolean
    Private _MultipleOperationFullFee As Nullable(Of Decimal)
    Private _TimeDuration As Nullable(Of Integer)
    Private _ServiceDetail As GPC.HIC.Interfaces.IServiceItem
    Private _ItemDesc As String
    Private _ServiceBenefitAmount As Nullable(Of Decimal)
    Private _ServiceExplanationCode As String
    Private _RptServiceChargeAmount As Nullable(Of Decimal)
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Nullable(Of DateTime)
    Private _LastUpdatedTimestamp As Nullable(Of DateTime)
    Private _HospitalInd As Boolean
    ''' <summary>
    ''' The E_ fields hold the snapshot that SaveState writes at the start of an edit, and only
    ''' RestoreState reads them. Outside an edit session they hold whatever was last saved.
    ''' </summary>
    Dim E_LccId As String
    Dim E_PatientContribAmt As Nullable(Of Decimal)
    Dim E_RestrictiveOverrideCde As String
    Dim E_RestrictiveOverrideCdeEnum As GPC.HIC.Interfaces.ERestrictiveOverrideCde
    Dim E_ServiceErrorCode As String
    Dim E_ServiceErrorLevel As String
    Dim E_ServiceErrorText As String

    Dim E_ID As Nullable(Of Integer)
    Dim E_ServiceID As Nullable(Of Integer)
    Dim E_VoucherID As Nullable(Of Integer)
    Dim E_MedicareVoucherNum As String
    Dim E_MedicareServiceNum As String
    Dim E_AccessionDateTime As Nullable(Of DateTime)
    Dim E_AfterCareOverrideInd As Boolean
    Dim E_ChargeAmount As Decimal
    Dim E_CollectionDateTime As Nullable(Of DateTime)
    Dim E_DuplicateServiceOverrideInd As Boolean
    Dim E_EquipmentId As Nullable(Of Integer)
    Dim E_FieldQuantity As Nullable(Of Integer)
    Dim E_ItemNum As String
    Dim E_LSPNum As String
    Dim E_MultipleProcedureOverrideInd As Boolean
    Dim E_NoOfPatientsSeen As Nullable(Of Integer)
    Dim E_NumberOfServices As Nullable(Of Integer)
    Dim E_Rule3ExemptInd As Boolean
    Dim E_S4b3ExemptInd As Boolean
    Dim E_SelfDeemedCde As String
    Dim E_SelfDeemedCdeEnum As GPC.HIC.Interfaces.ESelfDeemedCde
    Dim E_SCPId As String
    Dim E_ServiceText As String
    Dim E_IsMultiOperation As Boolean
    Dim E_MultipleOperationFullFee As Nullable(Of Decimal)
    Dim E_TimeDuration As Nullable(Of Integer)
    Dim E_ServiceDetail As GPC.HIC.Interfaces.IServiceItem
    Dim E_ItemDesc As String
    Dim E_ServiceBenefitAmount As Nullable(Of Decimal)
    Dim E_ServiceExplanationCode As String
    Dim E_RptServiceChargeAmount As Nullable(Of Decimal)
    Dim E_LastUpdatedByCode As String
    Dim E_CreatedTimestamp As Nullable(Of DateTime)
    Dim E_LastUpdatedTimestamp As Nullable(Of DateTime)
    Dim E_HospitalInd As Boolean
    ''' <summary>
    ''' Set outright by SetAdded, SetModified, SetDelete, AcceptChanges and the RowStateWCF setter.
    ''' RowUpdated changes it only from Unchanged to Modified.
    ''' </summary>
    Private _RowState As ObjectState

#End Region

#Region " Private && System fields "

    ''' <summary>
    ''' Sets nothing, so every field starts at its type default and RowState starts at the
    ''' ObjectState member whose value is zero; _IsEditableNew starts True through its own
    ''' initializer.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region " public "

    ''' <summary>
    ''' These three overwrite RowState whatever it held before; none of them raises PropertyChanged
    ''' or touches the edit flags.
    ''' </summary>
    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        Me._RowState = GPC.Application.Common.ObjectState.Deleted
    End Sub
    Public Sub SetModified() Implements GPC.Application.Common.IGPCDataObject.SetModified
        Me._RowState = GPC.Application.Common.ObjectState.Modified
    End Sub
    Public Sub SetAdded() Implements GPC.Application.Common.IGPCDataObject.SetAdded
        Me._RowState = GPC.Application.Common.ObjectState.Added
    End Sub

    Public ReadOnly Property RowState() As ObjectState Implements IHDataObject.RowState
        Get
            Return Me._RowState
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes the same field as RowState, but its setter skips RowUpdated and raises no
    ''' event, so any state, including Unchanged, can be assigned without marking the edit dirty.
    ''' </summary>
    Public Property RowStateWCF() As ObjectState
        Get
            Return _RowState
        End Get
        Set(ByVal value As ObjectState)
            _RowState = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after every real field change. Added and Deleted rows keep their state, so a new row
    ''' stays Added however often it is edited. It also sets _IsEditableDirty, which decides whether
    ''' EndEdit raises EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        If (Me._RowState = GPC.Application.Common.ObjectState.Unchanged) Then
            Me._RowState = GPC.Application.Common.ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub

    ''' <summary>
    ''' Resets only RowState; _IsEditableDirty and any open edit session are left alone, so a
    ''' pending EndEdit still raises EditComplete.
    ''' </summary>
    Public Sub AcceptChanges() Implements GPC.Application.Common.IGPCDataObject.AcceptChanges
        Me._RowState = GPC.Application.Common.ObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' src is ByRef, so the caller's backing field itself is written. A change is detected by
    ''' comparing ToString text, not by Equals. 1.0D and 1.00D print as "1.0" and "1.00", so they
    ''' count as a change even though equal in value, and enums compare by member name.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Returning here when both are Nothing also keeps ToString from running on Nothing below.
        ' For value types such as Boolean and Decimal, Is Nothing is always False, so they go
        ' straight to the text comparison.
        If (src Is Nothing AndAlso value Is Nothing) Then Return
        ' OrElse evaluates left to right, so src.ToString and value.ToString run only once both
        ' are known to be set.
        If (src Is Nothing AndAlso value IsNot Nothing) OrElse (value Is Nothing AndAlso src IsNot Nothing) OrElse (src.ToString <> value.ToString) Then
            src = value
            ' PropertyChanged fires before RowUpdated, so handlers already see the new value while
            ' RowState may still read Unchanged.
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' Nullable.Equals treats two Nothing values as equal and a value against Nothing as
        ' different; otherwise it uses T's Equals. Unlike [Set], 1.0D and 1.00D compare equal here
        ' and raise nothing. Two DateTimes with the same Ticks but a different Kind are also
        ' equal.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub
    ''' <summary>
    ''' Overridable, so a derived class sees every stored change, including those made during
    ''' RestoreState.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
    End Sub
    Public Property LccId() As String
        Get
            Return _LccId
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_LccId, value, "LccId")
        End Set
    End Property
    Public Property PatientContribAmt() As Nullable(Of Decimal)
        Get
            Return _PatientContribAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            SetNullable(Of Decimal)(_PatientContribAmt, value, "PatientContribAmt")
        End Set
    End Property
    Public Property RestrictiveOverrideCde() As String
        Get
            Return _RestrictiveOverrideCde
        End Get
        Set(ByVal value As String)
            ' A single assignment can raise two PropertyChanged events and call RowUpdated twice:
            ' one for the code and one for the enum derived from it by
            ' GetEnumFromRestrictiveOverrideCde.
            [Set](Of String)(_RestrictiveOverrideCde, value, "RestrictiveOverrideCde")
            [Set](Of GPC.HIC.Interfaces.ERestrictiveOverrideCde)(_RestrictiveOverrideCdeEnum, GPC.HIC.Interfaces.HICConverter.GetEnumFromRestrictiveOverrideCde(value), "RestrictiveOverrideCdeEnum")
        End Set
    End Property
    Public Property RestrictiveOverrideCdeEnum() As GPC.HIC.Interfaces.ERestrictiveOverrideCde
        Get
            Return _RestrictiveOverrideCdeEnum
        End Get
        Set(ByVal Value As GPC.HIC.Interfaces.ERestrictiveOverrideCde)
            ' The default enum Value is 0 ("Empty")
            If Value < 0 Then Value = GPC.HIC.Interfaces.ERestrictiveOverrideCde.Empty
            ' Mirrors the string setter: it stores the clamped enum, then overwrites the code
            ' string with GetCode(Value). Afterwards the string always equals GetCode's output for
            ' that enum.
            [Set](Of GPC.HIC.Interfaces.ERestrictiveOverrideCde)(_RestrictiveOverrideCdeEnum, Value, "RestrictiveOverrideCdeEnum")
            [Set](Of String)(_RestrictiveOverrideCde, GPC.HIC.Interfaces.HICConverter.GetCode(Value), "RestrictiveOverrideCde")
        End Set
    End Property
    Public Property ServiceErrorCode() As String
        Get
            Return _ServiceErrorCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ServiceErrorCode, value, "ServiceErrorCode")
        End Set
    End Property
    Public Property ServiceErrorLevel() As String
        Get
            Return _ServiceErrorLevel
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ServiceErrorLevel, value, "ServiceErrorLevel")
        End Set
    End Property
    Public Property ServiceErrorText() As String
        Get
            Return _ServiceErrorText
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ServiceErrorText, value, "ServiceErrorText")
        End Set
    End Property
    Public Property ID() As Nullable(Of Integer)
        Get
            Return _ID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_ID, value, "ID")
        End Set
    End Property
    Public Property ServiceID() As Nullable(Of Integer)
        Get
            Return _ServiceID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_ServiceID, value, "ServiceID")
        End Set
    End Property
    Public Property VoucherID() As Nullable(Of Integer)
        Get
            Return _VoucherID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_VoucherID, value, "VoucherID")
        End Set
    End Property
    Public Property MedicareVoucherNum() As String
        Get
            Return _MedicareVoucherNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_MedicareVoucherNum, value, "MedicareVoucherNum")
        End Set
    End Property
    Public Property MedicareServiceNum() As String
        Get
            Return _MedicareServiceNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_MedicareServiceNum, value, "MedicareServiceNum")
        End Set
    End Property
    Public Property AccessionDateTime() As Nullable(Of DateTime)
        Get
            Return _AccessionDateTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If value.HasValue Then
                Dim d As DateTime = value.GetValueOrDefault()
                ' new DateTime(d.Ticks, Unspecified) keeps every tick, milliseconds included; only
                ' Kind changes. For example, 10:15:30.250 Utc becomes 10:15:30.250 Unspecified.
                ' Because DateTime equality ignores Kind, assigning the same instant with another
                ' Kind raises no change.
                Dim d_noMillis As New DateTime(d.Ticks, DateTimeKind.Unspecified)
                value = d_noMillis
            End If
            ' Nothing skips the block above and clears the field.
            SetNullable(Of DateTime)(_AccessionDateTime, value, "AccessionDateTime")
        End Set
    End Property
    Public Property AfterCareOverrideInd() As Boolean
        Get
            Return _AfterCareOverrideInd
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_AfterCareOverrideInd, value, "AfterCareOverrideInd")
        End Set
    End Property
    Public Property ChargeAmount() As Decimal
        Get
            Return _ChargeAmount
        End Get
        Set(ByVal value As Decimal)
            ' A plain Decimal goes through [Set] and is compared as text, so changing 5D to 5.00D
            ' raises PropertyChanged and turns an Unchanged row Modified, unlike the Nullable
            ' amount properties.
            [Set](Of Decimal)(_ChargeAmount, value, "ChargeAmount")
        End Set
    End Property
    Public Property CollectionDateTime() As Nullable(Of DateTime)
        Get
            Return _CollectionDateTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If value.HasValue Then
                Dim d As DateTime = value.GetValueOrDefault()
                ' Same Kind-only normalisation as AccessionDateTime; the tick count is untouched.
                Dim d_noMillis As New DateTime(d.Ticks, DateTimeKind.Unspecified)
                value = d_noMillis
            End If
            SetNullable(Of DateTime)(_CollectionDateTime, value, "CollectionDateTime")
        End Set
    End Property
    Public Property DuplicateServiceOverrideInd() As Boolean
        Get
            Return _DuplicateServiceOverrideInd
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_DuplicateServiceOverrideInd, value, "DuplicateServiceOverrideInd")
        End Set
    End Property
    Public Property EquipmentId() As Nullable(Of Integer)
        Get
            Return _EquipmentId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_EquipmentId, value, "EquipmentId")
        End Set
    End Property
    Public Property FieldQuantity() As Nullable(Of Integer)
        Get
            Return _FieldQuantity
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_FieldQuantity, value, "FieldQuantity")
        End Set
    End Property
    Public Property ItemNum() As String
        Get
            Return _ItemNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ItemNum, value, "ItemNum")
        End Set
    End Property
    Public Property LSPNum() As String
        Get
            Return _LSPNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_LSPNum, value, "LSPNum")
        End Set
    End Property
    Public Property MultipleProcedureOverrideInd() As Boolean
        Get
            Return _MultipleProcedureOverrideInd
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_MultipleProcedureOverrideInd, value, "MultipleProcedureOverrideInd")
        End Set
    End Property
    Public Property NoOfPatientsSeen() As Nullable(Of Integer)
        Get
            Return _NoOfPatientsSeen
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_NoOfPatientsSeen, value, "NoOfPatientsSeen")
        End Set
    End Property
    Public Property NumberOfServices() As Nullable(Of Integer)
        Get
            Return _NumberOfServices
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_NumberOfServices, value, "NumberOfServices")
        End Set
    End Property
    Public Property Rule3ExemptInd() As Boolean
        Get
            Return _Rule3ExemptInd
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_Rule3ExemptInd, value, "Rule3ExemptInd")
        End Set
    End Property
    Public Property S4b3ExemptInd() As Boolean
        Get
            Return _S4b3ExemptInd
        End Get
        Set(ByVal value As Boolean)

            [Set](Of Boolean)(_S4b3ExemptInd, value, "S4b3ExemptInd")
        End Set
    End Property
    Public Property SelfDeemedCde() As String
        Get
            Return _SelfDeemedCde
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_SelfDeemedCde, value, "SelfDeemedCde")
            ' Same two-step update as RestrictiveOverrideCde, using GetEnumFromSelfDeemedCde to
            ' derive the enum.
            [Set](Of GPC.HIC.Interfaces.ESelfDeemedCde)(_SelfDeemedCdeEnum, GPC.HIC.Interfaces.HICConverter.GetEnumFromSelfDeemedCde(value), "SelfDeemedCdeEnum")
        End Set
    End Property
    Public Property SelfDeemedCdeEnum() As GPC.HIC.Interfaces.ESelfDeemedCde
        Get
            Return _SelfDeemedCdeEnum
        End Get
        Set(ByVal value As GPC.HIC.Interfaces.ESelfDeemedCde)
            ' The default enum Value is 0 ("Empty")
            If value < 0 Then value = GPC.HIC.Interfaces.ESelfDeemedCde.Empty
            [Set](Of GPC.HIC.Interfaces.ESelfDeemedCde)(_SelfDeemedCdeEnum, value, "SelfDeemedCdeEnum")
            ' After this line the code string is always GetCode's output for the stored enum.
            [Set](Of String)(_SelfDeemedCde, GPC.HIC.Interfaces.HICConverter.GetCode(value), "SelfDeemedCde")
        End Set
    End Property
    Public Property SCPId() As String
        Get
            Return _SCPId
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_SCPId, value, "SCPId")
        End Set
    End Property
    Public Property ServiceText() As String
        Get
            Return _ServiceText
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ServiceText, value, "ServiceText")
        End Set
    End Property
    Public Property IsMultiOperation() As Boolean
        Get
            Return _IsMultiOperation
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_IsMultiOperation, value, "IsMultiOperation")
        End Set
    End Property
    Public Property MultipleOperationFullFee() As Nullable(Of Decimal)
        Get
            Return _MultipleOperationFullFee
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            SetNullable(Of Decimal)(_MultipleOperationFullFee, value, "MultipleOperationFullFee")
        End Set
    End Property
    Public Property TimeDuration() As Nullable(Of Integer)
        Get
            Return _TimeDuration
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(Of Integer)(_TimeDuration, value, "TimeDuration")
        End Set
    End Property
    Public Property ServiceDetail() As GPC.HIC.Interfaces.IServiceItem
        Get
            Return _ServiceDetail
        End Get
        Set(ByVal value As GPC.HIC.Interfaces.IServiceItem)
            ' Moving from Nothing to an object, or back, always counts as a change. Between two
            ' objects, only a difference in their ToString text counts, so swapping in another
            ' object that prints the same raises nothing.
            Me.Set(Of GPC.HIC.Interfaces.IServiceItem)(Me._ServiceDetail, value, "ServiceDetail")
        End Set
    End Property
    Public Property ItemDesc() As String
        Get
            Return _ItemDesc
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ItemDesc, value, "ItemDesc")
        End Set
    End Property
    Public Property ServiceBenefitAmount() As Nullable(Of Decimal)
        Get
            Return _ServiceBenefitAmount
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            SetNullable(Of Decimal)(_ServiceBenefitAmount, value, "ServiceBenefitAmount")
        End Set
    End Property
    Public Property ServiceExplanationCode() As String
        Get
            Return _ServiceExplanationCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ServiceExplanationCode, value, "ServiceExplanationCode")
        End Set
    End Property
    Public Property RptServiceChargeAmount() As Nullable(Of Decimal)
        Get
            Return _RptServiceChargeAmount
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            SetNullable(Of Decimal)(_RptServiceChargeAmount, value, "RptServiceChargeAmount")
        End Set
    End Property
    Public Property LastUpdatedByCode() As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property
    Public Property CreatedTimestamp() As Nullable(Of DateTime)
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Unlike AccessionDateTime and CollectionDateTime, the timestamps keep whatever Kind
            ' they are given.
            SetNullable(Of DateTime)(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property
    Public Property LastUpdatedTimestamp() As Nullable(Of DateTime)
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            SetNullable(Of DateTime)(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property
    Public Property HospitalInd() As Boolean
        Get
            Return _HospitalInd
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_HospitalInd, value, "HospitalInd")
        End Set
    End Property
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised only by CancelEdit while _IsEditableNew is still True.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe
    ''' <summary>
    ''' Raised only by EndEdit, and only when a real change was recorded since the last snapshot or
    ''' cancel.
    ''' </summary>
    Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete

#End Region

#Region " IEditable Implementation "

    ''' <summary>
    ''' Prevents a second BeginEdit from replacing the snapshot; cleared by EndEdit and by
    ''' CancelEdit on a non-new object.
    ''' </summary>
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Only EndEdit clears this, so the object counts as new until its first EndEdit, whatever
    ''' RowState says.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    ''' <summary>
    ''' Set by RowUpdated; cleared by SaveState, RestoreState, CancelEdit and EndEdit.
    ''' </summary>
    Private _IsEditableDirty As Boolean

    ''' <summary>
    ''' Private, yet it implements an interface member, so it is reachable only through
    ''' IHDataObject; IgnoreDataMember keeps it out of data-contract serialization.
    ''' </summary>
    <System.Runtime.Serialization.IgnoreDataMember()> Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    <System.Runtime.Serialization.IgnoreDataMember()> Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    Public Sub BeginEdit() Implements IHDataObject.BeginEdit
        ' Snapshots only on the first call, so CancelEdit returns to the state before the
        ' outermost BeginEdit. SaveState also clears the dirty flag, so changes made before
        ' BeginEdit never trigger EditComplete.
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements IHDataObject.CancelEdit
        ' In this branch no field is restored and _IsEditing keeps its current value.
        If _IsEditableNew Then
            ' Tell the container to remove us, since we should 
            ' not be left lying around in an un-initialized 
            ' state
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            ' For an existing object that was never put into edit, CancelEdit only clears the
            ' dirty flag.
            If _IsEditing Then
                ' RestoreState assigns through the property setters, so each field that differs
                ' from the snapshot raises PropertyChanged and RowUpdated. An Unchanged row
                ' therefore ends up Modified even though its values now match the snapshot.
                RestoreState()
                _IsEditing = False
            End If
        End If
        ' Because the flag is cleared, an EndEdit after a cancel raises no EditComplete.
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements IHDataObject.EndEdit
        ' Needs no prior BeginEdit; it reacts only to the dirty flag.
        _IsEditing = False
        If _IsEditableDirty Then
            ' Notify the container that we are changed from 
            ' uninitialized to initialized, so it can save us
            ' to the database
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        ' After this, a later CancelEdit restores the snapshot instead of raising RemoveMe.
        _IsEditableNew = False
    End Sub

    Protected Overridable Sub SaveState()
        ' Copies each backing field directly, bypassing the setters, so taking the snapshot raises
        ' no event and leaves RowState alone. A derived class that adds fields must override this
        ' and RestoreState together.
        E_LccId = _LccId
        E_PatientContribAmt = _PatientContribAmt
        E_RestrictiveOverrideCde = _RestrictiveOverrideCde
        E_RestrictiveOverrideCdeEnum = _RestrictiveOverrideCdeEnum
        E_ServiceErrorCode = _ServiceErrorCode
        E_ServiceErrorLevel = _ServiceErrorLevel
        E_ServiceErrorText = _ServiceErrorText
        E_ID = _ID
        E_ServiceID = _ServiceID
        E_VoucherID = _VoucherID
        E_MedicareVoucherNum = _MedicareVoucherNum
        E_MedicareServiceNum = _MedicareServiceNum
        E_AccessionDateTime = _AccessionDateTime
        E_AfterCareOverrideInd = _AfterCareOverrideInd
        E_ChargeAmount = _ChargeAmount
        E_CollectionDateTime = _CollectionDateTime
        E_DuplicateServiceOverrideInd = _DuplicateServiceOverrideInd
        E_EquipmentId = _EquipmentId
        E_FieldQuantity = _FieldQuantity
        E_ItemNum = _ItemNum
        E_LSPNum = _LSPNum
        E_MultipleProcedureOverrideInd = _MultipleProcedureOverrideInd
        E_NoOfPatientsSeen = _NoOfPatientsSeen
        E_NumberOfServices = _NumberOfServices
        E_Rule3ExemptInd = _Rule3ExemptInd
        E_S4b3ExemptInd = _S4b3ExemptInd
        E_SelfDeemedCde = _SelfDeemedCde
        E_SelfDeemedCdeEnum = _SelfDeemedCdeEnum
        E_SCPId = _SCPId
        E_ServiceText = _ServiceText
        E_IsMultiOperation = _IsMultiOperation
        E_MultipleOperationFullFee = _MultipleOperationFullFee
        E_TimeDuration = _TimeDuration
        E_ServiceDetail = _ServiceDetail
        E_ItemDesc = _ItemDesc
        E_ServiceBenefitAmount = _ServiceBenefitAmount
        E_ServiceExplanationCode = _ServiceExplanationCode
        E_RptServiceChargeAmount = _RptServiceChargeAmount
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        E_HospitalInd = _HospitalInd
        _IsEditableDirty = False
    End Sub

    Protected Overridable Sub RestoreState()
        ' The string code is restored before its enum, so the enum setter runs last. The final
        ' code string is GetCode(E_RestrictiveOverrideCdeEnum), and the same holds for the
        ' self-deemed pair.
        LccId = E_LccId
        PatientContribAmt = E_PatientContribAmt
        RestrictiveOverrideCde = E_RestrictiveOverrideCde
        RestrictiveOverrideCdeEnum = E_RestrictiveOverrideCdeEnum
        ServiceErrorCode = E_ServiceErrorCode
        ServiceErrorLevel = E_ServiceErrorLevel
        ServiceErrorText = E_ServiceErrorText
        ID = E_ID
        ServiceID = E_ServiceID
        VoucherID = E_VoucherID
        MedicareVoucherNum = E_MedicareVoucherNum
        MedicareServiceNum = E_MedicareServiceNum
        ' Restored values pass through the setter's Kind normalisation again.
        AccessionDateTime = E_AccessionDateTime
        AfterCareOverrideInd = E_AfterCareOverrideInd
        ChargeAmount = E_ChargeAmount
        CollectionDateTime = E_CollectionDateTime
        DuplicateServiceOverrideInd = E_DuplicateServiceOverrideInd
        EquipmentId = E_EquipmentId
        FieldQuantity = E_FieldQuantity
        ItemNum = E_ItemNum
        LSPNum = E_LSPNum
        MultipleProcedureOverrideInd = E_MultipleProcedureOverrideInd
        NoOfPatientsSeen = E_NoOfPatientsSeen
        NumberOfServices = E_NumberOfServices
        Rule3ExemptInd = E_Rule3ExemptInd
        S4b3ExemptInd = E_S4b3ExemptInd
        SelfDeemedCde = E_SelfDeemedCde
        SelfDeemedCdeEnum = E_SelfDeemedCdeEnum
        SCPId = E_SCPId
        ServiceText = E_ServiceText
        IsMultiOperation = E_IsMultiOperation
        MultipleOperationFullFee = E_MultipleOperationFullFee
        TimeDuration = E_TimeDuration
        ServiceDetail = E_ServiceDetail
        ItemDesc = E_ItemDesc
        ServiceBenefitAmount = E_ServiceBenefitAmount
        ServiceExplanationCode = E_ServiceExplanationCode
        RptServiceChargeAmount = E_RptServiceChargeAmount
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        HospitalInd = E_HospitalInd
        ' This must come last, because the setter calls above set the dirty flag through
        ' RowUpdated.
        _IsEditableDirty = False
    End Sub

#End Region


End Class
