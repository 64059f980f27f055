Partial Public Class ServiceDetail
    Implements System.ComponentModel.INotifyPropertyChanged, System.ComponentModel.IEditableObject, GPC.Application.Common.IHDataObject, GPC.HIC.Interfaces.IGPCServiceItem, GPC.Application.Common.IGPCDataObject, SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Declared Const, so other projects that refer to it take its value when they are built. After
    ''' a change they must be rebuilt to see the new prefix.
    ''' </summary>
    Public Const CONS_PRACTICE_SERVICE As String = "P_"
    ''' <summary>
    ''' Backing fields are written only through [Set] or SetNullable in the property setters. Direct
    ''' writes skip PropertyChanged, RowState and the edit dirty flag.
    ''' </summary>
    Private _ID As System.Nullable(Of Integer)
    ''' <summary>
    ''' String fields like this one go through [Set], which compares old and new by their text.
    ''' Assigning equal text raises nothing and leaves RowState and the dirty flag alone.
    ''' </summary>
    Private _Code As String
    Private _HName As String
    ''' <summary>
    ''' Boolean fields start False. On a fresh object, the first True assigned to one raises
    ''' PropertyChanged and calls RowUpdated. Assigning False leaves everything as it was.
    ''' </summary>
    Private _HIsMBS As Boolean
    Private _HIsDVA As Boolean
    Private _HBillDesc As String
    Private _MSubItemNum As String
    ''' <summary>
    ''' Date fields go through SetNullable, where DateTime equality compares ticks only. Assigning
    ''' the same moment with a different DateTimeKind is not seen as a change, and the old Kind
    ''' stays in the field.
    ''' </summary>
    Private _MStartDate As System.Nullable(Of DateTime)
    Private _MEndDate As System.Nullable(Of DateTime)
    Private _MCategory As String
    Private _MGroup As String
    Private _MSubGroup As String
    Private _MItemType As String
    ''' <summary>
    ''' Every DDerived getter reads this value, and they fall back to the H or M value only when it
    ''' holds exactly "D". A null MFeeType compares as an empty string, so it turns the fallback off
    ''' without throwing.
    ''' </summary>
    Private _MFeeType As String
    Private _MProviderType As String
    ''' <summary>
    ''' These change markers are stored as given. Setting one changes no fee or description here,
    ''' but each is tracked like any other field, so it can move an Unchanged row to Modified.
    ''' </summary>
    Private _MIsNewItem As Boolean
    Private _MIsItemChanged As Boolean
    Private _MIsAnaesChanged As Boolean
    Private _MIsDescChanged As Boolean
    Private _MIsFeeChanged As Boolean
    Private _MBenefitType As String
    ''' <summary>
    ''' This fee and the three benefit fees below are mirrored into the cost table by their setters.
    ''' A write to the field alone would leave the table and the field disagreeing.
    ''' </summary>
    Private _MScheduleFee As System.Nullable(Of Decimal) '' SBM-806 missing Benefit amounts 
    Private _MBenefitFee75 As System.Nullable(Of Decimal)
    Private _MBenefitFee85 As System.Nullable(Of Decimal)
    Private _MBenefitFee100 As System.Nullable(Of Decimal)
    ''' <summary>
    ''' DDerivedFeeDesc falls back to this value under fee type "D". Setting MDerivedFeeDesc raises
    ''' PropertyChanged only for its own name, never for DDerivedFeeDesc.
    ''' </summary>
    Private _MDerivedFeeDesc As String
    Private _MAnaesInd As String
    Private _MDescription As String
    Private _MRequestType As String
    ''' <summary>
    ''' The D fee fields that follow are mirrored the same way, each under a key that spells the
    ''' prefix letter by letter, such as SERVICE_D_D_V_A_FEE for DDVAFee.
    ''' </summary>
    Private _DDVAFee As System.Nullable(Of Decimal)
    Private _DLMOFee As System.Nullable(Of Decimal)
    Private _DLMORuralFee As System.Nullable(Of Decimal)
    Private _DDVARuralFee As System.Nullable(Of Decimal)
    Private _DDVAInHospital As System.Nullable(Of Decimal)
    Private _DDVAOutHospital As System.Nullable(Of Decimal)
    ''' <summary>
    ''' Flag fields like these take part in change tracking and in the edit snapshot. They play no
    ''' part in the cost table or in the DDerived fallback.
    ''' </summary>
    Private _DIsRMFS As Boolean
    Private _DIsRVG As Boolean
    Private _DIsVAPIncentive As Boolean
    Private _MIsMBSIncentive As Boolean
    ''' <summary>
    ''' The DDerived getters fall back to these H derived fields. Changing one changes what the
    ''' matching DDerived property reads while MFeeType is "D", yet only the H property's own
    ''' PropertyChanged is raised.
    ''' </summary>
    Private _HDerivedItemBase As String
    ''' <summary>
    ''' Unlike the other H derived fields around it, no DDerived getter falls back to this one.
    ''' </summary>
    Private _HDerivedFeeBase As System.Nullable(Of Decimal)
    Private _HDerivedTmBase As System.Nullable(Of Integer)
    Private _HDerivedTmInterval As System.Nullable(Of Integer)
    Private _HDerivedTmUnitCost As System.Nullable(Of Decimal)
    Private _HDerivedFldQtyCost As System.Nullable(Of Decimal)
    Private _HDerivedFldQtyMax As System.Nullable(Of Integer)
    Private _HDerivedPPCost As System.Nullable(Of Decimal)
    Private _HDerivedPPMax As System.Nullable(Of Integer)
    Private _HDerivedPPMaxCost As System.Nullable(Of Decimal)
    Private _HIsMultiAttend As Boolean
    Private _HIsReferralReq As Boolean
    Private _HIsRequestReq As Boolean
    Private _HIsLSPNReq As Boolean
    Private _HIsMultiProcedure As Boolean
    Private _HIsMCRP As Boolean
    Private _HIsModifyingItem As Boolean
    Private _HIsMRIItem As Boolean
    Private _HBbServiceType As String
    Private _HDvaServiceType As String
    ''' <summary>
    ''' These are the raw D values. Their getters may hand back an H or M value instead, which is
    ''' why SaveState copies these fields directly rather than reading the properties.
    ''' </summary>
    Private _DDerivedFeeDesc As String
    Private _DDerivedItemBase As String
    ''' <summary>
    ''' Each H-named D field shares one H source with its plain twin. When both own values are zero
    ''' or null under fee type "D", the two properties read the same value.
    ''' </summary>
    Private _DDerivedHPPCost As System.Nullable(Of Decimal)
    Private _DDerivedPPCost As System.Nullable(Of Decimal)
    Private _DDerivedPPMax As System.Nullable(Of Integer)
    Private _DDerivedHPPMaxCost As System.Nullable(Of Decimal)
    Private _DDerivedPPMaxCost As System.Nullable(Of Decimal)
    Private _DDerivedTmBase As System.Nullable(Of Integer)
    Private _DDerivedTmInterval As System.Nullable(Of Integer)
    Private _DDerivedHTmUnitCost As System.Nullable(Of Decimal)
    Private _DDerivedTmUnitCost As System.Nullable(Of Decimal)
    Private _DDerivedHFldQtyCost As System.Nullable(Of Decimal)
    Private _DDerivedFldQtyCost As System.Nullable(Of Decimal)
    Private _DDerivedFldQtyMax As System.Nullable(Of Integer)
    ''' <summary>
    ''' This value is separate from HBbServiceType and HDvaServiceType. No code in this class
    ''' derives one of them from another.
    ''' </summary>
    Private _ServiceType As String
    ''' <summary>
    ''' These seven fees and the fifteen customs below are all mirrored into the cost table. GstRate
    ''' is the only Decimal field after them that is not.
    ''' </summary>
    Private _AmaFee As System.Nullable(Of Decimal)
    Private _DiscountFee As System.Nullable(Of Decimal)
    Private _HccFee As System.Nullable(Of Decimal)
    Private _PensionFee As System.Nullable(Of Decimal)
    Private _StandardFee As System.Nullable(Of Decimal)
    Private _ReportFee As System.Nullable(Of Decimal)
    Private _WorkCoverFee As System.Nullable(Of Decimal)
    ''' <summary>
    ''' Custom fees are numbered 1 to 15. Each maps to the key SERVICE_D_CUSTOM with the same
    ''' number, for example Custom7 to SERVICE_D_CUSTOM7.
    ''' </summary>
    Private _Custom1 As System.Nullable(Of Decimal)
    Private _Custom2 As System.Nullable(Of Decimal)
    Private _Custom3 As System.Nullable(Of Decimal)
    Private _Custom4 As System.Nullable(Of Decimal)
    Private _Custom5 As System.Nullable(Of Decimal)
    Private _Custom6 As System.Nullable(Of Decimal)
    Private _Custom7 As System.Nullable(Of Decimal)
    Private _Custom8 As System.Nullable(Of Decimal)
    Private _Custom9 As System.Nullable(Of Decimal)
    Private _Custom10 As System.Nullable(Of Decimal)
    Private _Custom11 As System.Nullable(Of Decimal)
    Private _Custom12 As System.Nullable(Of Decimal)
    Private _Custom13 As System.Nullable(Of Decimal)
    Private _Custom14 As System.Nullable(Of Decimal)
    Private _Custom15 As System.Nullable(Of Decimal)
    ''' <summary>
    ''' The flag and the rate are stored side by side. Nothing in this class applies the rate to a
    ''' fee or reads the flag before doing so.
    ''' </summary>
    Private _GstApplicable As Boolean
    Private _GstRate As system.Nullable(Of decimal )
    ''' <summary>
    ''' The four-argument constructor fills this through the CostDefault property. It is mirrored
    ''' under SERVICE_COST_DEFAULT, the first key UpdateFeeFromCosts reads.
    ''' </summary>
    Private _CostDefault As system.Nullable(Of decimal )
    Private _IsPip As Boolean
    Private _IsNurse As Boolean
    ''' <summary>
    ''' This flag is separate from RowState. Setting it True calls RowUpdated like any other field,
    ''' which moves Unchanged to Modified rather than Deleted. SetDelete leaves this flag untouched.
    ''' </summary>
    Private _IsDeleted As Boolean
    ''' <summary>
    ''' The audit fields are plain data here, and no setter stamps them. Assigning them is tracked
    ''' like any other change, so it moves an Unchanged row to Modified.
    ''' </summary>
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As System.Nullable(Of DateTime)
    Private _LastUpdatedTimestamp As System.Nullable(Of DateTime)
    ''' <summary>
    ''' This field is declared last and copied last in SaveState and RestoreState, although its
    ''' property sits beside HIsDVA. The position has no effect on either copy.
    ''' </summary>
    Private _HIsDVAAllied As Boolean
    ''' <summary>
    ''' E_ fields hold the snapshot taken by SaveState. Every backing field needs an E_ twin plus a
    ''' line in SaveState and in RestoreState, or CancelEdit will not undo changes to it.
    ''' </summary>
    Private E_ID As System.Nullable(Of Integer)
    ''' <summary>
    ''' E_ twins are written only in SaveState and read only in RestoreState. Between edits they
    ''' keep the last snapshot taken.
    ''' </summary>
    Private E_Code As String
    Private E_HName As String
    Private E_HIsMBS As Boolean
    Private E_HIsDVA As Boolean
    Private E_HBillDesc As String
    Private E_MSubItemNum As String
    Private E_MStartDate As System.Nullable(Of DateTime)
    Private E_MEndDate As System.Nullable(Of DateTime)
    Private E_MCategory As String
    Private E_MGroup As String
    Private E_MSubGroup As String
    Private E_MItemType As String
    Private E_MFeeType As String
    Private E_MProviderType As String
    Private E_MIsNewItem As Boolean
    Private E_MIsItemChanged As Boolean
    Private E_MIsAnaesChanged As Boolean
    Private E_MIsDescChanged As Boolean
    Private E_MIsFeeChanged As Boolean
    Private E_MBenefitType As String
    ''' <summary>
    ''' Fee snapshots hold the field values, null included, not the table values. A fee that was
    ''' null is therefore restored as null to the field and as 0 to the cost table.
    ''' </summary>
    Private E_MScheduleFee As System.Nullable(Of Decimal) '' SBM-806 missing Benefit amounts 
    Private E_MBenefitFee75 As System.Nullable(Of Decimal)
    Private E_MBenefitFee85 As System.Nullable(Of Decimal)
    Private E_MBenefitFee100 As System.Nullable(Of Decimal)
    Private E_MDerivedFeeDesc As String
    Private E_MAnaesInd As String
    Private E_MDescription As String
    Private E_MRequestType As String
    Private E_DDVAFee As System.Nullable(Of Decimal)
    Private E_DLMOFee As System.Nullable(Of Decimal)
    Private E_DLMORuralFee As System.Nullable(Of Decimal)
    Private E_DDVARuralFee As System.Nullable(Of Decimal)
    Private E_DDVAInHospital As System.Nullable(Of Decimal)
    Private E_DDVAOutHospital As System.Nullable(Of Decimal)
    Private E_DIsRMFS As Boolean
    Private E_DIsRVG As Boolean
    Private E_DIsVAPIncentive As Boolean
    Private E_MIsMBSIncentive As Boolean
    Private E_HDerivedItemBase As String
    Private E_HDerivedFeeBase As System.Nullable(Of Decimal)
    Private E_HDerivedTmBase As System.Nullable(Of Integer)
    Private E_HDerivedTmInterval As System.Nullable(Of Integer)
    Private E_HDerivedTmUnitCost As System.Nullable(Of Decimal)
    Private E_HDerivedFldQtyCost As System.Nullable(Of Decimal)
    Private E_HDerivedFldQtyMax As System.Nullable(Of Integer)
    Private E_HDerivedPPCost As System.Nullable(Of Decimal)
    Private E_HDerivedPPMax As System.Nullable(Of Integer)
    Private E_HDerivedPPMaxCost As System.Nullable(Of Decimal)
    Private E_HIsMultiAttend As Boolean
    Private E_HIsReferralReq As Boolean
    Private E_HIsRequestReq As Boolean
    Private E_HIsLSPNReq As Boolean
    Private E_HIsMultiProcedure As Boolean
    Private E_HIsMCRP As Boolean
    Private E_HIsModifyingItem As Boolean
    Private E_HIsMRIItem As Boolean
    Private E_HBbServiceType As String
    Private E_HDvaServiceType As String
    ''' <summary>
    ''' This holds the raw D value, which may be blank even while the property showed a fallback. A
    ''' cancel restores the blank, and the fallback shows again only through the getter.
    ''' </summary>
    Private E_DDerivedFeeDesc As String
    Private E_DDerivedItemBase As String
    Private E_DDerivedHPPCost As System.Nullable(Of Decimal)
    Private E_DDerivedPPCost As System.Nullable(Of Decimal)
    Private E_DDerivedPPMax As System.Nullable(Of Integer)
    Private E_DDerivedHPPMaxCost As System.Nullable(Of Decimal)
    Private E_DDerivedPPMaxCost As System.Nullable(Of Decimal)
    Private E_DDerivedTmBase As System.Nullable(Of Integer)
    Private E_DDerivedTmInterval As System.Nullable(Of Integer)
    Private E_DDerivedHTmUnitCost As System.Nullable(Of Decimal)
    Private E_DDerivedTmUnitCost As System.Nullable(Of Decimal)
    Private E_DDerivedHFldQtyCost As System.Nullable(Of Decimal)
    Private E_DDerivedFldQtyCost As System.Nullable(Of Decimal)
    Private E_DDerivedFldQtyMax As System.Nullable(Of Integer)
    Private E_ServiceType As String
    ''' <summary>
    ''' Fee snapshots are kept apart from the cost table. CancelEdit gets table values back only
    ''' through the setters that RestoreState calls.
    ''' </summary>
    Private E_AmaFee As System.Nullable(Of Decimal)
    Private E_DiscountFee As System.Nullable(Of Decimal)
    Private E_HccFee As System.Nullable(Of Decimal)
    Private E_PensionFee As System.Nullable(Of Decimal)
    Private E_StandardFee As System.Nullable(Of Decimal)
    Private E_ReportFee As System.Nullable(Of Decimal)
    Private E_WorkCoverFee As System.Nullable(Of Decimal)
    Private E_Custom1 As System.Nullable(Of Decimal)
    Private E_Custom2 As System.Nullable(Of Decimal)
    Private E_Custom3 As System.Nullable(Of Decimal)
    Private E_Custom4 As System.Nullable(Of Decimal)
    Private E_Custom5 As System.Nullable(Of Decimal)
    Private E_Custom6 As System.Nullable(Of Decimal)
    Private E_Custom7 As System.Nullable(Of Decimal)
    Private E_Custom8 As System.Nullable(Of Decimal)
    Private E_Custom9 As System.Nullable(Of Decimal)
    Private E_Custom10 As System.Nullable(Of Decimal)
    Private E_Custom11 As System.Nullable(Of Decimal)
    Private E_Custom12 As System.Nullable(Of Decimal)
    Private E_Custom13 As System.Nullable(Of Decimal)
    Private E_Custom14 As System.Nullable(Of Decimal)
    Private E_Custom15 As System.Nullable(Of Decimal)
    Private E_GstApplicable As Boolean
    ''' <summary>
    ''' The live GstRate and CostDefault fields are spelled in lower case. VB ignores case in names,
    ''' so they are the same Nullable Decimal type as these twins.
    ''' </summary>
    Private E_GstRate As System.Nullable(Of Decimal)
    Private E_CostDefault As System.Nullable(Of Decimal)
    Private E_IsPip As Boolean
    Private E_IsNurse As Boolean
    Private E_IsDeleted As Boolean
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As System.Nullable(Of DateTime)
    Private E_LastUpdatedTimestamp As System.Nullable(Of DateTime)
    Private E_HIsDVAAllied As Boolean

    '//////////////  COSTS ////////////////
    Private _Costs As BillItemCosts = BillItemCosts.GetNewCosts
    ''' <summary>
    ''' Changed by the state methods below and by RowUpdated. It is not part of the edit snapshot.
    ''' </summary>
    Private _RowState As GPC.Application.Common.ObjectState

    ''' <summary>
    ''' This leaves every field at its default, the cost table as GetNewCosts made it, and RowState
    ''' at the enum's default. No setter runs, so the dirty flag stays False.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Each assignment goes through its setter. It raises PropertyChanged and calls RowUpdated for
    ''' each value that differs from the field's initial value. CostDefault also writes
    ''' SERVICE_COST_DEFAULT into the cost table.
    ''' </summary>
    Sub New(ByVal id As Integer, ByVal code As String, ByVal cost As Decimal, ByVal name As String)
        MyBase.New()
        ' The id arrives as an Integer, so it is always stored as a value. Even an id of 0 differs
        ' from the initial null and calls RowUpdated.
        Me.ID = id
        ' A code of Nothing matches the initial Nothing and changes nothing. Any string, even "",
        ' counts as a change.
        Me.Code = code
        ' The cost is a plain Decimal, so 0 is stored as 0 rather than null. Even 0 differs from
        ' the null start value and is written to the table.
        CostDefault = cost
        ' ID always changes from null above, so the dirty flag is always True when the constructor
        ' returns. An EndEdit before any BeginEdit therefore raises EditComplete, while BeginEdit
        ' clears the flag through SaveState.
        Me.HName = name

    End Sub
    'Costs Property
    Public ReadOnly Property Costs() As BillItemCosts
        Get
            ' Setters reach the table through this property, while UpdateFeeFromCosts reads the
            ' field. Both return the value set at creation, because nothing in this class assigns
            ' the field again.
            Return _Costs
        End Get
    End Property

    ''' <summary>
    ''' Copies the cost table back into the fee properties, the reverse of the setters. Each
    ''' assignment goes through the public setter. That means it can raise PropertyChanged, move the
    ''' row to Modified, set the edit dirty flag, and write the same value straight back into the
    ''' table. Call it after changing fees directly in Costs, because those changes do not reach the
    ''' fields on their own.
    ''' </summary>
    Public Sub UpdateFeeFromCosts()
        ' Each line reads one key and assigns it through the property setter, which writes the
        ' same value back under the same key. If GetFee gives 0 for a fee whose field is null, the
        ' field turns from null to 0, and that counts as a change.
        Me.CostDefault = _Costs.GetFee("SERVICE_COST_DEFAULT")
        Me.MScheduleFee = _Costs.GetFee("SERVICE_SCHEDULE_FEE")
        Me.MBenefitFee85 = _Costs.GetFee("SERVICE_M_BENEFIT_FEE85")
        Me.MBenefitFee75 = _Costs.GetFee("SERVICE_M_BENEFIT_FEE75")
        Me.MBenefitFee100 = _Costs.GetFee("SERVICE_M_BENEFIT_FEE100")
        ' Every setter that writes to the table has a matching read in this method. GstRate has
        ' none, so nothing in the table can set it.
        Me.DDVAFee = _Costs.GetFee("SERVICE_D_D_V_A_FEE")
        Me.DLMOFee = _Costs.GetFee("SERVICE_D_L_M_O_FEE")
        Me.DLMORuralFee = _Costs.GetFee("SERVICE_D_L_M_O_RURAL_FEE")
        Me.DDVAInHospital = _Costs.GetFee("SERVICE_D_D_V_A_IN_HOSPITAL")
        Me.DDVAOutHospital = _Costs.GetFee("SERVICE_D_D_V_A_OUT_HOSPITAL")
        ' The order of these reads does not change the result, because each key and property is
        ' independent. Each setter raises its own PropertyChanged, so handlers see the fees update
        ' one at a time.
        Me.AmaFee = _Costs.GetFee("SERVICE_AMA_FEE")
        Me.DiscountFee = _Costs.GetFee("SERVICE_DISCOUNT_FEE")
        Me.HccFee = _Costs.GetFee("SERVICE_HCC_FEE")
        Me.PensionFee = _Costs.GetFee("SERVICE_PENSION_FEE")
        Me.StandardFee = _Costs.GetFee("SERVICE_STANDARD_FEE")
        Me.ReportFee = _Costs.GetFee("SERVICE_REPORT_FEE")
        ' For example, a table fee of 12.50 under SERVICE_D_CUSTOM1 ends up in _Custom1. Its
        ' setter then writes the same 12.50 back under that key.
        Me.Custom1 = _Costs.GetFee("SERVICE_D_CUSTOM1")
        Me.Custom2 = _Costs.GetFee("SERVICE_D_CUSTOM2")
        Me.Custom3 = _Costs.GetFee("SERVICE_D_CUSTOM3")
        Me.Custom4 = _Costs.GetFee("SERVICE_D_CUSTOM4")
        Me.Custom5 = _Costs.GetFee("SERVICE_D_CUSTOM5")
        Me.Custom6 = _Costs.GetFee("SERVICE_D_CUSTOM6")
        Me.Custom7 = _Costs.GetFee("SERVICE_D_CUSTOM7")
        Me.Custom8 = _Costs.GetFee("SERVICE_D_CUSTOM8")
        Me.Custom9 = _Costs.GetFee("SERVICE_D_CUSTOM9")
        Me.Custom10 = _Costs.GetFee("SERVICE_D_CUSTOM10")
        Me.Custom11 = _Costs.GetFee("SERVICE_D_CUSTOM11")
        Me.Custom12 = _Costs.GetFee("SERVICE_D_CUSTOM12")
        Me.Custom13 = _Costs.GetFee("SERVICE_D_CUSTOM13")
        Me.Custom14 = _Costs.GetFee("SERVICE_D_CUSTOM14")
        Me.Custom15 = _Costs.GetFee("SERVICE_D_CUSTOM15")
        ' After this last read, every mirrored fee field holds what GetFee returned for its key.
        ' Equal values are left in place with no notification.
        Me.WorkCoverFee = _Costs.GetFee("SERVICE_D_WORKCOVER")
    End Sub

#Region "          Custom State Manager"
    ''' <summary>
    ''' These three overwrite RowState whatever its current value is. Setter changes afterwards do
    ''' not move an Added or Deleted row back to Modified.
    ''' </summary>
    Public Sub SetDelete() Implements GPC.Application.Common.IHDataObject.SetDelete
        ' This writes the field only. It raises no PropertyChanged, does not set the dirty flag
        ' and does not change IsDeleted, so EditComplete and bound controls do not learn of it.
        _RowState = GPC.Application.Common.ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements GPC.Application.Common.IHDataObject.SetModified
        ' This forces Modified even on an Added or Deleted row, which RowUpdated never does.
        _RowState = GPC.Application.Common.ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements GPC.Application.Common.IHDataObject.SetAdded
        ' Setters called afterwards keep the row Added, because RowUpdated only moves Unchanged.
        _RowState = GPC.Application.Common.ObjectState.Added
    End Sub
    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState Implements GPC.Application.Common.IGPCDataObject.RowState
        Get
            ' No PropertyChanged is ever raised for RowState. A binding to it shows the value as
            ' it was when it was read.
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Called after every real change. It only moves Unchanged to Modified, so Added and Deleted
    ''' rows keep their state. It also flags the pending edit so EndEdit raises EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        ' For example, an Added row whose HName changes stays Added, and a Deleted row stays
        ' Deleted. Only an Unchanged row becomes Modified.
        If _RowState = GPC.Application.Common.ObjectState.Unchanged Then
            _RowState = GPC.Application.Common.ObjectState.Modified
        End If
        'flag for IHDataObject
        _IsEditableDirty = True
    End Sub
    ''' <summary>
    ''' Sets Unchanged without touching the edit snapshot or the edit flags.
    ''' </summary>
    Public Sub AcceptChanges() Implements GPC.Application.Common.IHDataObject.AcceptChanges
        ' AcceptChanges is the only place that returns the row to Unchanged. The next real change
        ' through a setter moves it to Modified again.
        _RowState = GPC.Application.Common.ObjectState.Unchanged
    End Sub
#End Region


#Region "           IHEditable Implementation"
    ''' <summary>
    ''' Shared setter for string and Boolean fields. It assigns, raises PropertyChanged and marks
    ''' the row updated only when the value really differs. For example, True to True does nothing,
    ''' but Nothing to "" counts as a change. Nullable fields go through SetNullable instead.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Is Nothing is never true for a plain Boolean, so Boolean fields always reach the text
        ' comparison below. Only strings can take the two null branches.
        If src Is Nothing AndAlso value Is Nothing Then
            'do nothing
        ElseIf src Is Nothing AndAlso Not value Is Nothing Then
            ' src is passed ByRef, so this writes the caller's backing field itself.
            src = value
            ' PropertyChanged is raised before RowUpdated. A handler that reads RowState or the
            ' dirty flag still sees the state from before this change.
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso Not src Is Nothing Then
            ' This branch covers clearing a string. Going from "abc" to Nothing stores Nothing and
            ' fires both notifications.
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString <> value.ToString Then
            ' Booleans and pairs of non-null strings reach this branch. For example, src False and
            ' value True compare "False" with "True", so the field is set and both notifications
            ' fire.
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
        ' Nullable.Equals treats two nulls as equal and compares two values with their type's
        ' Equals. For Decimal, 1.0 equals 1.00, so changing only the scale is not a change, and
        ' the old scale stays in the field.
        If Not Nullable.Equals(src, value) Then
            src = value
            ' As in [Set], listeners hear of the change before RowState and the dirty flag are
            ' updated.
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Overrides must raise PropertyChanged themselves or call this base method. Otherwise bound
    ''' controls miss the change.
    ''' </summary>
    Protected  Overridable Sub OnPropertyChanged(ByVal propName As String)
        ' With no handler attached, RaiseEvent does nothing. Handlers run at once on the caller's
        ' thread, so a handler that sets another property runs that setter inside this one.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
    End Sub
#End Region


#Region "           Properties"
    Public Property ID() As System.Nullable(Of Integer)
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' ID is tracked like any data field, so assigning it after a load moves an Unchanged
            ' row to Modified.
            SetNullable(Of Integer)(_ID, value, "ID")
        End Set
    End Property

    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal value As String)
            ' Code and HName are the only strings the four-argument constructor sets.
            [Set](_Code, value, "Code")
        End Set
    End Property

    Public Property HName() As String
        Get
            Return _HName
        End Get
        Set(ByVal value As String)
            [Set](_HName, value, "HName")
        End Set
    End Property

    Public Property HIsMBS() As Boolean
        Get
            Return _HIsMBS
        End Get
        Set(ByVal value As Boolean)
            ' Flags go through the generic [Set] with TField inferred as Boolean, so they are
            ' compared through ToString.
            [Set](_HIsMBS, value, "HIsMBS")
        End Set
    End Property

    Public Property HIsDVA() As Boolean
        Get
            Return _HIsDVA
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsDVA, value, "HIsDVA")
        End Set
    End Property

    Public Property HIsDVAAllied() As Boolean
        Get
            Return _HIsDVAAllied
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsDVAAllied, value, "HIsDVAAllied")
        End Set
    End Property

    Public Property HBillDesc() As String
        Get
            Return _HBillDesc
        End Get
        Set(ByVal value As String)
            [Set](_HBillDesc, value, "HBillDesc")
        End Set
    End Property

    Public Property MSubItemNum() As String
        Get
            Return _MSubItemNum
        End Get
        Set(ByVal value As String)
            [Set](_MSubItemNum, value, "MSubItemNum")
        End Set
    End Property

    Public Property MStartDate() As System.Nullable(Of DateTime)
        Get
            Return _MStartDate
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            ' Dates are stored as given. Nothing in this class compares MStartDate with MEndDate.
            SetNullable(Of DateTime)(_MStartDate, value, "MStartDate")
        End Set
    End Property

    Public Property MEndDate() As System.Nullable(Of DateTime)
        Get
            Return _MEndDate
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            SetNullable(Of DateTime)(_MEndDate, value, "MEndDate")
        End Set
    End Property

    Public Property MCategory() As String
        Get
            Return _MCategory
        End Get
        Set(ByVal value As String)
            [Set](_MCategory, value, "MCategory")
        End Set
    End Property

    Public Property MGroup() As String
        Get
            Return _MGroup
        End Get
        Set(ByVal value As String)
            [Set](_MGroup, value, "MGroup")
        End Set
    End Property

    Public Property MSubGroup() As String
        Get
            Return _MSubGroup
        End Get
        Set(ByVal value As String)
            [Set](_MSubGroup, value, "MSubGroup")
        End Set
    End Property

    Public Property MItemType() As String
        Get
            Return _MItemType
        End Get
        Set(ByVal value As String)
            [Set](_MItemType, value, "MItemType")
        End Set
    End Property

    Public Property MFeeType() As String
        Get
            Return _MFeeType
        End Get
        Set(ByVal value As String)
            ' Changing the fee type changes what every DDerived getter returns, but only
            ' PropertyChanged for MFeeType is raised. Bound DDerived values stay as they were
            ' until they are read again.
            [Set](_MFeeType, value, "MFeeType")
        End Set
    End Property

    Public Property MProviderType() As String
        Get
            Return _MProviderType
        End Get
        Set(ByVal value As String)
            [Set](_MProviderType, value, "MProviderType")
        End Set
    End Property

    Public Property MIsNewItem() As Boolean
        Get
            Return _MIsNewItem
        End Get
        Set(ByVal value As Boolean)
            [Set](_MIsNewItem, value, "MIsNewItem")
        End Set
    End Property

    Public Property MIsItemChanged() As Boolean
        Get
            Return _MIsItemChanged
        End Get
        Set(ByVal value As Boolean)
            [Set](_MIsItemChanged, value, "MIsItemChanged")
        End Set
    End Property

    Public Property MIsAnaesChanged() As Boolean
        Get
            Return _MIsAnaesChanged
        End Get
        Set(ByVal value As Boolean)
            [Set](_MIsAnaesChanged, value, "MIsAnaesChanged")
        End Set
    End Property

    Public Property MIsDescChanged() As Boolean
        Get
            Return _MIsDescChanged
        End Get
        Set(ByVal value As Boolean)
            [Set](_MIsDescChanged, value, "MIsDescChanged")
        End Set
    End Property

    Public Property MIsFeeChanged() As Boolean
        Get
            Return _MIsFeeChanged
        End Get
        Set(ByVal value As Boolean)
            [Set](_MIsFeeChanged, value, "MIsFeeChanged")
        End Set
    End Property

    Public Property MBenefitType() As String
        Get
            Return _MBenefitType
        End Get
        Set(ByVal value As String)
            [Set](_MBenefitType, value, "MBenefitType")
        End Set
    End Property

    Public Property MScheduleFee() As System.Nullable(Of Decimal)
        Get
            Return _MScheduleFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_MScheduleFee, value, "MScheduleFee")
            ' Every fee setter also writes the new value into the cost table under a fixed key. It
            ' does this on every call, even when SetNullable finds no change. A null fee is
            ' written as 0, so the table cannot tell a cleared fee from a zero fee. The key must
            ' match the one read in UpdateFeeFromCosts, or the two lose step.
            Costs.SetFee("SERVICE_SCHEDULE_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property MBenefitFee75() As System.Nullable(Of Decimal)
        Get
            Return _MBenefitFee75
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            ' SetNullable runs before SetFee. A PropertyChanged handler for this fee therefore
            ' still sees the old amount in the cost table.
            SetNullable(Of Decimal)(_MBenefitFee75, value, "MBenefitFee75")
            Costs.SetFee("SERVICE_M_BENEFIT_FEE75", value.GetValueOrDefault)
        End Set
    End Property

    Public Property MBenefitFee85() As System.Nullable(Of Decimal)
        Get
            Return _MBenefitFee85
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_MBenefitFee85, value, "MBenefitFee85")
            Costs.SetFee("SERVICE_M_BENEFIT_FEE85", value.GetValueOrDefault)
        End Set
    End Property

    Public Property MBenefitFee100() As System.Nullable(Of Decimal)
        Get
            Return _MBenefitFee100
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_MBenefitFee100, value, "MBenefitFee100")
            Costs.SetFee("SERVICE_M_BENEFIT_FEE100", value.GetValueOrDefault)
        End Set
    End Property

    Public Property MDerivedFeeDesc() As String
        Get
            Return _MDerivedFeeDesc
        End Get
        Set(ByVal value As String)
            [Set](_MDerivedFeeDesc, value, "MDerivedFeeDesc")
        End Set
    End Property

    Public Property MAnaesInd() As String
        Get
            Return _MAnaesInd
        End Get
        Set(ByVal value As String)
            [Set](_MAnaesInd, value, "MAnaesInd")
        End Set
    End Property

    Public Property MDescription() As String
        Get
            Return _MDescription
        End Get
        Set(ByVal value As String)
            [Set](_MDescription, value, "MDescription")
        End Set
    End Property

    Public Property MRequestType() As String
        Get
            Return _MRequestType
        End Get
        Set(ByVal value As String)
            [Set](_MRequestType, value, "MRequestType")
        End Set
    End Property

    Public Property DDVAFee() As System.Nullable(Of Decimal)
        Get
            Return _DDVAFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDVAFee, value, "DDVAFee")
            ' The key spells the prefix as D_D_V_A, and UpdateFeeFromCosts reads the same
            ' spelling.
            Costs.SetFee("SERVICE_D_D_V_A_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property DLMOFee() As System.Nullable(Of Decimal)
        Get
            Return _DLMOFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DLMOFee, value, "DLMOFee")
            Costs.SetFee("SERVICE_D_L_M_O_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property DLMORuralFee() As System.Nullable(Of Decimal)
        Get
            Return _DLMORuralFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DLMORuralFee, value, "DLMORuralFee")
            Costs.SetFee("SERVICE_D_L_M_O_RURAL_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property DDVARuralFee() As System.Nullable(Of Decimal)
        Get
            Return _DDVARuralFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            ' Unlike the other fee setters, this one does not write to the cost table, and
            ' UpdateFeeFromCosts does not read it back.
            SetNullable(Of Decimal)(_DDVARuralFee, value, "DDVARuralFee")
        End Set
    End Property

    Public Property DDVAInHospital() As System.Nullable(Of Decimal)
        Get
            Return _DDVAInHospital
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDVAInHospital, value, "DDVAInHospital")
            Costs.SetFee("SERVICE_D_D_V_A_IN_HOSPITAL", value.GetValueOrDefault)
        End Set
    End Property

    Public Property DDVAOutHospital() As System.Nullable(Of Decimal)
        Get
            Return _DDVAOutHospital
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDVAOutHospital, value, "DDVAOutHospital")
            Costs.SetFee("SERVICE_D_D_V_A_OUT_HOSPITAL", value.GetValueOrDefault)
        End Set
    End Property

    Public Property DIsRMFS() As Boolean
        Get
            Return _DIsRMFS
        End Get
        Set(ByVal value As Boolean)
            [Set](_DIsRMFS, value, "DIsRMFS")
        End Set
    End Property

    Public Property DIsRVG() As Boolean
        Get
            Return _DIsRVG
        End Get
        Set(ByVal value As Boolean)
            [Set](_DIsRVG, value, "DIsRVG")
        End Set
    End Property

    Public Property DIsVAPIncentive() As Boolean
        Get
            Return _DIsVAPIncentive
        End Get
        Set(ByVal value As Boolean)
            [Set](_DIsVAPIncentive, value, "DIsVAPIncentive")
        End Set
    End Property

    Public Property MIsMBSIncentive() As Boolean
        Get
            Return _MIsMBSIncentive
        End Get
        Set(ByVal value As Boolean)
            [Set](_MIsMBSIncentive, value, "MIsMBSIncentive")
        End Set
    End Property

    Public Property HDerivedItemBase() As String
        Get
            Return _HDerivedItemBase
        End Get
        Set(ByVal value As String)
            ' Setting this changes what DDerivedItemBase returns under fee type "D" when its own
            ' value is blank. No PropertyChanged is raised for DDerivedItemBase.
            [Set](_HDerivedItemBase, value, "HDerivedItemBase")
        End Set
    End Property

    Public Property HDerivedFeeBase() As System.Nullable(Of Decimal)
        Get
            Return _HDerivedFeeBase
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_HDerivedFeeBase, value, "HDerivedFeeBase")
        End Set
    End Property

    Public Property HDerivedTmBase() As System.Nullable(Of Integer)
        Get
            Return _HDerivedTmBase
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_HDerivedTmBase, value, "HDerivedTmBase")
        End Set
    End Property

    Public Property HDerivedTmInterval() As System.Nullable(Of Integer)
        Get
            Return _HDerivedTmInterval
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_HDerivedTmInterval, value, "HDerivedTmInterval")
        End Set
    End Property

    Public Property HDerivedTmUnitCost() As System.Nullable(Of Decimal)
        Get
            Return _HDerivedTmUnitCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_HDerivedTmUnitCost, value, "HDerivedTmUnitCost")
        End Set
    End Property

    Public Property HDerivedFldQtyCost() As System.Nullable(Of Decimal)
        Get
            Return _HDerivedFldQtyCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_HDerivedFldQtyCost, value, "HDerivedFldQtyCost")
        End Set
    End Property

    Public Property HDerivedFldQtyMax() As System.Nullable(Of Integer)
        Get
            Return _HDerivedFldQtyMax
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_HDerivedFldQtyMax, value, "HDerivedFldQtyMax")
        End Set
    End Property

    Public Property HDerivedPPCost() As System.Nullable(Of Decimal)
        Get
            Return _HDerivedPPCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_HDerivedPPCost, value, "HDerivedPPCost")
        End Set
    End Property

    Public Property HDerivedPPMax() As System.Nullable(Of Integer)
        Get
            Return _HDerivedPPMax
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_HDerivedPPMax, value, "HDerivedPPMax")
        End Set
    End Property

    Public Property HDerivedPPMaxCost() As System.Nullable(Of Decimal)
        Get
            Return _HDerivedPPMaxCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_HDerivedPPMaxCost, value, "HDerivedPPMaxCost")
        End Set
    End Property

    Public Property HIsMultiAttend() As Boolean
        Get
            Return _HIsMultiAttend
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsMultiAttend, value, "HIsMultiAttend")
        End Set
    End Property

    Public Property HIsReferralReq() As Boolean
        Get
            Return _HIsReferralReq
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsReferralReq, value, "HIsReferralReq")
        End Set
    End Property

    Public Property HIsRequestReq() As Boolean
        Get
            Return _HIsRequestReq
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsRequestReq, value, "HIsRequestReq")
        End Set
    End Property

    Public Property HIsLSPNReq() As Boolean
        Get
            Return _HIsLSPNReq
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsLSPNReq, value, "HIsLSPNReq")
        End Set
    End Property

    Public Property HIsMultiProcedure() As Boolean
        Get
            Return _HIsMultiProcedure
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsMultiProcedure, value, "HIsMultiProcedure")
        End Set
    End Property

    Public Property HIsMCRP() As Boolean
        Get
            Return _HIsMCRP
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsMCRP, value, "HIsMCRP")
        End Set
    End Property

    Public Property HIsModifyingItem() As Boolean
        Get
            Return _HIsModifyingItem
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsModifyingItem, value, "HIsModifyingItem")
        End Set
    End Property

    Public Property HIsMRIItem() As Boolean
        Get
            Return _HIsMRIItem
        End Get
        Set(ByVal value As Boolean)
            [Set](_HIsMRIItem, value, "HIsMRIItem")
        End Set
    End Property

    Public Property HBbServiceType() As String
        Get
            Return _HBbServiceType
        End Get
        Set(ByVal value As String)
            [Set](_HBbServiceType, value, "HBbServiceType")
        End Set
    End Property

    Public Property HDvaServiceType() As String
        Get
            Return _HDvaServiceType
        End Get
        Set(ByVal value As String)
            [Set](_HDvaServiceType, value, "HDvaServiceType")
        End Set
    End Property

    Public Property DDerivedFeeDesc() As String
        Get
            ' When MFeeType is "D" and the own value is null, empty or only spaces, the M value is
            ' returned instead. The setter still stores the raw value, so a blank cannot be read
            ' back while the fee type is "D".
            If MFeeType = "D" AndAlso Trim(_DDerivedFeeDesc) = "" Then
                ' The D description falls back to the M description, not to an H field. For
                ' example, with fee type "D", an own value of "  " and an M value of "Level B",
                ' the getter returns "Level B".
                Return _MDerivedFeeDesc
            End If
            Return _DDerivedFeeDesc
        End Get
        Set(ByVal value As String)
            ' The setter stores the raw value. Writing the shown fallback text back makes it the
            ' field's own value, raises a change, and the field stops following the M description.
            [Set](_DDerivedFeeDesc, value, "DDerivedFeeDesc")
        End Set
    End Property

    Public Property DDerivedItemBase() As String
        Get
            ' Trim of Nothing gives "", so null, "" and "   " all fall back. A value like " 7 " is
            ' kept as stored, spaces included.
            If MFeeType = "D" AndAlso Trim(_DDerivedItemBase) = "" Then
                Return _HDerivedItemBase
            End If
            ' Outside fee type "D", the raw value is returned, even when it is null or blank.
            Return _DDerivedItemBase
        End Get
        Set(ByVal value As String)
            [Set](_DDerivedItemBase, value, "DDerivedItemBase")
        End Set
    End Property

    Public Property DDerivedHPPCost() As System.Nullable(Of Decimal)
        Get
            ' Like the other DDerived number getters, a null or zero own value falls back to the H
            ' field while MFeeType is "D". There is no separate H-prefixed H field, so this getter
            ' and DDerivedPPCost both fall back to _HDerivedPPCost.
            If MFeeType = "D" AndAlso _DDerivedHPPCost.GetValueOrDefault = 0 Then
                Return _HDerivedPPCost
            End If
            Return _DDerivedHPPCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedHPPCost, value, "DDerivedHPPCost")
        End Set
    End Property

    Public Property DDerivedPPCost() As System.Nullable(Of Decimal)
        Get
            ' GetValueOrDefault maps null to 0, so null and 0 both fall back. A negative amount
            ' such as -5 is not 0 and is returned as stored.
            If MFeeType = "D" AndAlso _DDerivedPPCost.GetValueOrDefault = 0 Then
                Return _HDerivedPPCost
            End If
            Return _DDerivedPPCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedPPCost, value, "DDerivedPPCost")
        End Set
    End Property

    Public Property DDerivedPPMax() As System.Nullable(Of Integer)
        Get
            ' This is the Integer version of the same check. For example, an own DDerivedPPMax of
            ' 0 with HDerivedPPMax 3 under fee type "D" reads 3.
            If MFeeType = "D" AndAlso _DDerivedPPMax.GetValueOrDefault = 0 Then
                Return _HDerivedPPMax
            End If
            Return _DDerivedPPMax
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Setting 0 counts as a change from null. Under fee type "D" the getter still reads
            ' the H value.
            SetNullable(Of Integer)(_DDerivedPPMax, value, "DDerivedPPMax")
        End Set
    End Property

    Public Property DDerivedHPPMaxCost() As System.Nullable(Of Decimal)
        Get
            ' Shares its fallback, _HDerivedPPMaxCost, with DDerivedPPMaxCost.
            If MFeeType = "D" AndAlso _DDerivedHPPMaxCost.GetValueOrDefault = 0 Then
                Return _HDerivedPPMaxCost
            End If
            Return _DDerivedHPPMaxCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedHPPMaxCost, value, "DDerivedHPPMaxCost")
        End Set
    End Property

    Public Property DDerivedPPMaxCost() As System.Nullable(Of Decimal)
        Get
            If MFeeType = "D" AndAlso _DDerivedPPMaxCost.GetValueOrDefault = 0 Then
                ' If the H field is itself null, this returns null even though the own value was
                ' 0.
                Return _HDerivedPPMaxCost
            End If
            Return _DDerivedPPMaxCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedPPMaxCost, value, "DDerivedPPMaxCost")
        End Set
    End Property

    Public Property DDerivedTmBase() As System.Nullable(Of Integer)
        Get
            ' Example: with MFeeType "D", _DDerivedTmBase = 0 and _HDerivedTmBase = 15, this
            ' returns 15. Setting DDerivedTmBase to 0 therefore cannot make it read 0 while the
            ' fee type is "D".
            If MFeeType = "D" AndAlso _DDerivedTmBase.GetValueOrDefault = 0 Then
                Return _HDerivedTmBase
            End If
            Return _DDerivedTmBase
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_DDerivedTmBase, value, "DDerivedTmBase")
        End Set
    End Property

    Public Property DDerivedTmInterval() As System.Nullable(Of Integer)
        Get
            ' The H value is returned even when it is also 0. Under fee type "D", a zero own value
            ' always reads back as the H value, whatever that is.
            If MFeeType = "D" AndAlso _DDerivedTmInterval.GetValueOrDefault = 0 Then
                Return _HDerivedTmInterval
            End If
            Return _DDerivedTmInterval
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_DDerivedTmInterval, value, "DDerivedTmInterval")
        End Set
    End Property

    Public Property DDerivedHTmUnitCost() As System.Nullable(Of Decimal)
        Get
            ' Shares its fallback, _HDerivedTmUnitCost, with DDerivedTmUnitCost.
            If MFeeType = "D" AndAlso _DDerivedHTmUnitCost.GetValueOrDefault = 0 Then
                Return _HDerivedTmUnitCost
            End If
            Return _DDerivedHTmUnitCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedHTmUnitCost, value, "DDerivedHTmUnitCost")
        End Set
    End Property

    Public Property DDerivedTmUnitCost() As System.Nullable(Of Decimal)
        Get
            If MFeeType = "D" AndAlso _DDerivedTmUnitCost.GetValueOrDefault = 0 Then
                Return _HDerivedTmUnitCost
            End If
            Return _DDerivedTmUnitCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedTmUnitCost, value, "DDerivedTmUnitCost")
        End Set
    End Property

    Public Property DDerivedHFldQtyCost() As System.Nullable(Of Decimal)
        Get
            ' Shares its fallback, _HDerivedFldQtyCost, with DDerivedFldQtyCost.
            If MFeeType = "D" AndAlso _DDerivedHFldQtyCost.GetValueOrDefault = 0 Then
                Return _HDerivedFldQtyCost
            End If
            Return _DDerivedHFldQtyCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedHFldQtyCost, value, "DDerivedHFldQtyCost")
        End Set
    End Property

    Public Property DDerivedFldQtyCost() As System.Nullable(Of Decimal)
        Get
            If MFeeType = "D" AndAlso _DDerivedFldQtyCost.GetValueOrDefault = 0 Then
                Return _HDerivedFldQtyCost
            End If
            Return _DDerivedFldQtyCost
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DDerivedFldQtyCost, value, "DDerivedFldQtyCost")
        End Set
    End Property

    Public Property DDerivedFldQtyMax() As System.Nullable(Of Integer)
        Get
            ' Under any fee type other than "D", an own value of null is returned as null, and the
            ' H value is ignored.
            If MFeeType = "D" AndAlso _DDerivedFldQtyMax.GetValueOrDefault = 0 Then
                Return _HDerivedFldQtyMax
            End If
            Return _DDerivedFldQtyMax
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            SetNullable(Of Integer)(_DDerivedFldQtyMax, value, "DDerivedFldQtyMax")
        End Set
    End Property

    Public Property ServiceType() As String
        Get
            Return _ServiceType
        End Get
        Set(ByVal value As String)
            [Set](_ServiceType, value, "ServiceType")
        End Set
    End Property

    Public Property AmaFee() As System.Nullable(Of Decimal)
        Get
            Return _AmaFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_AmaFee, value, "AmaFee")
            Costs.SetFee("SERVICE_AMA_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property DiscountFee() As System.Nullable(Of Decimal)
        Get
            Return _DiscountFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_DiscountFee, value, "DiscountFee")
            Costs.SetFee("SERVICE_DISCOUNT_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property HccFee() As System.Nullable(Of Decimal)
        Get
            Return _HccFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_HccFee, value, "HccFee")
            Costs.SetFee("SERVICE_HCC_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property PensionFee() As System.Nullable(Of Decimal)
        Get
            Return _PensionFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_PensionFee, value, "PensionFee")
            Costs.SetFee("SERVICE_PENSION_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property StandardFee() As System.Nullable(Of Decimal)
        Get
            Return _StandardFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_StandardFee, value, "StandardFee")
            Costs.SetFee("SERVICE_STANDARD_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property ReportFee() As System.Nullable(Of Decimal)
        Get
            Return _ReportFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_ReportFee, value, "ReportFee")
            Costs.SetFee("SERVICE_REPORT_FEE", value.GetValueOrDefault)
        End Set
    End Property

    Public Property WorkCoverFee() As System.Nullable(Of Decimal)
        Get
            Return _WorkCoverFee
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_WorkCoverFee, value, "WorkCoverFee")
            ' This key breaks the SERVICE_<name>_FEE pattern used by most fees. It must stay
            ' identical to the key read in UpdateFeeFromCosts.
            Costs.SetFee("SERVICE_D_WORKCOVER", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom1() As System.Nullable(Of Decimal)
        Get
            Return _Custom1
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom1, value, "Custom1")
            Costs.SetFee("SERVICE_D_CUSTOM1", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom2() As System.Nullable(Of Decimal)
        Get
            Return _Custom2
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom2, value, "Custom2")
            Costs.SetFee("SERVICE_D_CUSTOM2", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom3() As System.Nullable(Of Decimal)
        Get
            Return _Custom3
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom3, value, "Custom3")
            Costs.SetFee("SERVICE_D_CUSTOM3", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom4() As System.Nullable(Of Decimal)
        Get
            Return _Custom4
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom4, value, "Custom4")
            Costs.SetFee("SERVICE_D_CUSTOM4", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom5() As System.Nullable(Of Decimal)
        Get
            Return _Custom5
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom5, value, "Custom5")
            Costs.SetFee("SERVICE_D_CUSTOM5", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom6() As System.Nullable(Of Decimal)
        Get
            Return _Custom6
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom6, value, "Custom6")
            Costs.SetFee("SERVICE_D_CUSTOM6", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom7() As System.Nullable(Of Decimal)
        Get
            Return _Custom7
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom7, value, "Custom7")
            Costs.SetFee("SERVICE_D_CUSTOM7", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom8() As System.Nullable(Of Decimal)
        Get
            Return _Custom8
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom8, value, "Custom8")
            Costs.SetFee("SERVICE_D_CUSTOM8", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom9() As System.Nullable(Of Decimal)
        Get
            Return _Custom9
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom9, value, "Custom9")
            Costs.SetFee("SERVICE_D_CUSTOM9", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom10() As System.Nullable(Of Decimal)
        Get
            Return _Custom10
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom10, value, "Custom10")
            Costs.SetFee("SERVICE_D_CUSTOM10", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom11() As System.Nullable(Of Decimal)
        Get
            Return _Custom11
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom11, value, "Custom11")
            Costs.SetFee("SERVICE_D_CUSTOM11", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom12() As System.Nullable(Of Decimal)
        Get
            Return _Custom12
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom12, value, "Custom12")
            Costs.SetFee("SERVICE_D_CUSTOM12", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom13() As System.Nullable(Of Decimal)
        Get
            Return _Custom13
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom13, value, "Custom13")
            Costs.SetFee("SERVICE_D_CUSTOM13", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom14() As System.Nullable(Of Decimal)
        Get
            Return _Custom14
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom14, value, "Custom14")
            Costs.SetFee("SERVICE_D_CUSTOM14", value.GetValueOrDefault)
        End Set
    End Property

    Public Property Custom15() As System.Nullable(Of Decimal)
        Get
            Return _Custom15
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            SetNullable(Of Decimal)(_Custom15, value, "Custom15")
            Costs.SetFee("SERVICE_D_CUSTOM15", value.GetValueOrDefault)
        End Set
    End Property

    Public Property GstApplicable() As Boolean
        Get
            Return _GstApplicable
        End Get
        Set(ByVal value As Boolean)
            [Set](_GstApplicable, value, "GstApplicable")
        End Set
    End Property

    Public Property GstRate() As System.Nullable(Of Decimal)
        Get
            Return _GstRate
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            ' This is not mirrored into the cost table. Costs holds no rate, and
            ' UpdateFeeFromCosts never sets this property.
            SetNullable(Of Decimal)(_GstRate, value, "GstRate")
        End Set
    End Property

    Public Property CostDefault() As System.Nullable(Of Decimal)
        Get
            Return _CostDefault
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            ' Of the four setters the constructor calls, this is the only one that touches the
            ' cost table.
            SetNullable(Of Decimal)(_CostDefault, value, "CostDefault")
            ' Keyed as SERVICE_COST_DEFAULT. The constructor's cost argument lands here.
            Costs.SetFee("SERVICE_COST_DEFAULT", value.GetValueOrDefault)
        End Set
    End Property

    Public Property IsPip() As Boolean
        Get
            Return _IsPip
        End Get
        Set(ByVal value As Boolean)
            [Set](_IsPip, value, "IsPip")
        End Set
    End Property

    Public Property IsNurse() As Boolean
        Get
            Return _IsNurse
        End Get
        Set(ByVal value As Boolean)
            [Set](_IsNurse, value, "IsNurse")
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return _IsDeleted
        End Get
        Set(ByVal value As Boolean)
            [Set](_IsDeleted, value, "IsDeleted")
        End Set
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
            SetNullable(Of DateTime)(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property

    Public Property LastUpdatedTimestamp() As System.Nullable(Of DateTime)
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            ' This is tracked like the other fields. Stamping a new timestamp after AcceptChanges
            ' moves the row back to Modified.
            SetNullable(Of DateTime)(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property
#End Region


#Region "           IHEditable Events and Editing"
    '//Event to detect object.property changes
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    '//Event that triggers objects removal from collection
    Public Event RemoveMe As System.EventHandler Implements GPC.Application.Common.IHDataObject.RemoveMe

    ''' <summary>
    ''' Raised only by EndEdit, and only when a setter changed a value since the snapshot or the
    ''' last end or cancel.
    ''' </summary>
    Public Event EditComplete As System.EventHandler Implements GPC.Application.Common.IHDataObject.EditComplete

    ''' <summary>
    ''' A CancelEdit that raises RemoveMe leaves this True. A BeginEdit after that takes no new
    ''' snapshot, although EndEdit still clears the flag.
    ''' </summary>
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Starts True, so a fresh object counts as new until its first EndEdit, even if it was filled
    ''' from stored data.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    ''' <summary>
    ''' RowUpdated sets this, and SaveState, CancelEdit, EndEdit and RestoreState clear it. It tells
    ''' EndEdit whether any setter changed a value.
    ''' </summary>
    Private _IsEditableDirty As Boolean
    ''' <summary>
    ''' Private, so these are reachable only through an IHDataObject reference.
    ''' </summary>
    Private ReadOnly Property IsEditing() As Boolean Implements GPC.Application.Common.IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property
    Private ReadOnly Property IsEditableNew() As Boolean Implements GPC.Application.Common.IHDataObject.IsEditableNew
        Get
            ' This is True from construction until the first EndEdit, whatever the RowState.
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' Takes the snapshot only on the first call. Nested or repeated BeginEdit calls keep the
    ''' original values, so a later cancel returns to the state before the first call.
    ''' </summary>
    Public Sub BeginEdit() Implements GPC.Application.Common.IHDataObject.BeginEdit
        ' SaveState also clears the dirty flag. Changes made before this point, such as those from
        ' the constructor, are not reported by the next EndEdit.
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub
    Public Sub CancelEdit() Implements GPC.Application.Common.IHDataObject.CancelEdit
        ' _IsEditableNew stays True until EndEdit runs once. Until then, cancel raises RemoveMe
        ' instead of restoring values, and _IsEditing is left as it was. The holder of the object
        ' is expected to handle RemoveMe.
        If _IsEditableNew Then
            ' The object's values are left as they are, and the handler decides whether to drop
            ' it. With no handler attached, only the dirty flag changes.
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            ' For example, BeginEdit with Code "A", then set Code to "B", then CancelEdit. Code
            ' returns to "A" with a second PropertyChanged, and a row that was Unchanged stays
            ' Modified.
            RestoreState()
            ' This runs only inside an open edit. If a non-new object has no edit open, CancelEdit
            ' only clears the dirty flag.
            _IsEditing = False
        End If
        ' Clears the dirty flag on both paths, so a following EndEdit raises no EditComplete.
        _IsEditableDirty = False
    End Sub
    Public Sub EndEdit() Implements GPC.Application.Common.IHDataObject.EndEdit
        ' Editing is cleared before EditComplete is raised. The handler therefore sees IsEditing
        ' as False and can call BeginEdit again to take a fresh snapshot.
        _IsEditing = False
        ' EditComplete is raised only if some setter changed a value since the snapshot. The
        ' handler runs before _IsEditableNew is cleared. Through IHDataObject it can still see
        ' IsEditableNew as True on the first completed edit.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        ' The flag is cleared after the event. A change a handler makes inside EditComplete is
        ' dropped from the flag and is not reported by the next EndEdit.
        _IsEditableDirty = False
        ' Cleared even when no BeginEdit came first. From here on, CancelEdit restores values
        ' instead of raising RemoveMe.
        _IsEditableNew = False
    End Sub

    ''' <summary>
    ''' Copies every backing field into its E_ twin. _Costs and _RowState are not included.
    ''' </summary>
    Protected Overridable Sub SaveState()
        ' SaveState is Overridable, and only the fields listed here are copied. A derived class
        ' with its own fields has to extend this method and RestoreState together.
        E_ID = _ID
        E_Code = _Code
        E_HName = _HName
        E_HIsMBS = _HIsMBS
        E_HIsDVA = _HIsDVA
        E_HBillDesc = _HBillDesc
        E_MSubItemNum = _MSubItemNum
        E_MStartDate = _MStartDate
        E_MEndDate = _MEndDate
        E_MCategory = _MCategory
        E_MGroup = _MGroup
        E_MSubGroup = _MSubGroup
        E_MItemType = _MItemType
        ' The fee type is saved with the raw DDerived values. A cancel brings back both the choice
        ' of fallback and the values it falls back from.
        E_MFeeType = _MFeeType
        E_MProviderType = _MProviderType
        E_MIsNewItem = _MIsNewItem
        E_MIsItemChanged = _MIsItemChanged
        E_MIsAnaesChanged = _MIsAnaesChanged
        E_MIsDescChanged = _MIsDescChanged
        E_MIsFeeChanged = _MIsFeeChanged
        E_MBenefitType = _MBenefitType
        E_MScheduleFee = _MScheduleFee
        E_MBenefitFee75 = _MBenefitFee75
        E_MBenefitFee85 = _MBenefitFee85
        E_MBenefitFee100 = _MBenefitFee100
        E_MDerivedFeeDesc = _MDerivedFeeDesc
        E_MAnaesInd = _MAnaesInd
        E_MDescription = _MDescription
        E_MRequestType = _MRequestType
        E_DDVAFee = _DDVAFee
        E_DLMOFee = _DLMOFee
        E_DLMORuralFee = _DLMORuralFee
        ' This fee is snapshotted and restored like the others, even though its setter leaves the
        ' cost table alone.
        E_DDVARuralFee = _DDVARuralFee
        E_DDVAInHospital = _DDVAInHospital
        E_DDVAOutHospital = _DDVAOutHospital
        E_DIsRMFS = _DIsRMFS
        E_DIsRVG = _DIsRVG
        E_DIsVAPIncentive = _DIsVAPIncentive
        E_MIsMBSIncentive = _MIsMBSIncentive
        E_HDerivedItemBase = _HDerivedItemBase
        E_HDerivedFeeBase = _HDerivedFeeBase
        E_HDerivedTmBase = _HDerivedTmBase
        E_HDerivedTmInterval = _HDerivedTmInterval
        E_HDerivedTmUnitCost = _HDerivedTmUnitCost
        E_HDerivedFldQtyCost = _HDerivedFldQtyCost
        E_HDerivedFldQtyMax = _HDerivedFldQtyMax
        E_HDerivedPPCost = _HDerivedPPCost
        E_HDerivedPPMax = _HDerivedPPMax
        E_HDerivedPPMaxCost = _HDerivedPPMaxCost
        E_HIsMultiAttend = _HIsMultiAttend
        E_HIsReferralReq = _HIsReferralReq
        E_HIsRequestReq = _HIsRequestReq
        E_HIsLSPNReq = _HIsLSPNReq
        E_HIsMultiProcedure = _HIsMultiProcedure
        E_HIsMCRP = _HIsMCRP
        E_HIsModifyingItem = _HIsModifyingItem
        E_HIsMRIItem = _HIsMRIItem
        E_HBbServiceType = _HBbServiceType
        E_HDvaServiceType = _HDvaServiceType
        ' This reads the raw field, not DDerivedFeeDesc. A blank D description is saved as blank,
        ' not as the M text it was showing.
        E_DDerivedFeeDesc = _DDerivedFeeDesc
        E_DDerivedItemBase = _DDerivedItemBase
        E_DDerivedHPPCost = _DDerivedHPPCost
        E_DDerivedPPCost = _DDerivedPPCost
        E_DDerivedPPMax = _DDerivedPPMax
        E_DDerivedHPPMaxCost = _DDerivedHPPMaxCost
        E_DDerivedPPMaxCost = _DDerivedPPMaxCost
        E_DDerivedTmBase = _DDerivedTmBase
        E_DDerivedTmInterval = _DDerivedTmInterval
        E_DDerivedHTmUnitCost = _DDerivedHTmUnitCost
        E_DDerivedTmUnitCost = _DDerivedTmUnitCost
        E_DDerivedHFldQtyCost = _DDerivedHFldQtyCost
        E_DDerivedFldQtyCost = _DDerivedFldQtyCost
        E_DDerivedFldQtyMax = _DDerivedFldQtyMax
        E_ServiceType = _ServiceType
        E_AmaFee = _AmaFee
        E_DiscountFee = _DiscountFee
        E_HccFee = _HccFee
        E_PensionFee = _PensionFee
        E_StandardFee = _StandardFee
        E_ReportFee = _ReportFee
        E_WorkCoverFee = _WorkCoverFee
        E_Custom1 = _Custom1
        E_Custom2 = _Custom2
        E_Custom3 = _Custom3
        E_Custom4 = _Custom4
        E_Custom5 = _Custom5
        E_Custom6 = _Custom6
        E_Custom7 = _Custom7
        E_Custom8 = _Custom8
        E_Custom9 = _Custom9
        E_Custom10 = _Custom10
        E_Custom11 = _Custom11
        E_Custom12 = _Custom12
        E_Custom13 = _Custom13
        E_Custom14 = _Custom14
        E_Custom15 = _Custom15
        E_GstApplicable = _GstApplicable
        E_GstRate = _GstRate
        ' The cost table itself is not copied. Table changes made through Costs during an edit are
        ' undone only for keys whose setter runs in RestoreState.
        E_CostDefault = _CostDefault
        E_IsPip = _IsPip
        E_IsNurse = _IsNurse
        E_IsDeleted = _IsDeleted
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        E_HIsDVAAllied = _HIsDVAAllied

        ' Resets the dirty flag so EditComplete reports only changes made after this snapshot.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Restores through the public setters, not the fields. Each restored value that differs raises
    ''' PropertyChanged and calls RowUpdated. The fee setters also write the saved fees back into
    ''' the cost table, with null fees stored as 0.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ' The DDerived setters store the raw snapshot values. The fallback in their getters is not
        ' used here, so the restore order does not matter.
        ID = E_ID
        ' Each assignment here runs the full setter chain. A field that still equals its snapshot
        ' raises nothing, so only fields changed during the edit fire PropertyChanged.
        Code = E_Code
        HName = E_HName
        HIsMBS = E_HIsMBS
        HIsDVA = E_HIsDVA
        HBillDesc = E_HBillDesc
        MSubItemNum = E_MSubItemNum
        MStartDate = E_MStartDate
        MEndDate = E_MEndDate
        MCategory = E_MCategory
        MGroup = E_MGroup
        MSubGroup = E_MSubGroup
        MItemType = E_MItemType
        ' Restoring MFeeType changes what the DDerived getters return. As with any MFeeType
        ' change, no PropertyChanged is raised for them.
        MFeeType = E_MFeeType
        MProviderType = E_MProviderType
        MIsNewItem = E_MIsNewItem
        MIsItemChanged = E_MIsItemChanged
        MIsAnaesChanged = E_MIsAnaesChanged
        MIsDescChanged = E_MIsDescChanged
        MIsFeeChanged = E_MIsFeeChanged
        MBenefitType = E_MBenefitType
        ' Fee restores rewrite the cost table entry even when the field itself did not change. A
        ' table edit made directly through Costs for this key is undone.
        MScheduleFee = E_MScheduleFee
        MBenefitFee75 = E_MBenefitFee75
        MBenefitFee85 = E_MBenefitFee85
        MBenefitFee100 = E_MBenefitFee100
        MDerivedFeeDesc = E_MDerivedFeeDesc
        MAnaesInd = E_MAnaesInd
        MDescription = E_MDescription
        MRequestType = E_MRequestType
        DDVAFee = E_DDVAFee
        DLMOFee = E_DLMOFee
        DLMORuralFee = E_DLMORuralFee
        DDVARuralFee = E_DDVARuralFee
        DDVAInHospital = E_DDVAInHospital
        DDVAOutHospital = E_DDVAOutHospital
        DIsRMFS = E_DIsRMFS
        DIsRVG = E_DIsRVG
        DIsVAPIncentive = E_DIsVAPIncentive
        MIsMBSIncentive = E_MIsMBSIncentive
        HDerivedItemBase = E_HDerivedItemBase
        HDerivedFeeBase = E_HDerivedFeeBase
        HDerivedTmBase = E_HDerivedTmBase
        HDerivedTmInterval = E_HDerivedTmInterval
        HDerivedTmUnitCost = E_HDerivedTmUnitCost
        HDerivedFldQtyCost = E_HDerivedFldQtyCost
        HDerivedFldQtyMax = E_HDerivedFldQtyMax
        HDerivedPPCost = E_HDerivedPPCost
        HDerivedPPMax = E_HDerivedPPMax
        HDerivedPPMaxCost = E_HDerivedPPMaxCost
        HIsMultiAttend = E_HIsMultiAttend
        HIsReferralReq = E_HIsReferralReq
        HIsRequestReq = E_HIsRequestReq
        HIsLSPNReq = E_HIsLSPNReq
        HIsMultiProcedure = E_HIsMultiProcedure
        HIsMCRP = E_HIsMCRP
        HIsModifyingItem = E_HIsModifyingItem
        HIsMRIItem = E_HIsMRIItem
        HBbServiceType = E_HBbServiceType
        HDvaServiceType = E_HDvaServiceType
        DDerivedFeeDesc = E_DDerivedFeeDesc
        DDerivedItemBase = E_DDerivedItemBase
        DDerivedHPPCost = E_DDerivedHPPCost
        DDerivedPPCost = E_DDerivedPPCost
        DDerivedPPMax = E_DDerivedPPMax
        DDerivedHPPMaxCost = E_DDerivedHPPMaxCost
        DDerivedPPMaxCost = E_DDerivedPPMaxCost
        DDerivedTmBase = E_DDerivedTmBase
        DDerivedTmInterval = E_DDerivedTmInterval
        DDerivedHTmUnitCost = E_DDerivedHTmUnitCost
        DDerivedTmUnitCost = E_DDerivedTmUnitCost
        DDerivedHFldQtyCost = E_DDerivedHFldQtyCost
        DDerivedFldQtyCost = E_DDerivedFldQtyCost
        DDerivedFldQtyMax = E_DDerivedFldQtyMax
        ServiceType = E_ServiceType
        AmaFee = E_AmaFee
        DiscountFee = E_DiscountFee
        HccFee = E_HccFee
        PensionFee = E_PensionFee
        StandardFee = E_StandardFee
        ReportFee = E_ReportFee
        WorkCoverFee = E_WorkCoverFee
        Custom1 = E_Custom1
        Custom2 = E_Custom2
        Custom3 = E_Custom3
        Custom4 = E_Custom4
        Custom5 = E_Custom5
        Custom6 = E_Custom6
        Custom7 = E_Custom7
        Custom8 = E_Custom8
        Custom9 = E_Custom9
        Custom10 = E_Custom10
        Custom11 = E_Custom11
        Custom12 = E_Custom12
        Custom13 = E_Custom13
        Custom14 = E_Custom14
        Custom15 = E_Custom15
        GstApplicable = E_GstApplicable
        GstRate = E_GstRate
        ' The default cost goes back to the field and to SERVICE_COST_DEFAULT together.
        CostDefault = E_CostDefault
        IsPip = E_IsPip
        IsNurse = E_IsNurse
        ' The IsDeleted flag is restored but RowState is not. A SetDelete made during the edit
        ' survives the cancel.
        IsDeleted = E_IsDeleted
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        HIsDVAAllied = E_HIsDVAAllied

        ' RowUpdated set the dirty flag again during the restore, so it is cleared here. RowState
        ' is not rolled back. A row that moved from Unchanged to Modified during the edit stays
        ' Modified.
        _IsEditableDirty = False
    End Sub
#End Region


#Region "        ISearchableObjectProvider Implementation"
    ''' <summary>
    ''' Ignores typ and returns a new ServiceDetailDBLayer on every call.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Each call builds a new layer object, and nothing is cached between calls. No reference
        ' to this instance is passed to it.
        Return New ServiceDetailDBLayer()
    End Function
#End Region
   
End Class
