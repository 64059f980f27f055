' Holds one claim's header data, its vouchers and ACIR encounters, and the result of sending it.
' Every tracked property setter goes through [Set] or SetNullable: a real change stores the value,
' raises PropertyChanged, and calls RowUpdated, which moves RowState from UnModified to Modified
' and marks the edit as dirty. BeginEdit snapshots the scalar fields into the E_ fields,
' CancelEdit restores them through the same setters, and EndEdit raises EditComplete only if
' something changed in between. CreateClaim groups loose vouchers into claims through
' ClaimManager. PatientName, DoctorName and GetText build display text from the claim and its
' vouchers.
Imports GPC.HIC.Interfaces
Imports GPC.Application.Common
Imports GPC.HIC.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

<KnownType(GetType(BillItemCost)), _
 KnownType(GetType(Voucher)), _
 KnownType(GetType(VoucherService)), _
 KnownType(GetType(ServiceDetail)), _
 KnownType(GetType(ACIREncounter)), _
 KnownType(GetType(ACIREpisode))> _
Partial Public Class Claim
    Implements INotifyPropertyChanged, IEditableObject, IHDataObject, IClaim, IBBClaim, IDVAClaim, IGPCDataObject, IACIRClaim, IDVAAlliedClaim


#Region " Set Deleted "

    ''' <summary>
    ''' Starts at ObjectState's default value until SetAdded, SetModified, SetDelete, RowStateWCF or
    ''' RowUpdated assigns it. RowUpdated promotes only UnModified, so Added and Deleted survive
    ''' later property edits.
    ''' </summary>
    Private _RowState As ObjectState

    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements GPC.Application.Common.IGPCDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements GPC.Application.Common.IGPCDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Public ReadOnly Property RowState() As ObjectState Implements IGPCDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Writable counterpart of RowState that assigns the field directly, with no transition rule
    ''' and no notification. It lets serialized state be written back onto the object.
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
    ''' Called by [Set] and SetNullable after each real change. An Added row stays Added and a
    ''' Deleted row stays Deleted. The dirty flag it sets is what lets EndEdit raise EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = ObjectState.UnModified Then
            _RowState = ObjectState.Modified
        End If

        _IsEditableDirty = True
    End Sub

    ''' <summary>
    ''' Resets RowState to UnModified whatever it was, Deleted included. It leaves the edit dirty
    ''' flag and the edit snapshot untouched.
    ''' </summary>
    Public Sub AcceptChanges() Implements IGPCDataObject.AcceptChanges
        _RowState = ObjectState.UnModified
    End Sub

    ''' <summary>
    ''' Generic change detector for reference and value fields. Nothing and Nothing are equal.
    ''' Nothing against a value is a change, so a string going from Nothing to "" notifies.
    ''' Otherwise the two values are compared by ToString text. The field is assigned before
    ''' OnPropertyChanged, so handlers read the new value.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        If src Is Nothing AndAlso value Is Nothing Then Return
        If src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
            Return
        End If
        If value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
            Return
        End If
        ' Text comparison, not Equals. Decimal keeps its scale in ToString, so setting
        ' ClaimChargeAmount from 10.5 to 10.50 gives "10.5" against "10.50" and counts as a change
        ' even though the amounts are equal. Booleans compare as "True"/"False" and enums by their
        ' ToString text.
        If src.ToString() = value.ToString() Then Return
        src = value
        OnPropertyChanged(propName)
        RowUpdated()
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' Date values compare by their ticks, so the same calendar day with a different time of
        ' day counts as a change and notifies.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub


#End Region

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Overridable hook. Every tracked setter, and RestoreState through them, reports changes here
    ''' by property name.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
    End Sub

    ''' <summary>
    ''' Plain field assignment: changing ClaimProxyID raises no PropertyChanged, does not touch
    ''' RowState, and is not part of the edit snapshot.
    ''' </summary>
    Private _ClaimProxyID As Integer
    Public Property ClaimProxyID() As Integer
        Get
            Return _ClaimProxyID
        End Get
        Set(ByVal Value As Integer)
            _ClaimProxyID = Value
        End Set

    End Property


    Private _ClaimMessage As String
    Public Property ClaimMessage As String Implements IClaim.ClaimMessage
        Get
            Return _ClaimMessage
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ClaimMessage, value, "ClaimMessage")
        End Set
    End Property

    Private _ID As System.Nullable(Of Integer)
    Public Property ID() As System.Nullable(Of Integer) Implements IClaim.ID
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(_ID, value, "ID")
        End Set
    End Property

    Private _AuthorisationDate As System.Nullable(Of Date)
    Public Property AuthorisationDate() As System.Nullable(Of Date) Implements IClaim.AuthorisationDate
        Get
            Return _AuthorisationDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_AuthorisationDate, value, "AuthorisationDate")
        End Set
    End Property

    Private _PmsClaimId As String
    Public Property PmsClaimId() As String Implements IClaim.PmsClaimId
        Get
            Return _PmsClaimId
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_PmsClaimId, value, "PmsClaimId")
        End Set
    End Property

    Private _TransactionId As String
    Public Property TransactionId() As String Implements IClaim.TransactionId
        Get
            Return _TransactionId
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_TransactionId, value, "TransactionId")
        End Set
    End Property


    Private _TransmissionId As String
    Public Property TransmissionId() As String Implements IClaim.TransmissionId
        Get
            Return _TransmissionId
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_TransmissionId, value, "TransmissionId")
        End Set
    End Property

    Private _PayeeProviderNum As String
    Public Property PayeeProviderNum() As String Implements IClaim.PayeeProviderNum
        Get
            Return _PayeeProviderNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_PayeeProviderNum, value, "PayeeProviderNum")
        End Set
    End Property

    Private _StoredContent As String
    Public Property StoredContent() As String Implements IClaim.StoredContent
        Get
            Return _StoredContent
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_StoredContent, value, "StoredContent")
        End Set
    End Property

    Private _DateOfTransmission As System.Nullable(Of Date)
    Public Property DateOfTransmission() As System.Nullable(Of Date) Implements IClaim.DateOfTransmission
        Get
            Return _DateOfTransmission
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_DateOfTransmission, value, "DateOfTransmission")
        End Set
    End Property

    Private _TimeOfTransmission As System.Nullable(Of Date)
    Public Property TimeOfTransmission() As System.Nullable(Of Date) Implements IClaim.TimeOfTransmission
        Get
            Return _TimeOfTransmission
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_TimeOfTransmission, value, "TimeOfTransmission")
        End Set
    End Property

    Private _ClaimType As EClaimTypes
    Public Property ClaimType() As EClaimTypes Implements IClaim.ClaimType
        Get
            Return _ClaimType
        End Get
        Set(ByVal value As EClaimTypes)
            [Set](Of EClaimTypes)(_ClaimType, value, "ClaimType")
        End Set
    End Property

    ''' <summary>
    ''' Vouchers hands out this same list as a non-generic IList. The property is read-only, but the
    ''' list itself can still be added to or removed from. Neither list changes nor VouchersList
    ''' replacing the list notify or mark the row modified.
    ''' </summary>
    Private _Vouchers As New HList(Of Voucher)
    Public ReadOnly Property Vouchers() As System.Collections.IList Implements IClaim.Vouchers
        Get
            Return _Vouchers
        End Get
    End Property

    Public Property VouchersList() As HList(Of Voucher)
        Get
            Return _Vouchers
        End Get
        Set(ByVal Value As HList(Of Voucher))
            _Vouchers = Value
        End Set
    End Property

    ''' <summary>
    ''' Same arrangement as the voucher list: ACIREncounters exposes the list read-only as IList,
    ''' and ACIREncountersList can swap in a new instance silently.
    ''' </summary>
    Private _ACIREncounters As New HList(Of ACIREncounter)
    Public ReadOnly Property ACIREncounters() As System.Collections.IList Implements IACIRClaim.ACIREncounters
        Get
            Return _ACIREncounters
        End Get
    End Property

    Public Property ACIREncountersList() As HList(Of ACIREncounter)
        Get
            Return _ACIREncounters
        End Get
        Set(ByVal Value As HList(Of ACIREncounter))
            _ACIREncounters = Value
        End Set
    End Property

    Private _ServicingProviderNum As String
    Public Property ServicingProviderNum() As String Implements IClaim.ServicingProviderNum
        Get
            Return _ServicingProviderNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ServicingProviderNum, value, "ServicingProviderNum")
        End Set
    End Property

    ''' <summary>
    ''' Starts at Undefined rather than the enum's zero value, so a new claim has an explicit unset
    ''' status until one is assigned.
    ''' </summary>
    Private _ClaimStatus As EClaimStatus = EClaimStatus.Undefined
    Public Property ClaimStatus() As EClaimStatus Implements IClaim.ClaimStatus
        Get
            Return _ClaimStatus
        End Get
        Set(ByVal value As EClaimStatus)
            [Set](Of EClaimStatus)(_ClaimStatus, value, "ClaimStatus")
        End Set
    End Property

    Private _ClaimChargeAmount As Decimal
    Public Property ClaimChargeAmount() As Decimal Implements IClaim.ClaimChargeAmount
        Get
            Return _ClaimChargeAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](Of Decimal)(_ClaimChargeAmount, value, "ClaimChargeAmount")
        End Set
    End Property

    Private _BSBCode As String
    Public Property BSBCode() As String Implements IClaim.BSBCode
        Get
            Return _BSBCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_BSBCode, value, "BSBCode")
        End Set
    End Property

    Private _BankAccountNum As String
    Public Property BankAccountNum() As String Implements IClaim.BankAccountNum
        Get
            Return _BankAccountNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_BankAccountNum, value, "BankAccountNum")
        End Set
    End Property

    Private _BankAccountName As String
    Public Property BankAccountName() As String Implements IClaim.BankAccountName
        Get
            Return _BankAccountName
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_BankAccountName, value, "BankAccountName")
        End Set
    End Property

    Private _ClaimDate As System.Nullable(Of Date)
    Public Property ClaimDate() As System.Nullable(Of Date) Implements IClaim.ClaimDate
        Get
            Return _ClaimDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_ClaimDate, value, "ClaimDate")
        End Set
    End Property

    Private _ClaimBenefitPaid As Decimal
    Public Property ClaimBenefitPaid() As Decimal Implements IClaim.ClaimBenefitPaid
        Get
            Return _ClaimBenefitPaid
        End Get
        Set(ByVal value As Decimal)
            [Set](Of Decimal)(_ClaimBenefitPaid, value, "ClaimBenefitPaid")
        End Set
    End Property

    Private _RptClaimChargeAmount As Decimal
    Public Property RptClaimChargeAmount() As Decimal Implements IClaim.RptClaimChargeAmount
        Get
            Return _RptClaimChargeAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](Of Decimal)(_RptClaimChargeAmount, value, "RptClaimChargeAmount")
        End Set
    End Property

    Private _DepositAmount As Decimal
    Public Property DepositAmount() As Decimal Implements IClaim.DepositAmount
        Get
            Return _DepositAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](Of Decimal)(_DepositAmount, value, "DepositAmount")
        End Set
    End Property


    Private _PaymentRunDate As System.Nullable(Of Date)
    Public Property PaymentRunDate() As System.Nullable(Of Date) Implements IClaim.PaymentRunDate
        Get
            Return _PaymentRunDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_PaymentRunDate, value, "PaymentRunDate")
        End Set
    End Property


    Private _PaymentRunNum As String
    Public Property PaymentRunNum() As String Implements IClaim.PaymentRunNum
        Get
            Return _PaymentRunNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_PaymentRunNum, value, "PaymentRunNum")
        End Set
    End Property

    Private _ServiceTypeCde As String
    Public Property ServiceTypeCde() As String Implements IClaim.ServiceTypeCde
        Get
            Return _ServiceTypeCde
        End Get
        Set(ByVal value As String)
            ' The string and its enum are kept in step. After storing the code, the enum field is
            ' recomputed from it by HICConverter. Each half goes through [Set] separately, so
            ' either, both or neither may notify. Writing the fields rather than the properties
            ' keeps the two setters from calling each other.
            [Set](Of String)(_ServiceTypeCde, value, "ServiceTypeCde")
            [Set](Of EServiceTypeCde)(_ServiceTypeCdeEnum, HICConverter.GetEnumFromServiceTypeCde(value), "ServiceTypeCdeEnum")
        End Set
    End Property

    Private _ServiceTypeCdeEnum As EServiceTypeCde
    Public Property ServiceTypeCdeEnum() As EServiceTypeCde Implements IClaim.ServiceTypeCdeEnum
        Get
            Return _ServiceTypeCdeEnum
        End Get
        Set(ByVal value As EServiceTypeCde)
            ' Reverse of the ServiceTypeCde setter: the code string is regenerated from the enum
            ' with HICConverter.GetCode, so after this the string is always the converter's code
            ' for the enum.
            [Set](Of EServiceTypeCde)(_ServiceTypeCdeEnum, value, "ServiceTypeCdeEnum")
            [Set](Of String)(_ServiceTypeCde, HICConverter.GetCode(value), "ServiceTypeCde")
        End Set
    End Property


    Private _ClaimCertifiedDate As System.Nullable(Of Date)
    ''' <summary>
    ''' One backing field serves both the DVA and DVA allied claim interfaces, so setting it through
    ''' either interface changes both.
    ''' </summary>
    Public Property ClaimCertifiedDate() As System.Nullable(Of Date) Implements IDVAClaim.ClaimCertifiedDate, IDVAAlliedClaim.ClaimCertifiedDate
        Get
            Return _ClaimCertifiedDate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_ClaimCertifiedDate, value, "ClaimCertifiedDate")
        End Set
    End Property

    Private _ClaimCertifiedInd As Boolean
    Public Property ClaimCertifiedInd() As Boolean Implements IDVAClaim.ClaimCertifiedInd, IDVAAlliedClaim.ClaimCertifiedInd
        Get
            Return _ClaimCertifiedInd
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_ClaimCertifiedInd, value, "ClaimCertifiedInd")
        End Set
    End Property

    Private _InformationProviderNum As String
    Public Property InformationProviderNum() As String Implements IClaim.InformationProviderNum
        Get
            Return _InformationProviderNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_InformationProviderNum, value, "InformationProviderNum")
        End Set
    End Property

    Private _ImmunisingProviderNum As String
    Public Property ImmunisingProviderNum() As String Implements IClaim.ImmunisingProviderNum
        Get
            Return _ImmunisingProviderNum
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ImmunisingProviderNum, value, "ImmunisingProviderNum")
        End Set
    End Property

    Private _ImmunisingProviderHPIO As String
    Public Property ImmunisingProviderHPIO() As String Implements IClaim.ImmunisingProviderHPIO
        Get
            Return _ImmunisingProviderHPIO
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ImmunisingProviderHPIO, value, "ImmunisingProviderHPIO")
        End Set
    End Property

    Private _ImmunisingProviderHPII As String
    Public Property ImmunisingProviderHPII() As String Implements IClaim.ImmunisingProviderHPII
        Get
            Return _ImmunisingProviderHPII
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ImmunisingProviderHPII, value, "ImmunisingProviderHPII")
        End Set
    End Property

    Private _InformationProviderHPIO As String
    Public Property InformationProviderHPIO() As String Implements IClaim.InformationProviderHPIO
        Get
            Return _InformationProviderHPIO
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_InformationProviderHPIO, value, "InformationProviderHPIO")
        End Set
    End Property

    Private _InformationProviderHPII As String
    Public Property InformationProviderHPII() As String Implements IClaim.InformationProviderHPII
        Get
            Return _InformationProviderHPII
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_InformationProviderHPII, value, "InformationProviderHPII")
        End Set
    End Property

    Private _Overseas As Boolean
    Public Property Overseas() As Boolean Implements IClaim.Overseas
        Get
            Return _Overseas
        End Get
        Set(ByVal value As Boolean)
            [Set](Of Boolean)(_Overseas, value, "Overseas")
        End Set
    End Property


    Private _LastUpdatedByCode As String
    Public Property LastUpdatedByCode() As String Implements IClaim.LastUpdatedByCode
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property

    Private _CreatedTimestamp As System.Nullable(Of Date)
    Public Property CreatedTimestamp() As System.Nullable(Of Date) Implements IClaim.CreatedTimestamp
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property

    Private _LastUpdatedTimestamp As System.Nullable(Of Date)
    Public Property LastUpdatedTimestamp() As System.Nullable(Of Date) Implements IClaim.LastUpdatedTimestamp
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

    Private _ClaimErrorCode As String
    Public Property ClaimErrorCode() As String Implements IClaim.ClaimErrorCode
        Get
            Return _ClaimErrorCode
        End Get
        Set(ByVal value As String)
            [Set](Of String)(_ClaimErrorCode, value, "ClaimErrorCode")
        End Set
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property ServicePayeeProv() As String
        Get
            ' VB's Trim turns Nothing into "", and Nothing compares equal to "", so a payee number
            ' that is Nothing, empty or only spaces falls back to ServicingProviderNum. For
            ' example, payee "  " with servicing "S1" gives "S1".
            If Trim(PayeeProviderNum) <> "" Then
                Return PayeeProviderNum
            Else
                Return ServicingProviderNum
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fetch/tried flags and ErrorMsg below are plain fields: no PropertyChanged, no RowState
    ''' change, and no part in SaveState or RestoreState.
    ''' </summary>
    Private mPaymentFetched As Boolean
    Public Property PaymentFetched() As Boolean
        Get
            Return mPaymentFetched
        End Get
        Set(ByVal Value As Boolean)
            mPaymentFetched = Value
        End Set
    End Property

    Private mProcessingFetched As Boolean
    Public Property ProcessingFetched() As Boolean
        Get
            Return mProcessingFetched
        End Get
        Set(ByVal Value As Boolean)
            mProcessingFetched = Value
        End Set
    End Property

    Private mProcessingTried As Boolean
    Public Property ProcessingTried() As Boolean
        Get
            Return mProcessingTried
        End Get
        Set(ByVal Value As Boolean)
            mProcessingTried = Value
        End Set
    End Property


    Private mErrorMsg As String
    Public Property ErrorMsg() As String
        Get
            Return mErrorMsg
        End Get
        Set(ByVal Value As String)
            mErrorMsg = Value
        End Set
    End Property

#Region " Edit "

    Public Event RemoveMe As EventHandler Implements GPC.Application.Common.IHDataObject.RemoveMe
    Public Event EditComplete As EventHandler Implements GPC.Application.Common.IHDataObject.EditComplete

    Private _IsEditing As Boolean
    <IgnoreDataMember()> _
    Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    ''' <summary>
    ''' True until the first EndEdit. While it holds, CancelEdit asks listeners to remove the object
    ''' through RemoveMe instead of restoring a snapshot.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    <IgnoreDataMember()> _
    Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property


    Public Sub BeginEdit() Implements IHDataObject.BeginEdit
        ' Only the first BeginEdit of an edit session takes a snapshot. Repeated calls keep the
        ' original, so CancelEdit returns to the state from before the session began.
        If Not _IsEditing Then SaveState() 'Save state data for CancelEdit  
        _IsEditing = True 'Set Editng mode on
    End Sub


    Public Sub CancelEdit() Implements IHDataObject.CancelEdit
        ' A never-committed object is discarded rather than restored. RemoveMe is raised and the
        ' snapshot is not used.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            If _IsEditing Then
                ' RestoreState writes back through the property setters, so each restored field
                ' raises PropertyChanged and calls RowUpdated. An UnModified row therefore becomes
                ' Modified when any field actually reverts.
                RestoreState() 'Restore state from last SaveState call 
                _IsEditing = False ' Stop Editing mode
            End If
        End If
        ' Cleared after the restore so the setter activity from RestoreState does not count as an
        ' edit for a later EndEdit.
        _IsEditableDirty = False 'Not fire event 
    End Sub

    Public Sub EndEdit() Implements IHDataObject.EndEdit
        _IsEditing = False ' Stop Editing mode

        ' EditComplete fires only when at least one tracked setter changed a value since the last
        ' SaveState, RestoreState, CancelEdit or EndEdit. Committing with no change is silent.
        If _IsEditableDirty Then RaiseEvent EditComplete(Me, EventArgs.Empty)
        _IsEditableDirty = False
        ' From here on the object counts as committed, so a later CancelEdit restores from the
        ' snapshot instead of raising RemoveMe.
        _IsEditableNew = False
    End Sub

    ''' <summary>
    ''' Set by RowUpdated; cleared by SaveState, RestoreState, CancelEdit and EndEdit. It is what
    ''' decides whether EndEdit raises EditComplete.
    ''' </summary>
    Private _IsEditableDirty As Boolean

    ''' <summary>
    ''' Copies the tracked scalar fields directly, bypassing the setters, so taking a snapshot
    ''' raises nothing. ClaimMessage, ClaimProxyID, the voucher and encounter lists,
    ''' TransmissionResult and the fetch/error fields are not in the snapshot, so CancelEdit leaves
    ''' them as they are.
    ''' </summary>
    Protected Overridable Sub SaveState()

        E_ID = _ID
        E_AuthorisationDate = _AuthorisationDate
        E_PmsClaimId = _PmsClaimId
        E_TransactionId = _TransactionId
        E_TransmissionId = _TransmissionId
        E_PayeeProviderNum = _PayeeProviderNum
        E_StoredContent = _StoredContent
        E_DateOfTransmission = _DateOfTransmission
        E_TimeOfTransmission = _TimeOfTransmission
        E_ClaimType = _ClaimType
        E_ServicingProviderNum = _ServicingProviderNum
        E_ClaimStatus = _ClaimStatus
        E_ClaimChargeAmount = _ClaimChargeAmount
        E_BSBCode = _BSBCode
        E_BankAccountNum = _BankAccountNum
        E_BankAccountName = _BankAccountName
        E_ClaimDate = _ClaimDate
        E_ClaimBenefitPaid = _ClaimBenefitPaid
        E_RptClaimChargeAmount = _RptClaimChargeAmount
        E_DepositAmount = _DepositAmount
        E_PaymentRunDate = _PaymentRunDate
        E_PaymentRunNum = _PaymentRunNum
        E_ServiceTypeCde = _ServiceTypeCde
        E_ServiceTypeCdeEnum = _ServiceTypeCdeEnum
        E_ClaimCertifiedDate = _ClaimCertifiedDate
        E_ClaimCertifiedInd = _ClaimCertifiedInd
        E_InformationProviderNum = _InformationProviderNum
        E_ImmunisingProviderNum = _ImmunisingProviderNum
        E_InformationProviderHPIO = _InformationProviderHPIO
        E_InformationProviderHPII = _InformationProviderHPII
        E_ImmunisingProviderHPIO = _ImmunisingProviderHPIO
        E_ImmunisingProviderHPII = _ImmunisingProviderHPII
        E_Overseas = _Overseas
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        E_ClaimErrorCode = _ClaimErrorCode

        ' Changes are counted only from the moment of the snapshot.
        _IsEditableDirty = False 'Not fire event 
    End Sub

    ''' <summary>
    ''' Assigns through the public properties, so only fields whose value differs from the snapshot,
    ''' by the [Set]/SetNullable comparison, notify and mark the row.
    ''' </summary>
    Protected Overridable Sub RestoreState()

        ID = E_ID
        AuthorisationDate = E_AuthorisationDate
        PmsClaimId = E_PmsClaimId
        TransactionId = E_TransactionId
        TransmissionId = E_TransmissionId
        PayeeProviderNum = E_PayeeProviderNum
        StoredContent = E_StoredContent
        DateOfTransmission = E_DateOfTransmission
        TimeOfTransmission = E_TimeOfTransmission
        ClaimType = E_ClaimType
        ServicingProviderNum = E_ServicingProviderNum
        ClaimStatus = E_ClaimStatus
        ClaimChargeAmount = E_ClaimChargeAmount
        BSBCode = E_BSBCode
        BankAccountNum = E_BankAccountNum
        BankAccountName = E_BankAccountName
        ClaimDate = E_ClaimDate
        ClaimBenefitPaid = E_ClaimBenefitPaid
        RptClaimChargeAmount = E_RptClaimChargeAmount
        DepositAmount = E_DepositAmount
        PaymentRunDate = E_PaymentRunDate
        PaymentRunNum = E_PaymentRunNum
        ' The order matters here. ServiceTypeCde sets both string and enum, then
        ' ServiceTypeCdeEnum overwrites the string with HICConverter.GetCode of the saved enum.
        ' The restored string is the converter's code, not necessarily the exact saved text.
        ServiceTypeCde = E_ServiceTypeCde
        ServiceTypeCdeEnum = E_ServiceTypeCdeEnum
        ClaimCertifiedDate = E_ClaimCertifiedDate
        ClaimCertifiedInd = E_ClaimCertifiedInd
        InformationProviderNum = E_InformationProviderNum
        ImmunisingProviderNum = E_ImmunisingProviderNum
        InformationProviderHPIO = E_InformationProviderHPIO
        InformationProviderHPII = E_InformationProviderHPII
        ImmunisingProviderHPIO = E_ImmunisingProviderHPIO
        ImmunisingProviderHPII = E_ImmunisingProviderHPII
        Overseas = E_Overseas
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        ClaimErrorCode = E_ClaimErrorCode
        _IsEditableDirty = False 'Not fire event 
    End Sub


    ''' <summary>
    ''' Snapshot fields written only by SaveState and read only by RestoreState. Before the first
    ''' BeginEdit they hold their type defaults.
    ''' </summary>
    Dim E_ID As System.Nullable(Of Integer)
    Dim E_AuthorisationDate As System.Nullable(Of Date)
    Dim E_PmsClaimId As String
    Dim E_TransactionId As String
    Dim E_TransmissionId As String
    Dim E_PayeeProviderNum As String
    Dim E_StoredContent As String
    Dim E_DateOfTransmission As System.Nullable(Of Date)
    Dim E_TimeOfTransmission As System.Nullable(Of Date)
    Dim E_ClaimType As EClaimTypes
    Dim E_ServicingProviderNum As String
    Dim E_ClaimStatus As EClaimStatus
    Dim E_ClaimChargeAmount As Decimal
    Dim E_BSBCode As String
    Dim E_BankAccountNum As String
    Dim E_BankAccountName As String
    Dim E_ClaimDate As System.Nullable(Of Date)
    Dim E_ClaimBenefitPaid As Decimal
    Dim E_RptClaimChargeAmount As Decimal
    Dim E_DepositAmount As Decimal
    Dim E_PaymentRunDate As System.Nullable(Of Date)
    Dim E_PaymentRunNum As String
    Dim E_ServiceTypeCde As String
    Dim E_ServiceTypeCdeEnum As EServiceTypeCde
    Dim E_ClaimCertifiedDate As System.Nullable(Of Date)
    Dim E_ClaimCertifiedInd As Boolean
    Dim E_InformationProviderNum As String
    Dim E_ImmunisingProviderNum As String
    Dim E_ImmunisingProviderHPIO As String
    Dim E_ImmunisingProviderHPII As String
    Dim E_InformationProviderHPIO As String
    Dim E_InformationProviderHPII As String
    Dim E_Overseas As Boolean
    Dim E_LastUpdatedByCode As String
    Dim E_CreatedTimestamp As System.Nullable(Of Date)
    Dim E_LastUpdatedTimestamp As System.Nullable(Of Date)
    Dim E_ClaimErrorCode As String


#End Region


#Region " Sub/Funct other only related to server side "

    ''' <summary>
    ''' Builds a grouping key from service type, BB or DVA voucher kind, servicing and payee
    ''' provider numbers and the hospital flag. It throws when the service type is blank, or when
    ''' both provider numbers are blank, Trim treating Nothing as blank. A voucher matching both
    ''' interface checks is tagged "BB" because that test comes first.
    ''' </summary>
    Private Shared Function GetVoucherHash(ByVal v As IVoucher) As String
        Dim key As String = ""

        If Trim(v.ServiceTypeCde) = "" Then
            Throw New Exception("Service Type Cde is empty")
        End If
        If Trim(v.ServicingProviderNum) = "" AndAlso Trim(v.PayeeProviderNum) = "" Then
            Throw New Exception("Both Servicing and Payee Provider is empty")
        End If

        key &= v.ServiceTypeCde

        If TypeOf v Is IBBVoucher Then
            key &= "BB"
        ElseIf TypeOf v Is IDVAVoucher Then
            key &= "DVA"
        End If

        key &= v.ServicingProviderNum & v.PayeeProviderNum
        ' For example, service type "T", a BB voucher, servicing "P1", empty payee and HospitalInd
        ' set gives "TBBP1HOSPITAL".
        If v.HospitalInd Then key &= "HOSPITAL"
        Return key

    End Function


    ''' <summary>
    ''' Hands the grouping to ClaimManager.CreateClaim with a new ClaimDBLayer and passes the
    ''' options straight through. It then copies the returned ArrayList into a typed list.
    ''' </summary>
    Public Shared Function CreateClaim( _
            ByVal vouchers As System.Collections.IList, _
            Optional ByVal DoNotGenClaimID As Boolean = False, _
            Optional ByVal MaxBatch As Integer = 1) As List(Of Claim)

        Dim claimList As New List(Of Claim)
        Dim hash As Object = Nothing
        Dim myCol As ArrayList = ClaimManager.CreateClaim(vouchers, _
            New ClaimDBLayer, hash, DoNotGenClaimID, MaxBatch)
        ' The loop variable is typed Claim, so every element ClaimManager returns must be a Claim;
        ' any other element type fails the cast here.
        For Each c As Claim In myCol
            claimList.Add(c)
        Next

        Return claimList
    End Function

#End Region

#Region "Client side only functions"

    ''' <summary>
    ''' Each claim starts with its own empty TransmissionResult. ResultCode, ResultMessage,
    ''' ResultType and ClearResult all read or act on whichever instance TransmissionResultWCF last
    ''' installed.
    ''' </summary>
    Private _TransmissionResult As New TransmissionResult
    Public ReadOnly Property TransmissionResult() As ITransmissionResult Implements IClaim.TransmissionResult
        Get
            Return _TransmissionResult
        End Get
    End Property

    Public Property TransmissionResultWCF() As TransmissionResult
        Get
            Return _TransmissionResult
        End Get
        Set(ByVal Value As TransmissionResult)
            _TransmissionResult = Value
        End Set
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property PatientName() As String
        Get
            ' For the three ACIR bulk-bill types the name comes from the first encounter, family
            ' name first. If such a claim has no encounters, control falls through to the voucher
            ' rule below.
            If Me.ClaimType = EClaimTypes.ACIREpisodeBulkBill OrElse _
                Me.ClaimType = EClaimTypes.ACIRDiagnoticImagingBulkBill OrElse _
                Me.ClaimType = EClaimTypes.ACIRPathologyBulkBill Then
                If Me.ACIREncountersList.Count > 0 Then
                    Return Me.ACIREncountersList(0).PatientFamilyName & " " & Me.ACIREncountersList(0).PatientFirstName
                End If
            End If

            Dim al As ArrayList = Me.GetOriginalVouchers

            ' A name is given only when exactly one non-adjustment voucher exists. Zero, or two or
            ' more, original vouchers give Nothing, since no single patient can be chosen.
            If al.Count = 1 Then
                Return DirectCast(al(0), Voucher).PatientFamilyName & " " & DirectCast(al(0), Voucher).PatientFirstName
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' Keeps vouchers whose IsAdj is false, in list order. Each element of Vouchers is cast to
    ''' Voucher by the loop.
    ''' </summary>
    Public Function GetOriginalVouchers() As ArrayList
        Dim alResult As New ArrayList
        For Each v As Voucher In Me.Vouchers
            If Not v.IsAdj Then
                alResult.Add(v)
            End If
        Next
        Return alResult
    End Function

    <IgnoreDataMember()> _
    Public ReadOnly Property DoctorName() As String
        Get
            If Me.ClaimType = EClaimTypes.ACIREpisodeBulkBill OrElse _
                Me.ClaimType = EClaimTypes.ACIRDiagnoticImagingBulkBill OrElse _
                Me.ClaimType = EClaimTypes.ACIRPathologyBulkBill Then
                ' For ACIR claims this returns the first encounter's ImmunisingProviderNum as it
                ' stands, not a composed name.
                If Me.ACIREncountersList.Count > 0 Then
                    Return Me.ACIREncountersList(0).ImmunisingProviderNum
                End If
            End If


            Dim al As ArrayList = Me.GetOriginalVouchers

            If al.Count = 1 Then
                ' Same single-original-voucher rule as PatientName, with the doctor's last name
                ' before first name.
                Return DirectCast(al(0), Voucher).DoctorLname & " " & DirectCast(al(0), Voucher).DoctorFname
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Sub ClearResult()
        Me.TransmissionResult.ClearResult()
    End Sub

    <IgnoreDataMember()> _
    Public ReadOnly Property ResultCode() As Integer
        Get
            Return Me.TransmissionResult.ResultCode
        End Get
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property ResultMessage() As String
        Get
            Return Me.TransmissionResult.ResultMessage
        End Get
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property ResultType() As ESendClaimResult
        Get
            Return Me.TransmissionResult.ResultType
        End Get
    End Property

    ''' <summary>
    ''' Sums BillTotal over every voucher, so an empty list gives 0. For example, vouchers of 30.00
    ''' and 12.50 give 42.50. The result is assigned through the property, so the [Set] text
    ''' comparison decides whether a change is reported.
    ''' </summary>
    Public Sub UpdateTotal() Implements IClaim.UpdateTotal
        Dim total As Decimal

        For Each v As IVoucher In Vouchers
            total = total + v.BillTotal
        Next
        ClaimChargeAmount = total
    End Sub

    ''' <summary>
    ''' Builds display text in a fixed order: claim message, error message, then status-specific
    ''' detail. Statuses outside the listed ones add nothing after the messages. The Transmitted
    ''' line has no trailing line break.
    ''' </summary>
    Function GetText() As String
        Dim str As String = ""
        ' VB treats Nothing as equal to "", so a Nothing message is skipped just like an empty
        ' one.
        If ClaimMessage <> "" Then
            str &= ClaimMessage & vbCrLf
        End If
        If Trim(ErrorMsg) <> "" Then
            str &= ErrorMsg & vbCrLf
        End If
        If ClaimStatus = EClaimStatus.Transmitted Then
            str &= "Report not yet available/fetched"
        ElseIf ClaimStatus = EClaimStatus.FullyProcessed OrElse _
                ClaimStatus = EClaimStatus.FullyProcessedWithError OrElse _
                ClaimStatus = EClaimStatus.Settled OrElse _
                ClaimStatus = EClaimStatus.PartiallyProcessed Then
            ' Both FullyProcessed and Settled are shown as "Settled"; PartiallyProcessed is shown
            ' as "Resubmitted".
            If ClaimStatus = EClaimStatus.FullyProcessed Then
                str &= "Status: Settled" & vbCrLf
            ElseIf ClaimStatus = EClaimStatus.FullyProcessedWithError Then
                str &= "Status: Settled but with exception" & vbCrLf
            ElseIf ClaimStatus = EClaimStatus.Settled Then
                str &= "Status: Settled" & vbCrLf
            ElseIf ClaimStatus = EClaimStatus.PartiallyProcessed Then
                str &= "Status: Resubmitted" & vbCrLf
            End If
            str &= "Charge Amt:" & ClaimChargeAmount & ";     "
            str &= "Benefit Paid:" & ClaimBenefitPaid & ";     "
            str &= "Deposit Amt:" & DepositAmount & vbCrLf
            ' With no PaymentRunDate, GetValueOrDefault yields Date.MinValue, shown as 01/01/0001.
            ' The escaped slashes print a literal "/" whatever the culture's date separator.
            str &= "Payment Run Date: " & PaymentRunDate.GetValueOrDefault.ToString("dd\/MM\/yyyy") & ";     "
            str &= "Payment Run Num: " & PaymentRunNum & vbCrLf

            For Each v As Voucher In Vouchers
                For Each s As VoucherService In v.ServicesList
                    ' Only services with a non-blank explanation code produce a line, formatted as
                    ' item number, code and description.
                    If Trim(s.ServiceExplanationCode) <> "" Then
                        If Trim(s.ServiceExplanationDescription) = "" Then
                            ' This stores the looked-up description on the service object itself,
                            ' so GetText changes the vouchers it reads. Later calls find the
                            ' description already filled.
                            s.ServiceExplanationDescription = ExplanationCodeToStr(s.ServiceExplanationCode)
                        End If
                        str &= s.ItemNum & ": " & s.ServiceExplanationCode & " " & _
                            s.ServiceExplanationDescription & vbCrLf
                    End If
                Next
            Next
        End If
        Return str
    End Function


    ''' <summary>
    ''' Looks the code up in the bulk-bill table first and uses the DVA table only when that gives
    ''' an empty or Nothing result. Whatever the DVA lookup returns is passed back as is.
    ''' </summary>
    Function ExplanationCodeToStr(ByVal code As String) As String
        Dim str As String
        'First check from the BB Table
        str = ExplanationCodes.GetText(code)
        If str = "" Then
            str = ExplanationCodes.GetDVAText(code)
        End If
        Return str
    End Function


#End Region

End Class
