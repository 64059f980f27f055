' Holds one service line of a voucher as an editable, change-tracked data object that several
' voucher interfaces expose. Nearly every property setter goes through [Set] or SetNullable. These
' store the value only when it differs, raise PropertyChanged and call RowUpdated, which moves
' RowState from Unchanged to Modified and marks the current edit dirty. BeginEdit snapshots the
' fields into the E_ copies. CancelEdit then either raises RemoveMe for a row that was never
' committed or writes the snapshot back through the setters, and EndEdit raises EditComplete when
' something changed. The bill-adjustment members derive GST, the total, the amount due and the
' balance from the charge, the amount already paid and the pending agency payment.
Imports GPC.HIC.Interfaces
Imports GPC.Application.Common
Imports AllDataObjects.GPCCommon
Imports SearchObject
Imports System.ComponentModel
Imports System.Runtime.Serialization

Partial Public Class VoucherService
    Implements INotifyPropertyChanged, IEditableObject
    Implements IHDataObject
    Implements IBBVoucherService
    Implements IDVAVoucherService
    Implements IGPCVoucherService
    Implements IGPCDataObject
    Implements ISearchableObjectProvider
    Implements IDVAAlliedService

    ''' <summary>
    ''' Backing store for the notifying properties. The setters write these fields through [Set] or
    ''' SetNullable, and SaveState copies them raw into the E_ snapshot.
    ''' </summary>
    Private _ID As Int32?
    Private _ServiceID As Int32?
    Private _VoucherID As Int32?
    Private _MedicareVoucherNum As String
    Private _MedicareServiceNum As String
    Private _AccessionDateTime As DateTime?
    Private _AfterCareOverrideInd As Boolean
    Private _ChargeAmount As Decimal
    Private _CollectionDateTime As DateTime?
    Private _DuplicateServiceOverrideInd As Boolean
    Private _EquipmentId As Int32?
    Private _FieldQuantity As Int32?
    Private _ItemNum As String
    Private _LSPNum As String
    Private _MultipleProcedureOverrideInd As Boolean
    Private _NoOfPatientsSeen As Int32?
    Private _NumberOfServices As Int32?
    Private _Rule3ExemptInd As Boolean
    Private _S4b3ExemptInd As Boolean
    Private _SelfDeemedCde As String
    ''' <summary>
    ''' Kept in step with _SelfDeemedCde: each of the two setters derives the other field through
    ''' HICConverter.
    ''' </summary>
    Private _SelfDeemedCdeEnum As ESelfDeemedCde
    Private _SCPId As String
    Private _ServiceText As String
    Private _IsMultiOperation As Boolean
    Private _MultipleOperationFullFee As Decimal?
    Private _TimeDuration As Int32?
    ''' <summary>
    ''' Compared by [Set] through ToString, so a different item whose ToString text matches the
    ''' current one is not stored and raises nothing.
    ''' </summary>
    Private _ServiceDetail As IServiceItem
    Private _HospitalInd As Boolean
    ''' <summary>
    ''' Paired with _RestrictiveOverrideCdeEnum in the same two-way way as the self-deemed code and
    ''' enum.
    ''' </summary>
    Private _RestrictiveOverrideCde As String
    Private _RestrictiveOverrideCdeEnum As ERestrictiveOverrideCde

    Private _AccountReferenceNum As String
    Private _DateOfService As DateTime?

    Private _DistanceKms As Int32?
    Private _TimeOfService As DateTime?

    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As DateTime?
    Private _LastUpdatedTimestamp As DateTime?
    Private _ItemGST As Decimal
    Private _ItemTotal As Decimal
    Private _ItemPaid As Boolean
    Private _ItemPaidAmount As Decimal
    Private _ItemDesc As String
    Private _ItemGstApplicable As Boolean
    Private _RptServiceChargeAmount As Decimal?
    Private _ServiceBenefitAmount As Decimal?
    Private _ServiceExplanationCode As String

    Private _ADLCognitiveBehaviouralInd As Boolean
    Private _ADLEatingInd As Boolean
    Private _ADLPersonalHygieneInd As Boolean
    Private _ADLToiletingContinenceInd As Boolean
    Private _ADLToolEnum As EADLTool
    Private _ADLTransferMobilityInd As Boolean
    Private _AdmissionDate As DateTime?
    Private _BreakInEpisodeOfCareEnum As EBreakInEpisodeOfCare
    Private _CarerInd As Boolean
    Private _DischargeDate As DateTime?
    Private _EndDateBreakInEpisode As DateTime?
    Private _LivesAloneInd As Boolean
    ''' <summary>
    ''' HourMin values also pass through [Set], so two values count as equal whenever their ToString
    ''' text matches.
    ''' </summary>
    Private _NumberOfCNCHours As HourMin
    Private _NumberOfCNCVisits As Int32?
    Private _NumberOfENHours As HourMin
    Private _NumberOfENVisits As Int32?
    Private _NumberOfNSSHours As HourMin
    Private _NumberOfNSSVisits As Int32?
    Private _NumberOfTeeth As Int32?
    Private _NumberOfRNHours As HourMin
    Private _NumberOfRNVisits As Int32?
    ''' <summary>
    ''' Only the enum setter updates this code; setting OpticalScript directly leaves
    ''' _OpticalScriptEnum as it was.
    ''' </summary>
    Private _OpticalScript As String
    Private _OpticalScriptEnum As EOpticalScript
    Private _SecondDeviceInd As Boolean
    Private _StartDateBreakInEpisode As DateTime?
    Private _ToothNum As Int32?
    Private _UpperLowerJawCde As String
    Private _UpperLowerJawCdeEnum As EUpperLowerJawCde
    Private _RepGSTIND As String

    ''' <summary>
    ''' Snapshot of the editable fields. SaveState fills it at the first BeginEdit, and RestoreState
    ''' writes it back through the property setters on CancelEdit.
    ''' </summary>
    Private E_ID As Int32?
    Private E_ServiceID As Int32?
    Private E_VoucherID As Int32?
    Private E_MedicareVoucherNum As String
    Private E_MedicareServiceNum As String
    Private E_AccessionDateTime As DateTime?
    Private E_AfterCareOverrideInd As Boolean
    Private E_ChargeAmount As Decimal
    Private E_CollectionDateTime As DateTime?
    Private E_DuplicateServiceOverrideInd As Boolean
    Private E_EquipmentId As Int32?
    Private E_FieldQuantity As Int32?
    Private E_ItemNum As String
    Private E_LSPNum As String
    Private E_MultipleProcedureOverrideInd As Boolean
    Private E_NoOfPatientsSeen As Int32?
    Private E_NumberOfServices As Int32?
    Private E_Rule3ExemptInd As Boolean
    Private E_S4b3ExemptInd As Boolean
    Private E_SelfDeemedCde As String
    Private E_SelfDeemedCdeEnum As ESelfDeemedCde
    Private E_SCPId As String
    Private E_ServiceText As String
    Private E_IsMultiOperation As Boolean
    Private E_MultipleOperationFullFee As Decimal?
    Private E_TimeDuration As Int32?
    Private E_ServiceDetail As IServiceItem
    Private E_HospitalInd As Boolean
    Private E_RestrictiveOverrideCde As String
    Private E_RestrictiveOverrideCdeEnum As ERestrictiveOverrideCde

    Private E_AccountReferenceNum As String
    Private E_DateOfService As DateTime?

    Private E_DistanceKms As Int32?
    Private E_TimeOfService As DateTime?

    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As DateTime?
    Private E_LastUpdatedTimestamp As DateTime?
    Private E_ItemGST As Decimal
    Private E_ItemTotal As Decimal
    Private E_ItemPaid As Boolean
    Private E_ItemPaidAmount As Decimal
    Private E_ItemDesc As String
    Private E_ItemGstApplicable As Boolean
    Private E_RptServiceChargeAmount As Decimal?
    Private E_ServiceBenefitAmount As Decimal?
    Private E_ServiceExplanationCode As String

    Private E_ADLCognitiveBehaviouralInd As Boolean
    Private E_ADLEatingInd As Boolean
    Private E_ADLPersonalHygieneInd As Boolean
    Private E_ADLToiletingContinenceInd As Boolean
    Private E_ADLToolEnum As EADLTool
    Private E_ADLTransferMobilityInd As Boolean
    Private E_AdmissionDate As DateTime?
    Private E_BreakInEpisodeOfCareEnum As EBreakInEpisodeOfCare
    Private E_CarerInd As Boolean
    Private E_DischargeDate As DateTime?
    Private E_EndDateBreakInEpisode As DateTime?
    Private E_LivesAloneInd As Boolean
    Private E_NumberOfCNCHours As HourMin
    Private E_NumberOfCNCVisits As Int32?
    Private E_NumberOfENHours As HourMin
    Private E_NumberOfENVisits As Int32?
    Private E_NumberOfNSSHours As HourMin
    Private E_NumberOfNSSVisits As Int32?
    Private E_NumberOfTeeth As Int32?
    Private E_NumberOfRNHours As HourMin
    Private E_NumberOfRNVisits As Int32?
    Private E_OpticalScript As String
    Private E_OpticalScriptEnum As EOpticalScript
    Private E_SecondDeviceInd As Boolean
    Private E_StartDateBreakInEpisode As DateTime?
    Private E_ToothNum As Int32?
    Private E_UpperLowerJawCde As String
    Private E_UpperLowerJawCdeEnum As EUpperLowerJawCde
    Private E_RepGSTIND As String
    ''' <summary>
    ''' A freshly built object reads as a new row until AcceptChanges sets it Unchanged. RowUpdated
    ''' never moves the state out of Added or Deleted.
    ''' </summary>
    Private _RowState As ObjectState = ObjectState.Added

    ''' <summary>
    ''' These three fields back plain properties that skip [Set], so changing them raises no event,
    ''' leaves RowState alone and is not covered by the edit snapshot.
    ''' </summary>
    Private mServiceExplanationDescription As String
    Private mReportFetched As Boolean
    Private _RepAccountReference As String

    ''' <summary>
    ''' Marks the row for deletion. Later property changes keep it Deleted, because RowUpdated only
    ''' promotes Unchanged.
    ''' </summary>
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
    ''' Writable twin of RowState so the state can be carried through serialization. Assigning it
    ''' raises no PropertyChanged and leaves the edit dirty flag untouched.
    ''' </summary>
    Public Property RowStateWCF() As ObjectState

        Get
            Return _RowState
        End Get
        Set(ByVal Value As ObjectState)
            _RowState = Value
        End Set
    End Property

    ''' <summary>
    ''' Called after every stored change. Only an Unchanged row becomes Modified, while Added and
    ''' Deleted rows keep their state. The dirty flag is set regardless, so EndEdit knows to raise
    ''' EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()

        If _RowState = ObjectState.Unchanged Then
            _RowState = ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub
    ''' <summary>
    ''' Resets only the row state; the edit dirty flag and the E_ snapshot are left as they are.
    ''' </summary>
    Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges

        ''Set row state to Unchanged
        _RowState = ObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' Generic change detector for reference and non-nullable value fields. For a value type, src
    ''' Is Nothing and value Is Nothing are both false, so those fields fall straight through to the
    ''' ToString comparison. Any stored change raises PropertyChanged before RowUpdated.
    ''' </summary>
    Protected Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)

        If src Is Nothing AndAlso value Is Nothing Then
            ''ignore
        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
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
        ' Two Nothing values count as equal, so clearing an already empty field is silent. Two
        ' DateTime values with the same ticks but a different Kind also compare equal.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property ID() As Int32? Implements IDVAAlliedService.ID
        Get
            Return _ID
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_ID, Value, "ID")
        End Set
    End Property

    Public Property ServiceID() As Int32?
        Get
            Return _ServiceID
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_ServiceID, Value, "ServiceID")
        End Set
    End Property

    Public Property VoucherID() As Int32?
        Get
            Return _VoucherID
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_VoucherID, Value, "VoucherID")
        End Set
    End Property

    Public Property MedicareVoucherNum() As String
        Get
            Return _MedicareVoucherNum
        End Get
        Set(ByVal Value As String)
            [Set](_MedicareVoucherNum, Value, "MedicareVoucherNum")
        End Set
    End Property

    Public Property MedicareServiceNum() As String
        Get
            Return _MedicareServiceNum
        End Get
        Set(ByVal Value As String)
            [Set](_MedicareServiceNum, Value, "MedicareServiceNum")
        End Set
    End Property

    Public Property AccessionDateTime() As DateTime?
        Get
            Return _AccessionDateTime
        End Get
        Set(ByVal Value As DateTime?)

            If Value.HasValue Then
                ' Convert datetime to UNSPECIFIED kind in order to avoid local time
                ' offset adjustment upon database insert
                Dim temp As DateTime = Value.GetValueOrDefault
                ' The ticks are kept, so the clock time is unchanged and only the Kind is dropped.
                ' For example, a local 10:00 is stored as 10:00 with Kind Unspecified.
                Dim unspecified As New DateTime(temp.Ticks, DateTimeKind.Unspecified)
                Value = unspecified
            End If
            SetNullable(_AccessionDateTime, Value, "AccessionDateTime")
        End Set
    End Property

    Public Property AfterCareOverrideInd() As Boolean Implements IDVAVoucherService.AfterCareOverrideInd, IBBVoucherService.AfterCareOverrideInd, IDVAAlliedService.AfterCareOverrideInd
        Get
            Return _AfterCareOverrideInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_AfterCareOverrideInd, Value, "AfterCareOverrideInd")
        End Set
    End Property

    Public Property ChargeAmount() As Decimal Implements IDVAVoucherService.ChargeAmount, IBBVoucherService.ChargeAmount, IDVAAlliedService.ChargeAmount
        Get
            Return _ChargeAmount
        End Get
        Set(ByVal Value As Decimal)

            ' UpdateGST runs after the charge is stored, even when [Set] found no change, so
            ' ItemGST always reflects the current charge and the applicable flag.
            [Set](_ChargeAmount, Value, "ChargeAmount")
            UpdateGST()
        End Set
    End Property

    Public Property CollectionDateTime() As DateTime?
        Get
            Return _CollectionDateTime
        End Get
        Set(ByVal Value As DateTime?)

            ' Same Kind stripping as AccessionDateTime, applied before the change check.
            If Value.HasValue Then
                ' Convert datetime to UNSPECIFIED kind in order to avoid local time
                ' offset adjustment upon database insert
                Dim temp As DateTime = Value.GetValueOrDefault
                Dim unspecified As New DateTime(temp.Ticks, DateTimeKind.Unspecified)
                Value = unspecified
            End If
            SetNullable(_CollectionDateTime, Value, "CollectionDateTime")
        End Set
    End Property

    Public Property DuplicateServiceOverrideInd() As Boolean Implements IDVAVoucherService.DuplicateServiceOverrideInd, IBBVoucherService.DuplicateServiceOverrideInd, IDVAAlliedService.DuplicateServiceOverrideInd
        Get
            Return _DuplicateServiceOverrideInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_DuplicateServiceOverrideInd, Value, "DuplicateServiceOverrideInd")
        End Set
    End Property

    Public Property EquipmentId() As Int32? Implements IBBVoucherService.EquipmentId
        Get
            Return _EquipmentId
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_EquipmentId, Value, "EquipmentId")
        End Set
    End Property

    Public Property FieldQuantity() As Int32?
        Get
            Return _FieldQuantity
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_FieldQuantity, Value, "FieldQuantity")
        End Set
    End Property

    Public Property ItemNum() As String
        Get
            Return _ItemNum
        End Get
        Set(ByVal Value As String)
            [Set](_ItemNum, Value, "ItemNum")
        End Set
    End Property

    Public Property LSPNum() As String
        Get
            Return _LSPNum
        End Get
        Set(ByVal Value As String)
            [Set](_LSPNum, Value, "LSPNum")
        End Set
    End Property

    Public Property MultipleProcedureOverrideInd() As Boolean Implements IDVAVoucherService.MultipleProcedureOverrideInd, IGPCVoucherService.MultipleProcedureOverrideInd, IBBVoucherService.MultipleProcedureOverrideInd, IDVAAlliedService.MultipleProcedureOverrideInd
        Get
            Return _MultipleProcedureOverrideInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_MultipleProcedureOverrideInd, Value, "MultipleProcedureOverrideInd")
        End Set
    End Property

    Public Property NoOfPatientsSeen() As Int32?
        Get
            Return _NoOfPatientsSeen
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NoOfPatientsSeen, Value, "NoOfPatientsSeen")
        End Set
    End Property

    Public Property NumberOfServices() As Int32?
        Get
            Return _NumberOfServices
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NumberOfServices, Value, "NumberOfServices")
        End Set
    End Property

    Public Property Rule3ExemptInd() As Boolean Implements IDVAVoucherService.Rule3ExemptInd, IGPCVoucherService.Rule3ExemptInd, IBBVoucherService.Rule3ExemptInd, IDVAAlliedService.Rule3ExemptInd
        Get
            Return _Rule3ExemptInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_Rule3ExemptInd, Value, "Rule3ExemptInd")
        End Set
    End Property

    Public Property S4b3ExemptInd() As Boolean Implements IIHVoucherService.S4b3ExemptInd, IDVAVoucherService.S4b3ExemptInd, IBBVoucherService.S4b3ExemptInd, IGPCVoucherService.S4b3ExemptInd
        Get
            Return _S4b3ExemptInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_S4b3ExemptInd, Value, "S4b3ExemptInd")
        End Set
    End Property

    Public Property SelfDeemedCde() As String
        Get
            Return _SelfDeemedCde
        End Get
        Set(ByVal Value As String)
            ' [Set] writes the enum's backing field directly instead of going through the
            ' SelfDeemedCdeEnum property, so the two setters never call each other. One assignment
            ' can still raise two PropertyChanged events.
            [Set](_SelfDeemedCde, Value, "SelfDeemedCde")
            [Set](_SelfDeemedCdeEnum, HICConverter.GetEnumFromSelfDeemedCde(Value), "SelfDeemedCdeEnum")
        End Set
    End Property

    Public Property SelfDeemedCdeEnum() As ESelfDeemedCde
        Get
            Return _SelfDeemedCdeEnum
        End Get
        Set(ByVal Value As ESelfDeemedCde)
            ' Negative enum values are clamped to zero before they are stored and converted back
            ' to a code.
            If Value < 0 Then
                Value = 0
            End If
            [Set](_SelfDeemedCdeEnum, Value, "SelfDeemedCdeEnum")
            ' The code is regenerated from the possibly clamped enum, which keeps the string and
            ' the enum consistent.
            [Set](_SelfDeemedCde, HICConverter.GetCode(Value), "SelfDeemedCde")
        End Set
    End Property

    Public Property SCPId() As String
        Get
            Return _SCPId
        End Get
        Set(ByVal Value As String)
            [Set](_SCPId, Value, "SCPId")
        End Set
    End Property

    Public Property ServiceText() As String
        Get
            Return _ServiceText
        End Get
        Set(ByVal Value As String)
            [Set](_ServiceText, Value, "ServiceText")
        End Set
    End Property

    Public Property IsMultiOperation() As Boolean Implements IIHVoucherService.IsMultiOperation
        Get

            Return _IsMultiOperation
        End Get
        Set(ByVal Value As Boolean)
            [Set](_IsMultiOperation, Value, "IsMultiOperation")
        End Set
    End Property

    Public Property MultipleOperationFullFee() As Decimal?
        Get

            Return _MultipleOperationFullFee
        End Get
        Set(ByVal Value As Decimal?)
            SetNullable(_MultipleOperationFullFee, Value, "MultipleOperationFullFee")
        End Set
    End Property

    Public Property TimeDuration() As Int32?
        Get
            Return _TimeDuration
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_TimeDuration, Value, "TimeDuration")
        End Set
    End Property

    Public Property ServiceDetail() As IServiceItem
        Get
            Return _ServiceDetail
        End Get
        Set(ByVal Value As IServiceItem)
            ' The detail object is held by reference, and a change is detected only when its
            ' ToString text differs.
            [Set](_ServiceDetail, Value, "ServiceDetail")
        End Set
    End Property

    Public Property HospitalInd() As Boolean Implements IDVAVoucherService.HospitalInd, IBBVoucherService.HospitalInd, IDVAAlliedService.HospitalInd
        Get
            Return _HospitalInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_HospitalInd, Value, "HospitalInd")
        End Set
    End Property

    Public Property RestrictiveOverrideCde() As String
        Get
            Return _RestrictiveOverrideCde
        End Get
        Set(ByVal Value As String)
            [Set](_RestrictiveOverrideCde, Value, "RestrictiveOverrideCde")
            ' Derives the enum from the new code through HICConverter, mirroring the enum setter
            ' below.
            [Set](_RestrictiveOverrideCdeEnum, HICConverter.GetEnumFromRestrictiveOverrideCde(Value), "RestrictiveOverrideCdeEnum")
        End Set
    End Property

    Public Property RestrictiveOverrideCdeEnum() As ERestrictiveOverrideCde
        Get
            Return _RestrictiveOverrideCdeEnum
        End Get
        Set(ByVal Value As ERestrictiveOverrideCde)
            ' Clamped to zero when negative, then converted back to the string code through
            ' HICConverter.GetCode.
            If Value < 0 Then
                Value = 0
            End If
            [Set](_RestrictiveOverrideCdeEnum, Value, "RestrictiveOverrideCdeEnum")
            [Set](_RestrictiveOverrideCde, HICConverter.GetCode(Value), "RestrictiveOverrideCde")
        End Set
    End Property

    Public Property AccountReferenceNum() As String Implements IDVAVoucherService.AccountReferenceNum, IDVAAlliedService.AccountReferenceNum
        Get
            Return _AccountReferenceNum
        End Get
        Set(ByVal Value As String)
            [Set](_AccountReferenceNum, Value, "AccountReferenceNum")
        End Set
    End Property

    Public Property DateOfService() As DateTime? Implements IDVAVoucherService.DateOfService, IDVAAlliedService.DateOfService
        Get
            Return _DateOfService
        End Get
        Set(ByVal Value As DateTime?)
            ' Unlike AccessionDateTime and CollectionDateTime, this value is stored with whatever
            ' Kind it arrives with.
            SetNullable(_DateOfService, Value, "DateOfService")
        End Set
    End Property

    Public Property DistanceKms() As Int32? Implements IDVAVoucherService.DistanceKms, IDVAAlliedService.DistanceKms
        Get
            Return _DistanceKms
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_DistanceKms, Value, "DistanceKms")
        End Set
    End Property

    Public Property TimeOfService() As DateTime? Implements IDVAAlliedService.TimeOfService, IDVAVoucherService.TimeOfService
        Get
            Return _TimeOfService
        End Get
        Set(ByVal Value As DateTime?)
            ' Also stored with the Kind it arrives with; only a difference in ticks counts as a
            ' change.
            SetNullable(_TimeOfService, Value, "TimeOfService")
        End Set
    End Property

    Public Property LastUpdatedByCode() As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal Value As String)
            [Set](_LastUpdatedByCode, Value, "LastUpdatedByCode")
        End Set
    End Property

    Public Property CreatedTimestamp() As DateTime?
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal Value As DateTime?)
            ' Stored as given. This value and the other audit fields below take part in the
            ' snapshot like the rest.
            SetNullable(_CreatedTimestamp, Value, "CreatedTimestamp")
        End Set
    End Property

    Public Property LastUpdatedTimestamp() As DateTime?
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal Value As DateTime?)
            SetNullable(_LastUpdatedTimestamp, Value, "LastUpdatedTimestamp")
        End Set
    End Property

    Public Property ItemGST() As Decimal
        Get
            Return _ItemGST
        End Get
        Set(ByVal Value As Decimal)
            [Set](_ItemGST, Value, "ItemGST")
        End Set
    End Property

    Public Property ItemTotal() As Decimal
        Get
            ' The total is derived on every read from the charge and GST and is not read from
            ' _ItemTotal. For example, a charge of 100 with 10 GST returns 110.
            Return _ChargeAmount + _ItemGST
        End Get
        Set(ByVal Value As Decimal)
            ' Stores _ItemTotal, which the getter above never reads; only SaveState and
            ' RestoreState move it.
            [Set](_ItemTotal, Value, "ItemTotal")
        End Set
    End Property

    Public Property ItemPaid() As Boolean
        Get
            Return _ItemPaid
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ItemPaid, Value, "ItemPaid")
        End Set
    End Property

    Public Property ItemPaidAmount() As Decimal
        Get
            Return _ItemPaidAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Holds the sum of payments already applied. Pay adds the pending agency amount to it,
            ' and Due subtracts it from ItemTotal.
            [Set](_ItemPaidAmount, Value, "ItemPaidAmount")
        End Set
    End Property

    Public Property ItemDesc() As String
        Get
            Return _ItemDesc
        End Get
        Set(ByVal Value As String)
            [Set](_ItemDesc, Value, "ItemDesc")
        End Set
    End Property

    Public Property ItemGstApplicable() As Boolean
        Get
            Return _ItemGstApplicable
        End Get
        Set(ByVal Value As Boolean)
            ' Changing the flag recomputes ItemGST straight away, so clearing it sets GST to zero
            ' and lowers ItemTotal.
            [Set](_ItemGstApplicable, Value, "ItemGstApplicable")
            UpdateGST()
        End Set
    End Property

    Public Property RptServiceChargeAmount() As Decimal?
        Get
            Return _RptServiceChargeAmount
        End Get
        Set(ByVal Value As Decimal?)
            ' Unlike ServiceBenefitAmount, this amount has no interface binding and is not read by
            ' ShowProcessing.
            SetNullable(_RptServiceChargeAmount, Value, "RptServiceChargeAmount")
        End Set
    End Property
    Public Property ServiceBenefitAmount() As Decimal? Implements IGPCVoucherService.ServiceBenefitAmount, IBBVoucherService.ServiceBenefitAmount
        Get
            Return _ServiceBenefitAmount
        End Get
        Set(ByVal Value As Decimal?)
            SetNullable(_ServiceBenefitAmount, Value, "ServiceBenefitAmount")
        End Set
    End Property

    Public Property ServiceExplanationCode() As String
        Get
            Return _ServiceExplanationCode
        End Get
        Set(ByVal Value As String)
            [Set](_ServiceExplanationCode, Value, "ServiceExplanationCode")
        End Set
    End Property

    Public Property ADLCognitiveBehaviouralInd() As Boolean Implements IIHVoucherService.ADLCognitiveBehaviouralInd
        Get
            Return _ADLCognitiveBehaviouralInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ADLCognitiveBehaviouralInd, Value, "ADLCognitiveBehaviouralInd")
        End Set
    End Property

    Public Property ADLEatingInd() As Boolean Implements IIHVoucherService.ADLEatingInd
        Get
            Return _ADLEatingInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ADLEatingInd, Value, "ADLEatingInd")
        End Set
    End Property

    Public Property ADLPersonalHygieneInd() As Boolean Implements IIHVoucherService.ADLPersonalHygieneInd
        Get
            Return _ADLPersonalHygieneInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ADLPersonalHygieneInd, Value, "ADLPersonalHygieneInd")
        End Set
    End Property

    Public Property ADLToiletingContinenceInd() As Boolean Implements IIHVoucherService.ADLToiletingContinenceInd
        Get
            Return _ADLToiletingContinenceInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ADLToiletingContinenceInd, Value, "ADLToiletingContinenceInd")
        End Set
    End Property

    Public Property ADLToolEnum() As EADLTool
        Get
            Return _ADLToolEnum
        End Get
        Set(ByVal Value As EADLTool)
            ' Negative values are clamped to zero; this enum has no matching string code to keep
            ' in step.
            If Value < 0 Then
                Value = 0
            End If
            [Set](_ADLToolEnum, Value, "ADLToolEnum")
        End Set
    End Property

    Public Property ADLTransferMobilityInd() As Boolean Implements IIHVoucherService.ADLTransferMobilityInd
        Get
            Return _ADLTransferMobilityInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ADLTransferMobilityInd, Value, "ADLTransferMobilityInd")
        End Set
    End Property

    Public Property AdmissionDate() As DateTime? Implements IIHVoucherService.AdmissionDate
        Get
            Return _AdmissionDate
        End Get
        Set(ByVal Value As DateTime?)
            SetNullable(_AdmissionDate, Value, "AdmissionDate")
        End Set
    End Property

    Public Property BreakInEpisodeOfCareEnum() As EBreakInEpisodeOfCare
        Get
            Return _BreakInEpisodeOfCareEnum
        End Get
        Set(ByVal Value As EBreakInEpisodeOfCare)
            ' Same clamp to zero as the other enums, with no derived code.
            If Value < 0 Then
                Value = 0
            End If
            [Set](_BreakInEpisodeOfCareEnum, Value, "BreakInEpisodeOfCareEnum")
        End Set
    End Property

    Public Property CarerInd() As Boolean Implements IIHVoucherService.CarerInd
        Get
            Return _CarerInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_CarerInd, Value, "CarerInd")
        End Set
    End Property

    Public Property DischargeDate() As DateTime? Implements IIHVoucherService.DischargeDate
        Get
            Return _DischargeDate
        End Get
        Set(ByVal Value As DateTime?)
            SetNullable(_DischargeDate, Value, "DischargeDate")
        End Set
    End Property

    Public Property EndDateBreakInEpisode() As DateTime? Implements IIHVoucherService.EndDateBreakInEpisode
        Get
            Return _EndDateBreakInEpisode
        End Get
        Set(ByVal Value As DateTime?)
            SetNullable(_EndDateBreakInEpisode, Value, "EndDateBreakInEpisode")
        End Set
    End Property

    Public Property LivesAloneInd() As Boolean Implements IIHVoucherService.LivesAloneInd
        Get
            Return _LivesAloneInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_LivesAloneInd, Value, "LivesAloneInd")
        End Set
    End Property

    Public Property NumberOfCNCHours() As HourMin
        Get
            Return _NumberOfCNCHours
        End Get
        Set(ByVal Value As HourMin)
            ' HourMin goes through the generic [Set], so a change is recognised only when its
            ' ToString text differs.
            [Set](_NumberOfCNCHours, Value, "NumberOfCNCHours")
        End Set
    End Property

    Public Property NumberOfCNCVisits() As Int32?
        Get
            Return _NumberOfCNCVisits
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NumberOfCNCVisits, Value, "NumberOfCNCVisits")
        End Set
    End Property

    Public Property NumberOfENHours() As HourMin
        Get
            Return _NumberOfENHours
        End Get
        Set(ByVal Value As HourMin)
            [Set](_NumberOfENHours, Value, "NumberOfENHours")
        End Set
    End Property

    Public Property NumberOfENVisits() As Int32?
        Get
            Return _NumberOfENVisits
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NumberOfENVisits, Value, "NumberOfENVisits")
        End Set
    End Property

    Public Property NumberOfNSSHours() As HourMin
        Get
            Return _NumberOfNSSHours
        End Get
        Set(ByVal Value As HourMin)
            [Set](_NumberOfNSSHours, Value, "NumberOfNSSHours")
        End Set
    End Property

    Public Property NumberOfNSSVisits() As Int32?
        Get
            Return _NumberOfNSSVisits
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NumberOfNSSVisits, Value, "NumberOfNSSVisits")
        End Set
    End Property

    Public Property NumberOfTeeth() As Int32?
        Get
            Return _NumberOfTeeth
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NumberOfTeeth, Value, "NumberOfTeeth")
        End Set
    End Property

    Public Property NumberOfRNHours() As HourMin
        Get
            Return _NumberOfRNHours
        End Get
        Set(ByVal Value As HourMin)
            [Set](_NumberOfRNHours, Value, "NumberOfRNHours")
        End Set
    End Property

    Public Property NumberOfRNVisits() As Int32?
        Get
            Return _NumberOfRNVisits
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_NumberOfRNVisits, Value, "NumberOfRNVisits")
        End Set
    End Property

    Public Property OpticalScript() As String
        Get
            Return _OpticalScript
        End Get
        Set(ByVal Value As String)
            [Set](_OpticalScript, Value, "OpticalScript")
        End Set
    End Property

    Public Property OpticalScriptEnum() As EOpticalScript
        Get
            Return _OpticalScriptEnum
        End Get
        Set(ByVal Value As EOpticalScript)
            ' Clamped to zero when negative. The code is then regenerated from the enum, whereas
            ' setting OpticalScript never touches the enum.
            If Value < 0 Then
                Value = 0
            End If
            [Set](_OpticalScriptEnum, Value, "OpticalScriptEnum")
            [Set](_OpticalScript, HICConverter.GetCode(Value), "OpticalScript")
        End Set
    End Property

    Public Property SecondDeviceInd() As Boolean Implements IIHVoucherService.SecondDeviceInd
        Get
            Return _SecondDeviceInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_SecondDeviceInd, Value, "SecondDeviceInd")
        End Set
    End Property

    Public Property StartDateBreakInEpisode() As DateTime? Implements IIHVoucherService.StartDateBreakInEpisode
        Get
            Return _StartDateBreakInEpisode
        End Get
        Set(ByVal Value As DateTime?)
            SetNullable(_StartDateBreakInEpisode, Value, "StartDateBreakInEpisode")
        End Set
    End Property

    Public Property ToothNum() As Int32?
        Get
            Return _ToothNum
        End Get
        Set(ByVal Value As Int32?)
            SetNullable(_ToothNum, Value, "ToothNum")
        End Set
    End Property

    Public Property UpperLowerJawCde() As String
        Get
            Return _UpperLowerJawCde
        End Get
        Set(ByVal Value As String)
            [Set](_UpperLowerJawCde, Value, "UpperLowerJawCde")
            ' The code-to-enum direction, matching UpperLowerJawCdeEnum, which derives the code
            ' back.
            [Set](_UpperLowerJawCdeEnum, HICConverter.GetEnumFromUpperLowerJawCde(Value), "UpperLowerJawCdeEnum")
        End Set
    End Property

    Public Property UpperLowerJawCdeEnum() As EUpperLowerJawCde
        Get
            Return _UpperLowerJawCdeEnum
        End Get
        Set(ByVal Value As EUpperLowerJawCde)
            If Value < 0 Then
                Value = 0
            End If
            [Set](_UpperLowerJawCdeEnum, Value, "UpperLowerJawCdeEnum")
            [Set](_UpperLowerJawCde, HICConverter.GetCode(Value), "UpperLowerJawCde")
        End Set
    End Property

    Public Property RepGSTIND() As String
        Get
            Return _RepGSTIND
        End Get
        Set(ByVal Value As String)
            [Set](_RepGSTIND, Value, "RepGSTIND")
        End Set
    End Property

    ''' <summary>
    ''' Plain field property: setting it raises no PropertyChanged, leaves RowState alone, and
    ''' CancelEdit does not roll it back.
    ''' </summary>
    Property ServiceExplanationDescription() As String Implements IGPCVoucherService.ServiceExplanationDescription
        Get
            Return mServiceExplanationDescription
        End Get
        Set(ByVal Value As String)
            mServiceExplanationDescription = Value
        End Set
    End Property

    Property ReportFetched() As Boolean Implements IGPCVoucherService.ReportFetched
        Get
            Return mReportFetched
        End Get
        Set(ByVal Value As Boolean)
            mReportFetched = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored without notification or change tracking, and outside the edit snapshot.
    ''' </summary>
    Property RepAccountReference() As String Implements IDVAVoucherService.RepAccountReference
        Get
            Return _RepAccountReference
        End Get
        Set(ByVal Value As String)
            _RepAccountReference = Value
        End Set
    End Property

    ''' <summary>
    ''' Raised by OnPropertyChanged for each stored change, including derived fields such as ItemGST
    ''' and the paired enum and code values.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised by CancelEdit when the object is still new, so the owning list can drop a row that
    ''' was never committed.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe, IDVAAlliedService.RemoveMe
    ''' <summary>
    ''' Raised by EndEdit only when a stored change happened since the snapshot was taken.
    ''' </summary>
    Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete, IDVAAlliedService.EditComplete

    Private _IsEditing As Boolean
    ''' <summary>
    ''' Starts True, so the object counts as new until its first EndEdit.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    ''' <summary>
    ''' Set by RowUpdated and cleared by SaveState, RestoreState, CancelEdit and EndEdit.
    ''' </summary>
    Private _IsEditableDirty As Boolean

    ''' <summary>
    ''' Excluded from serialization so that edit-session state does not travel with the data.
    ''' </summary>
    <IgnoreDataMember()> Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing, IDVAAlliedService.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property
    <IgnoreDataMember()> Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew, IDVAAlliedService.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' Repeated BeginEdit calls keep the first snapshot, so a later CancelEdit returns to the state
    ''' before the outermost edit.
    ''' </summary>
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit

        If Not _IsEditing Then
            ' Save the state prior to edit - used for restore in CancelEdit().
            SaveState()
        End If
        _IsEditing = True
    End Sub
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit

        ' A new object is not restored. The owner is asked to remove it instead, and _IsEditing is
        ' left as it was on this path.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            RestoreState()
            _IsEditing = False
        End If
        ' Cleared on both paths. RestoreState's own setter calls mark the edit dirty again, and
        ' that must not count as a user change.
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit

        _IsEditing = False
        ' Editing with no stored change ends silently. After any EndEdit the object is no longer
        ' new, so a later CancelEdit restores the object instead of removing it.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    ''' <summary>
    ''' Copies raw field values without going through the setters, so taking the snapshot raises no
    ''' events.
    ''' </summary>
    Protected Overridable Sub SaveState()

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
        E_HospitalInd = _HospitalInd
        E_RestrictiveOverrideCde = _RestrictiveOverrideCde
        E_RestrictiveOverrideCdeEnum = _RestrictiveOverrideCdeEnum

        E_AccountReferenceNum = _AccountReferenceNum
        E_DateOfService = _DateOfService

        E_DistanceKms = _DistanceKms
        E_TimeOfService = _TimeOfService


        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        E_ItemGST = _ItemGST
        E_ItemTotal = _ItemTotal
        E_ItemPaid = _ItemPaid
        E_ItemPaidAmount = _ItemPaidAmount
        E_ItemDesc = _ItemDesc
        E_ItemGstApplicable = _ItemGstApplicable
        E_RptServiceChargeAmount = _RptServiceChargeAmount
        E_ServiceBenefitAmount = _ServiceBenefitAmount
        E_ServiceExplanationCode = _ServiceExplanationCode

        ' The agency amounts are declared further down the class but are included in the snapshot
        ' so that cancelling also reverts a pending payment.
        E_AgencyPayAmount = _AgencyPayAmount
        E_AgencyOldPayAmount = _AgencyOldPayAmount

        E_ADLCognitiveBehaviouralInd = _ADLCognitiveBehaviouralInd
        E_ADLEatingInd = _ADLEatingInd
        E_ADLPersonalHygieneInd = _ADLPersonalHygieneInd
        E_ADLToiletingContinenceInd = _ADLToiletingContinenceInd
        E_ADLToolEnum = _ADLToolEnum
        E_ADLTransferMobilityInd = _ADLTransferMobilityInd
        E_AdmissionDate = _AdmissionDate
        E_BreakInEpisodeOfCareEnum = _BreakInEpisodeOfCareEnum
        E_CarerInd = _CarerInd
        E_DischargeDate = _DischargeDate
        E_EndDateBreakInEpisode = _EndDateBreakInEpisode
        E_LivesAloneInd = _LivesAloneInd
        E_NumberOfCNCHours = _NumberOfCNCHours
        E_NumberOfCNCVisits = _NumberOfCNCVisits
        E_NumberOfENHours = _NumberOfENHours
        E_NumberOfENVisits = _NumberOfENVisits
        E_NumberOfNSSHours = _NumberOfNSSHours
        E_NumberOfNSSVisits = _NumberOfNSSVisits
        E_NumberOfTeeth = _NumberOfTeeth
        E_NumberOfRNHours = _NumberOfRNHours
        E_NumberOfRNVisits = _NumberOfRNVisits
        E_OpticalScript = _OpticalScript
        E_OpticalScriptEnum = _OpticalScriptEnum
        E_SecondDeviceInd = _SecondDeviceInd
        E_StartDateBreakInEpisode = _StartDateBreakInEpisode
        E_ToothNum = _ToothNum
        E_UpperLowerJawCde = _UpperLowerJawCde
        E_UpperLowerJawCdeEnum = _UpperLowerJawCdeEnum
        E_RepGSTIND = _RepGSTIND
        ' A fresh snapshot starts a clean edit; only changes made after this point make EndEdit
        ' raise EditComplete.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Writes the snapshot back through the property setters. Each value that differs raises
    ''' PropertyChanged and calls RowUpdated, so an Unchanged row becomes Modified even though its
    ''' values end up as they were saved.
    ''' </summary>
    Protected Overridable Sub RestoreState()

        ID = E_ID
        ServiceID = E_ServiceID
        VoucherID = E_VoucherID
        MedicareVoucherNum = E_MedicareVoucherNum
        MedicareServiceNum = E_MedicareServiceNum
        AccessionDateTime = E_AccessionDateTime
        AfterCareOverrideInd = E_AfterCareOverrideInd
        ' The ChargeAmount setter also runs UpdateGST, so ItemGST is recomputed here before its
        ' own saved value is restored further down.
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
        ' The code is restored first and derives the enum. The enum is then restored and
        ' re-derives the code, so the saved enum determines the final pair.
        SelfDeemedCde = E_SelfDeemedCde
        SelfDeemedCdeEnum = E_SelfDeemedCdeEnum
        SCPId = E_SCPId
        ServiceText = E_ServiceText
        IsMultiOperation = E_IsMultiOperation
        MultipleOperationFullFee = E_MultipleOperationFullFee
        TimeDuration = E_TimeDuration
        ServiceDetail = E_ServiceDetail
        HospitalInd = E_HospitalInd
        RestrictiveOverrideCde = E_RestrictiveOverrideCde
        RestrictiveOverrideCdeEnum = E_RestrictiveOverrideCdeEnum
        AccountReferenceNum = E_AccountReferenceNum
        DateOfService = E_DateOfService

        DistanceKms = E_DistanceKms
        TimeOfService = E_TimeOfService


        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        ItemGST = E_ItemGST
        ' Sets only the unread _ItemTotal, because the getter derives the total from the charge
        ' and GST.
        ItemTotal = E_ItemTotal
        ItemPaid = E_ItemPaid
        ItemPaidAmount = E_ItemPaidAmount
        ItemDesc = E_ItemDesc
        ' This setter calls UpdateGST again, so the final ItemGST is recomputed from the restored
        ' charge and flag rather than taken from E_ItemGST.
        ItemGstApplicable = E_ItemGstApplicable
        RptServiceChargeAmount = E_RptServiceChargeAmount
        ServiceBenefitAmount = E_ServiceBenefitAmount
        ServiceExplanationCode = E_ServiceExplanationCode
        ' Goes through the unchecked setter, so the saved value is put back as it was, without
        ' rounding or a range check against AgencyOldPayAmount, which is restored on the next line.
        setAgencyPayAmount(E_AgencyPayAmount)
        ' Restored after the agency payment, matching the comment above.
        AgencyOldPayAmount = E_AgencyOldPayAmount
        ADLCognitiveBehaviouralInd = E_ADLCognitiveBehaviouralInd
        ADLEatingInd = E_ADLEatingInd
        ADLPersonalHygieneInd = E_ADLPersonalHygieneInd
        ADLToiletingContinenceInd = E_ADLToiletingContinenceInd
        ADLToolEnum = E_ADLToolEnum
        ADLTransferMobilityInd = E_ADLTransferMobilityInd
        AdmissionDate = E_AdmissionDate
        BreakInEpisodeOfCareEnum = E_BreakInEpisodeOfCareEnum
        CarerInd = E_CarerInd
        DischargeDate = E_DischargeDate
        EndDateBreakInEpisode = E_EndDateBreakInEpisode
        LivesAloneInd = E_LivesAloneInd
        NumberOfCNCHours = E_NumberOfCNCHours
        NumberOfCNCVisits = E_NumberOfCNCVisits
        NumberOfENHours = E_NumberOfENHours
        NumberOfENVisits = E_NumberOfENVisits
        NumberOfNSSHours = E_NumberOfNSSHours
        NumberOfNSSVisits = E_NumberOfNSSVisits
        NumberOfTeeth = E_NumberOfTeeth
        NumberOfRNHours = E_NumberOfRNHours
        NumberOfRNVisits = E_NumberOfRNVisits
        OpticalScript = E_OpticalScript
        OpticalScriptEnum = E_OpticalScriptEnum
        SecondDeviceInd = E_SecondDeviceInd
        StartDateBreakInEpisode = E_StartDateBreakInEpisode
        ToothNum = E_ToothNum
        UpperLowerJawCde = E_UpperLowerJawCde
        ' As with the self-deemed pair, the enum restored last decides the final jaw code.
        UpperLowerJawCdeEnum = E_UpperLowerJawCdeEnum
        RepGSTIND = E_RepGSTIND
        ' Cancels the dirty flag set by all the setter calls above.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' True when the service carries any processing outcome: an explanation code, a benefit amount,
    ''' or a patient count.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property ShowProcessing() As Boolean Implements IIHVoucherService.ShowProcessing

        Get
            ' Trim turns Nothing into an empty string, so an absent code falls through to the next
            ' test.
            If Trim(ServiceExplanationCode) <> "" Then
                Return True

            ElseIf ServiceBenefitAmount > 0 OrElse ServiceBenefitAmount IsNot Nothing AndAlso ServiceBenefitAmount <> ChargeAmount Or Not String.IsNullOrEmpty(ServiceExplanationCode) Then
                ' Reached when the ElseIf above holds. AndAlso binds tighter than Or and OrElse,
                ' so the test reads (benefit > 0) OrElse (benefit present AndAlso benefit <>
                ' charge) Or (code not null or empty). A Nothing benefit makes the comparisons
                ' Nothing, which counts as false. A code of only spaces fails the Trim test above
                ' but passes the last clause and lands here.
                Return True
            ElseIf (NoOfPatientsSeen > 0) Then

                ' A Nothing patient count gives a Nothing comparison, which is treated as false.
                Return True
            End If
            Return False

        End Get
    End Property

#Region " Bill Adjustment "
    ''' <summary>
    ''' Outstanding amount before any pending agency payment, rounded to cents. For example, a total
    ''' of 110 with 40 already paid gives 70.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property Due() As Decimal Implements IGPCVoucherService.Due
        Get
            Return Math.Round(ItemTotal - ItemPaidAmount, 2)
        End Get
    End Property

    ''' <summary>
    ''' Amount still open after the pending agency payment, with the previous payment added back.
    ''' For example, Due 70, pay 30 and old 10 give 50.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property Balance() As Decimal Implements IGPCVoucherService.Balance
        Get
            Return Math.Round(Due - AgencyPayAmount + AgencyOldPayAmount, 2)

        End Get
    End Property

    ''' <summary>
    ''' Plain stored value with no notification, rounding or edit snapshot.
    ''' </summary>
    Public Property ToPayMedicareReport As Decimal Implements IGPCVoucherService.ToPayMedicareReport
        Get
            Return mToPayMedicareReport
        End Get
        Set(value As Decimal)
            mToPayMedicareReport = value
        End Set
    End Property

    ''' <summary>
    ''' Checked entry point for the pending agency payment. The value is rounded, checked against
    ''' zero and against Due plus AgencyOldPayAmount, and rejected with a BillException if it falls
    ''' outside.
    ''' </summary>
    Public Property AgencyPayAmount() As Decimal Implements IGPCVoucherService.AgencyPayAmount
        Get
            Return _AgencyPayAmount
        End Get
        Set(ByVal Value As Decimal)

            ' Trim value to 2 decimal places
            Value = Math.Round(Value, 2)

            ' Check limits
            Dim errText As String = ""
            ' A negative payment would raise the balance. The clamped value is not kept, because
            ' the throw below happens before [Set].
            If Value < 0 Then
                Value = 0
                errText = "Payment cannot be negative"
            End If
            ' The ceiling adds back the old payment. For example, with Due 70 and old 10, 85.004
            ' rounds to 85.00, exceeds 80 and is rejected. If Due plus old is negative, even zero
            ' exceeds it.
            If Value > Due + AgencyOldPayAmount Then
                Value = Due + AgencyOldPayAmount
                errText = "Payment cannot exceed due amount"
            End If

            ' Throw exception if error occurred
            If Trim(errText) <> "" Then
                ' The field keeps its previous value, and no event is raised.
                Throw New BillException(errText)
            End If

            [Set](_AgencyPayAmount, Value, "AgencyPayAmount")
        End Set
    End Property
    ''' <summary>
    ''' Unchecked entry point used by RestoreState and callers that already hold a valid amount. The
    ''' equality test stops a value that only differs in scale, such as 5.0 against 5.00, from
    ''' counting as a change under [Set]'s text comparison.
    ''' </summary>
    Public Sub setAgencyPayAmount(ByVal amt As Decimal) Implements IGPCVoucherService.setAgencyPayAmount
        ' Check if setter is called twice with same value
        If _AgencyPayAmount = amt Then Exit Sub

        ' Set value - without 2 decimal place trimming, limit checking, etc
        [Set](_AgencyPayAmount, amt, "AgencyPayAmount")
    End Sub

    ''' <summary>
    ''' Stored unrounded but read rounded to two places, so Balance and the AgencyPayAmount ceiling
    ''' see cents.
    ''' </summary>
    Public Property AgencyOldPayAmount() As Decimal
        Get
            Return Math.Round(_AgencyOldPayAmount, 2)
        End Get
        Set(ByVal Value As Decimal)

            ' Check if setter is called twice with same value
            If _AgencyOldPayAmount = Value Then Exit Property

            ' Set value
            [Set](_AgencyOldPayAmount, Value, "AgencyOldPayAmount")
        End Set
    End Property
    ''' <summary>
    ''' Moves the pending agency payment into ItemPaidAmount and recomputes the paid flag. For
    ''' example, a total of 110 with 40 paid and 70 pending ends at 110 paid, 0 pending and ItemPaid
    ''' True.
    ''' </summary>
    Public Sub Pay() Implements IGPCVoucherService.Pay
        ' Apply to other columns
        ItemPaidAmount += AgencyPayAmount
        ' Zero goes through the checked setter after ItemPaidAmount has already grown. If Due plus
        ' AgencyOldPayAmount is now negative, the setter throws with the paid amount already
        ' updated.
        AgencyPayAmount = 0I

        ' Set paid indicator
        If ItemPaidAmount = ItemTotal Then
            ' The comparison is exact, so an amount paid above the total leaves ItemPaid False.
            ItemPaid = True
        Else
            ItemPaid = False
        End If
    End Sub
    ''' <summary>
    ''' Discards the pending agency payment without applying it, then re-derives the paid flag from
    ''' the amounts already paid.
    ''' </summary>
    Public Sub resetPay() Implements IGPCVoucherService.resetPay
        ' Apply to other columns
        AgencyPayAmount = 0I

        ' Set paid indicator
        If ItemPaidAmount = ItemTotal Then
            ItemPaid = True
        Else
            ItemPaid = False
        End If
    End Sub
#End Region


    '' Private members
    Private _AgencyPayAmount As Decimal
    ''' <summary>
    ''' Snapshot copies of the agency amounts, filled by SaveState and written back by RestoreState.
    ''' </summary>
    Private E_AgencyPayAmount As Decimal
    Private _AgencyOldPayAmount As Decimal
    Private E_AgencyOldPayAmount As Decimal

    ''' <summary>
    ''' Called from the ChargeAmount and ItemGstApplicable setters, and writes through the ItemGST
    ''' property so listeners are notified. For a rate of 0.1, a charge of 45.55 gives 4.555, which
    ''' Math.Round's default half-to-even rule makes 4.56.
    ''' </summary>
    Private Sub UpdateGST()

        If _ItemGstApplicable Then
            ItemGST = Math.Round(ChargeAmount * GSTRate, 2)
        Else
            ItemGST = 0
        End If
    End Sub

    Private mToPayMedicareReport As Decimal


    ''' <summary>
    ''' The requested type is ignored; each call returns a new VoucherServiceDBLayer.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        getSearchableObject = New VoucherServiceDBLayer
    End Function
End Class
