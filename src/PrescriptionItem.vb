' Holds one medicine line of a Prescription: product codes, wording, PBS and authority data,
' change tracking through a dirty flag, and per-property events. Older properties compare values
' with StrComp ignoring case, then raise their own named Changed event followed by
' PropertyChanged. Newer properties go through the generic [Set] or SetNullable helpers, which
' raise only PropertyChanged. BeginEdit snapshots the fields and holds back PropertyChanged until
' EndEdit or CancelEdit; CancelEdit either restores the snapshot or, for an item never committed
' with EndEdit, raises RemoveMe so the owner can drop it. Interaction data is loaded lazily from
' the product and formulation codes, and ShallowClone copies fields into a fresh instance that
' shares the same parent and interaction object.
Imports System.ComponentModel
Imports GPC.Interfaces
Imports SearchObject

Partial Public Class PrescriptionItem
    Implements IEditableObject
    Implements ICloneable
    Implements ISearchableObjectProvider

    ''' <summary>
    ''' Owning prescription. Assigning it does not mark the item dirty; clearParent and makeNew set
    ''' it to Nothing, and ShallowClone hands the same reference to the copy.
    ''' </summary>
    Private mvarParent As Prescription
    Private mvarPrescriptionItemID As Integer
    Private mvarPrescriptionID As Integer
    Private mvarMIMSProductCode As Integer
    Private mvarMIMSFormulationCode As Integer
    Private mvarMIMSPackSizeCode As Integer
    Private mvarName As String
    Private mvarBrandName As String
    Private mvarFormulationType As String
    Private mvarStrength As String
    Private mvarQty As String
    Private mvarDosage As String
    Private mvarFrequency As String
    Private mvarInstructions As String
    Private mvarRepeats As Integer
    Private mvarPBSType As PrescriptionItemPBSType
    Private mvarRegulation24 As Boolean
    Private mvarAuthorityNo As String
    Private mvarApprovalNo As String
    Private mvarAuthorityIndication As String
    ''' <summary>
    ''' Set by nearly every setter and by RowUpdated. It is cleared only by clearDirty and makeNew,
    ''' or rolled back to the snapshot value by RestoreState.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A freshly constructed item counts as new until clearNew runs; makeNew turns the flag back
    ''' on.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarToBeDeleted As Boolean
    Private mvarRegular As Boolean
    Private mvarPBSCat As String
    'DT 119 Show Interaction Popup / DATA Change 14/02/03
    Private mvarHasIAObject As Boolean = False
    Private mvarIAObject As IInteraction

    Private mvarMedType As MedType

    Private mvarReference As String

    Private mvarAuthorityThisSession As Boolean
    ''' <summary>
    ''' -1 is the starting value for an item that has not been given an own-prescription id; the
    ''' snapshot copy mOwnRxId starts at -1 as well.
    ''' </summary>
    Private mvarOwnRxId As Integer = -1
    Private mvarPrescribedByCode As String
    Private mvarIsS8 As Boolean
    Private mvarStrLnAuthorityThisSession As Boolean

    Private mvarPrn As ProblemRelatedEncounter

    ''' <summary>
    ''' The fields from here down are written through [Set] or SetNullable. Changing them raises
    ''' PropertyChanged with the property name, but no named Changed event.
    ''' </summary>
    Private _SCID As String
    Private _OriginalSCID As String
    Private _SequenceNo As Nullable(Of Int32)
    Private _OriginalSequenceNo As Nullable(Of Int32)
    Private _ItemUniqueID As String
    Private _ItemGenericName As String
    Private _ItemGenericIntention As String
    Private _BrandSubstitutionNotAllowed As Boolean
    Private _PbsCode As String
    Private _PbsManufacturerCode As String
    Private _UnusualQtyFlag As Boolean
    Private _UnusualDoseFlag As Boolean
    Private _ItemBarcode As String
    Private _RouteAdministration As String
    Private _ScheduleNumber As String
    Private _IsExtemp As Boolean
    Private _ExtemporaneousDescription As String
    Private _UnlistedItemRepatAuthority As Boolean
    Private _ItemStatus As String
    ''' <summary>
    ''' Backing field for PatientID, which has no change check, no notification and no dirty
    ''' marking. This field is neither saved by SaveState nor copied by ShallowClone.
    ''' </summary>
    Private _PateintID As Int32
    Private _RepeatInterval As Nullable(Of Int32)
    Private _DoctorNotes As String
    Private _ReasonForPrescription As String
    Private _ScriptOwing As Boolean
    Private _AuthRefNumber As String
    Private _Annotation As String
    Private _IsEPresc As Boolean
    Private _EPrescStatus As Int32

    Private _MaxQtyAuth As String
    Private _UseType As Int32 '0 - Authority, 1 - Special Approval(GPPAC), 2 - Exempt Narcotic, 3 - Emergency Supply, 4 - Late Claim, 5  Recovery from 281 hospital inpatient
    Private _AllowBrandSubstitution As Boolean
    Private _PrintBrandName As Boolean
    Private _AMTTPP As String
    Private _AMTMPP As String
    Private _ControlledDrug As Boolean
    Private _ActiveCompName As String

    ''' <summary>
    ''' Shared dirty marker used by [Set] and SetNullable after a real change. Unlike clearDirty, it
    ''' is reachable from derived classes.
    ''' </summary>
    Protected Sub RowUpdated()
        mvarIsDirty = True
    End Sub

    ''' <summary>
    ''' Generic setter: it stores value and raises PropertyChanged and RowUpdated only when the
    ''' value is judged different. Nothing against a value, in either direction, counts as a change.
    ''' Two non-null values are compared by their ToString text, so the same helper serves strings,
    ''' Booleans and Int32.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Both Nothing means no change, so no event fires. For value-type fields such as Boolean
        ' or Int32, these Is Nothing tests are False, so control goes straight to the ToString
        ' comparison.
        If src Is Nothing AndAlso value Is Nothing Then
        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString() <> value.ToString() Then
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
        ' different. So Nothing to Nothing does nothing, while 3 to Nothing or 3 to 4 stores the
        ' value and notifies.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Every PropertyChanged notice passes through here or through the overload taking event args,
    ''' and both are silenced while an edit session is open. Listeners therefore see nothing until
    ''' EndEdit sends its single "All" notice.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
        End If
    End Sub

    ''' <summary>
    ''' Plain pass-through: a change here raises no event and leaves IsDirty untouched.
    ''' </summary>
    Public Property PatientID() As Int32
        Get
            Return _PateintID
        End Get
        Set(ByVal Value As Int32)
            _PateintID = Value
        End Set
    End Property
    Private _DoNotUploadMySL As Boolean
    Private _PrintName As String
    Private mvarPresDoctor As String
    ''' <summary>
    ''' Read-only to callers and filled only through setDoctor, with no event and no dirty marking.
    ''' </summary>
    Public ReadOnly Property PresDoctor() As String
        Get
            Return mvarPresDoctor
        End Get
    End Property
    Private mvarPresDate As Date
    ''' <summary>
    ''' Filled only through setDate. It is not part of the edit snapshot or the clone.
    ''' </summary>
    Public ReadOnly Property PresDate() As Date
        Get
            Return mvarPresDate
        End Get
    End Property
    Private _AckUtc As Nullable(Of DateTime)
    
    ''' <summary>
    ''' Stored as given. Any offset is added only when AckOffset builds its value.
    ''' </summary>
    Public Property AckUtc As Nullable(Of DateTime)
        Get
            Return _AckUtc
        End Get
        Set(value As Nullable(Of DateTime))
            _AckUtc = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the acknowledgement time as an offset of zero from UTC. For example, an AckUtc of
    ''' 09:30 gives 09:30 +00:00. When AckUtc has no value, the getter falls through and returns
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AckOffset As Nullable(Of DateTimeOffset)
        Get
            If (AckUtc IsNot Nothing) Then
                Dim dto As New DateTimeOffset(AckUtc.GetValueOrDefault(), TimeSpan.Zero)
                Return dto
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike most setters there is no equality check, so assigning the current value still marks
    ''' the item dirty and raises IsS8Changed and PropertyChanged.
    ''' </summary>
    Public Property IsS8() As Boolean
        Get
            Return mvarIsS8
        End Get
        Set(ByVal Value As Boolean)
            mvarIsS8 = Value
            mvarIsDirty = True
            OnIsS8Changed(EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as IsS8: every assignment marks the item dirty and raises both events, even
    ''' when the value is unchanged.
    ''' </summary>
    Public Property StrLnAuthorityThisSession() As Boolean
        Get
            Return mvarStrLnAuthorityThisSession
        End Get
        Set(ByVal Value As Boolean)
            mvarStrLnAuthorityThisSession = Value
            mvarIsDirty = True
            OnStrLnAuthorityThisSessionChanged(EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Direct setter for PresDoctor: no event and no dirty marking.
    ''' </summary>
    Public Sub setDoctor(ByVal str As String)
        mvarPresDoctor = str
    End Sub

    Public Sub setDate(ByVal dt As Date)
        mvarPresDate = dt
    End Sub
    ''' <summary>
    ''' Plain reference assignment, with no notification and no dirty marking.
    ''' </summary>
    Public Property Parent() As Prescription
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As AllDataObjects.Prescription)
            mvarParent = Value
        End Set
    End Property


    ''' <summary>
    ''' The integer-coded properties below follow one pattern: only a different value is stored,
    ''' marks the item dirty, and raises the named event, which in turn raises PropertyChanged.
    ''' </summary>
    Public Property PrescriptionItemID() As Integer
        Get
            Return mvarPrescriptionItemID
        End Get
        Set(ByVal Value As Integer)
            If Not mvarPrescriptionItemID = Value Then
                mvarPrescriptionItemID = Value
                mvarIsDirty = True
                OnPrescriptionItemIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property PrescriptionID() As Integer
        Get
            Return mvarPrescriptionID
        End Get
        Set(ByVal Value As Integer)
            If Not mvarPrescriptionID = Value Then
                mvarPrescriptionID = Value
                mvarIsDirty = True
                OnPrescriptionIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property MIMSProductCode() As Integer
        Get
            Return mvarMIMSProductCode
        End Get
        Set(ByVal Value As Integer)
            If Not mvarMIMSProductCode = Value Then
                mvarMIMSProductCode = Value
                mvarIsDirty = True
                OnMIMSProductCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property MIMSFormulationCode() As Integer
        Get
            Return mvarMIMSFormulationCode
        End Get
        Set(ByVal Value As Integer)
            If Not mvarMIMSFormulationCode = Value Then
                mvarMIMSFormulationCode = Value
                mvarIsDirty = True
                OnMIMSFormulationCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property MIMSPackSizeCode() As Integer
        Get
            Return mvarMIMSPackSizeCode
        End Get
        Set(ByVal Value As Integer)
            If Not mvarMIMSPackSizeCode = Value Then
                mvarMIMSPackSizeCode = Value
                mvarIsDirty = True
                OnMIMSPackSizeCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared without regard to case, then stored upper-cased. Example: with "ASPIRIN" stored,
    ''' setting "Aspirin" gives StrComp 0, so nothing changes; setting "Asprin" stores "ASPRIN" and
    ''' raises NameChanged.
    ''' </summary>
    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            ' StrComp treats Nothing as an empty string, so replacing Nothing with "" is not seen
            ' as a change.
            If StrComp(mvarName, value, CompareMethod.Text) <> 0 Then
                mvarName = UCase(Value)
                mvarIsDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same case-insensitive check and upper-case storage as Name.
    ''' </summary>
    Public Property BrandName() As String
        Get
            Return mvarBrandName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBrandName, value, CompareMethod.Text) <> 0 Then
                mvarBrandName = UCase(Value)
                mvarIsDirty = True
                OnBrandNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same case-insensitive check and upper-case storage as Name and BrandName.
    ''' </summary>
    Public Property FormulationType() As String
        Get
            Return mvarFormulationType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFormulationType, value, CompareMethod.Text) <> 0 Then
                mvarFormulationType = UCase(Value)
                mvarIsDirty = True
                OnFormulationTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The comparison ignores case but the value is kept as typed. Changing "10mg" to "10MG" is
    ''' therefore not stored and raises nothing.
    ''' </summary>
    Public Property Strength() As String
        Get
            Return mvarStrength
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarStrength, value, CompareMethod.Text) <> 0 Then
                mvarStrength = Value
                mvarIsDirty = True
                OnStrengthChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Quantity is free text. Like Strength, it is kept as typed and a change of letter case alone
    ''' is ignored.
    ''' </summary>
    Public Property Qty() As String
        Get
            Return mvarQty
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarQty, value, CompareMethod.Text) <> 0 Then
                mvarQty = Value
                mvarIsDirty = True
                OnQtyChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Dosage() As String
        Get
            Return mvarDosage
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDosage, value, CompareMethod.Text) <> 0 Then
                mvarDosage = Value
                mvarIsDirty = True
                OnDosageChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Frequency() As String
        Get
            Return mvarFrequency
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFrequency, value, CompareMethod.Text) <> 0 Then
                mvarFrequency = Value
                mvarIsDirty = True
                OnFrequencyChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Instructions() As String
        Get
            Return mvarInstructions
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarInstructions, value, CompareMethod.Text) <> 0 Then
                mvarInstructions = Value
                mvarIsDirty = True
                OnInstructionsChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Plain integer with the usual change check. Any range limits are left to callers.
    ''' </summary>
    Public Property Repeats() As Integer
        Get
            Return mvarRepeats
        End Get
        Set(ByVal Value As Integer)
            If Not mvarRepeats = Value Then
                mvarRepeats = Value
                mvarIsDirty = True
                OnRepeatsChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Enum comparison: only a different member is stored and announced.
    ''' </summary>
    Public Property PBSType() As PrescriptionItemPBSType
        Get
            Return mvarPBSType
        End Get
        Set(ByVal Value As PrescriptionItemPBSType)
            If Not mvarPBSType = Value Then
                mvarPBSType = Value
                mvarIsDirty = True
                OnPBSTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive change check like the other StrComp properties, with the text kept as
    ''' typed.
    ''' </summary>
    Public Property PBSCat() As String
        Get
            Return mvarPBSCat
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPBSCat, value, CompareMethod.Text) <> 0 Then
                mvarPBSCat = Value
                mvarIsDirty = True
                OnPBSCatChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' No equality check: every assignment marks the item dirty and raises Regulation24Changed.
    ''' </summary>
    Public Property Regulation24() As Boolean
        Get
            Return mvarRegulation24
        End Get
        Set(ByVal Value As Boolean)
            mvarRegulation24 = Value
            mvarIsDirty = True
            OnRegulation24Changed(EventArgs.Empty)
        End Set
    End Property


    ''' <summary>
    ''' The authority and approval texts share the case-insensitive change check, so a change in
    ''' letter case alone is not recorded.
    ''' </summary>
    Public Property AuthorityNo() As String
        Get
            Return mvarAuthorityNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAuthorityNo, value, CompareMethod.Text) <> 0 Then
                mvarAuthorityNo = Value
                mvarIsDirty = True
                OnAuthorityNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property ApprovalNo() As String
        Get
            Return mvarApprovalNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarApprovalNo, value, CompareMethod.Text) <> 0 Then
                mvarApprovalNo = Value
                mvarIsDirty = True
                OnApprovalNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property AuthorityIndication() As String
        Get
            Return mvarAuthorityIndication
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAuthorityIndication, value, CompareMethod.Text) <> 0 Then
                mvarAuthorityIndication = Value
                mvarIsDirty = True
                OnAuthorityIndicationChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Marks the item for removal rather than removing it; whoever saves the prescription decides
    ''' what a True flag means.
    ''' </summary>
    Public Property ToBeDeleted() As Boolean
        Get
            Return mvarToBeDeleted
        End Get
        Set(ByVal Value As Boolean)
            ' Compares through the ToBeDeleted getter, which returns the same backing field.
            If ToBeDeleted <> Value Then
                mvarToBeDeleted = Value
                mvarIsDirty = True
                OnToBeDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Regular() As Boolean
        Get
            Return mvarRegular
        End Get
        Set(ByVal Value As Boolean)
            If Not Value = mvarRegular Then
                mvarRegular = Value
                mvarIsDirty = True
                OnRegularChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Enum comparison with &lt;&gt;; only a real change marks the item dirty and notifies.
    ''' </summary>
    Public Property MedType() As MedType
        Get
            Return mvarMedType
        End Get
        Set(ByVal Value As MedType)
            If mvarMedType <> Value Then
                mvarMedType = Value
                mvarIsDirty = True
                OnMedTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses VB string equality rather than StrComp, so the comparison does not explicitly ignore
    ''' case. Nothing and "" compare equal, so switching between them raises nothing.
    ''' </summary>
    Public Property Reference() As String
        Get
            Return mvarReference
        End Get
        Set(ByVal Value As String)
            If Not Value = mvarReference Then
                mvarReference = Value
                mvarIsDirty = True
                OnReferenceChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The only change-checked setter here that does not mark the item dirty, so toggling it alone
    ''' leaves IsDirty as it was.
    ''' </summary>
    Public Property AuthorityThisSession() As Boolean
        Get
            Return mvarAuthorityThisSession
        End Get
        Set(ByVal Value As Boolean)
            If Not Value = mvarAuthorityThisSession Then
                mvarAuthorityThisSession = Value
                OnAuthorityThisSessionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at -1. Only a different value is stored and announced.
    ''' </summary>
    Public Property OwnRxID() As Integer
        Get
            Return mvarOwnRxID
        End Get
        Set(ByVal Value As Integer)
            If mvarOwnRxID <> Value Then
                mvarOwnRxID = Value
                mvarIsDirty = True
                OnOwnRxIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive change check, with the code kept as typed.
    ''' </summary>
    Public Property PrescribedByCode() As String
        Get
            Return mvarPrescribedByCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPrescribedByCode, value, CompareMethod.Text) <> 0 Then
                mvarPrescribedByCode = Value
                mvarIsDirty = True
                OnPrescribedByCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Joins the two texts with one space. For example, Dosage "1 tab" and Frequency "twice daily"
    ''' give "1 tab twice daily"; with both empty the result is a single space.
    ''' </summary>
    Public ReadOnly Property FreqDosageInfo() As String
        Get
            Return Dosage & " " & Frequency
        End Get
    End Property

    ''' <summary>
    ''' Read-only to callers; only clearNew, makeNew, RestoreState and ShallowClone change it.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Lazy load: the first read fetches by MIMSProductCode and MIMSFormulationCode and caches the
    ''' result, even Nothing. Later code changes do not refresh it; call clearInteractionObject to
    ''' force a new fetch.
    ''' </summary>
    Public ReadOnly Property InteractionObject() As IInteraction
        Get
            If Not mvarHasIAObject Then LoadIInteractionObject()
            Return mvarIAObject
        End Get
    End Property

    ''' <summary>
    ''' The properties from here on delegate to [Set]. A change raises PropertyChanged with the
    ''' given name and marks the item dirty, but no named Changed event exists for them.
    ''' </summary>
    Public Property SCID() As String
        Get
            Return _SCID
        End Get
        Set(ByVal Value As String)
            [Set](_SCID, Value, "SCID")
        End Set
    End Property

    Public Property OriginalSCID() As String
        Get
            Return _OriginalSCID
        End Get
        Set(ByVal Value As String)
            [Set](_OriginalSCID, Value, "OriginalSCID")
        End Set
    End Property

    ''' <summary>
    ''' Nullable sequence number handled by SetNullable, so clearing it to Nothing counts as a
    ''' change.
    ''' </summary>
    Public Property SequenceNo() As Nullable(Of Int32)
        Get
            Return _SequenceNo
        End Get
        Set(ByVal Value As Nullable(Of Int32))
            SetNullable(_SequenceNo, Value, "SequenceNo")
        End Set
    End Property

    Public Property OriginalSequenceNo() As Nullable(Of Int32)
        Get
            Return _OriginalSequenceNo
        End Get
        Set(ByVal Value As Nullable(Of Int32))
            SetNullable(_OriginalSequenceNo, Value, "OriginalSequenceNo")
        End Set
    End Property

    Public Property ItemUniqueID() As String
        Get
            Return _ItemUniqueID
        End Get
        Set(ByVal Value As String)
            [Set](_ItemUniqueID, Value, "ItemUniqueID")
        End Set
    End Property

    Public Property ItemGenericName() As String
        Get
            Return _ItemGenericName
        End Get
        Set(ByVal Value As String)
            [Set](_ItemGenericName, Value, "ItemGenericName")
        End Set
    End Property

    Public Property ItemGenericIntention() As String
        Get
            Return _ItemGenericIntention
        End Get
        Set(ByVal Value As String)
            [Set](_ItemGenericIntention, Value, "ItemGenericIntention")
        End Set
    End Property

    ''' <summary>
    ''' For Boolean properties, [Set] compares "True" and "False" text, so only a real flip
    ''' notifies.
    ''' </summary>
    Public Property BrandSubstitutionNotAllowed() As Boolean
        Get
            Return _BrandSubstitutionNotAllowed
        End Get
        Set(ByVal Value As Boolean)
            [Set](_BrandSubstitutionNotAllowed, Value, "BrandSubstitutionNotAllowed")
        End Set
    End Property

    Public Property PbsCode() As String
        Get
            Return _PbsCode
        End Get
        Set(ByVal Value As String)
            [Set](_PbsCode, Value, "PbsCode")
        End Set
    End Property

    Public Property PbsManufacturerCode() As String
        Get
            Return _PbsManufacturerCode
        End Get
        Set(ByVal Value As String)
            [Set](_PbsManufacturerCode, Value, "PbsManufacturerCode")
        End Set
    End Property

    Public Property UnusualQtyFlag() As Boolean
        Get
            Return _UnusualQtyFlag
        End Get
        Set(ByVal Value As Boolean)
            [Set](_UnusualQtyFlag, Value, "UnusualQtyFlag")
        End Set
    End Property

    Public Property UnusualDoseFlag() As Boolean
        Get
            Return _UnusualDoseFlag
        End Get
        Set(ByVal Value As Boolean)
            [Set](_UnusualDoseFlag, Value, "UnusualDoseFlag")
        End Set
    End Property

    Public Property ItemBarcode() As String
        Get
            Return _ItemBarcode
        End Get
        Set(ByVal Value As String)
            [Set](_ItemBarcode, Value, "ItemBarcode")
        End Set
    End Property

    Public Property RouteAdministration() As String
        Get
            Return _RouteAdministration
        End Get
        Set(ByVal Value As String)
            [Set](_RouteAdministration, Value, "RouteAdministration")
        End Set
    End Property

    Public Property ScheduleNumber() As String
        Get
            Return _ScheduleNumber
        End Get
        Set(ByVal Value As String)
            [Set](_ScheduleNumber, Value, "ScheduleNumber")
        End Set
    End Property

    Public Property IsExtemp() As Boolean
        Get
            Return _IsExtemp
        End Get
        Set(ByVal Value As Boolean)
            [Set](_IsExtemp, Value, "IsExtemp")
        End Set
    End Property

    Public Property ExtemporaneousDescription() As String
        Get
            Return _ExtemporaneousDescription
        End Get
        Set(ByVal Value As String)
            [Set](_ExtemporaneousDescription, Value, "ExtemporaneousDescription")
        End Set
    End Property

    Public Property UnlistedItemRepatAuthority() As Boolean
        Get
            Return _UnlistedItemRepatAuthority
        End Get
        Set(ByVal Value As Boolean)
            [Set](_UnlistedItemRepatAuthority, Value, "UnlistedItemRepatAuthority")
        End Set
    End Property

    Public Property ItemStatus() As String
        Get
            Return _ItemStatus
        End Get
        Set(ByVal Value As String)
            [Set](_ItemStatus, Value, "ItemStatus")
        End Set
    End Property

    ''' <summary>
    ''' Nullable interval. Nothing and a number are distinguished, so clearing the interval is
    ''' recorded as a change.
    ''' </summary>
    Public Property RepeatInterval() As Nullable(Of Int32)
        Get
            Return _RepeatInterval
        End Get
        Set(ByVal Value As Nullable(Of Int32))
            SetNullable(_RepeatInterval, Value, "RepeatInterval")
        End Set
    End Property

    Public Property DoctorNotes() As String
        Get
            Return _DoctorNotes
        End Get
        Set(ByVal Value As String)
            [Set](_DoctorNotes, Value, "DoctorNotes")
        End Set
    End Property

    Public Property ReasonForPrescription() As String
        Get
            Return _ReasonForPrescription
        End Get
        Set(ByVal Value As String)
            [Set](_ReasonForPrescription, Value, "ReasonForPrescription")
        End Set
    End Property

    Public Property ScriptOwing() As Boolean
        Get
            Return _ScriptOwing
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ScriptOwing, Value, "ScriptOwing")
        End Set
    End Property

    Public Property AuthRefNumber() As String
        Get
            Return _AuthRefNumber
        End Get
        Set(ByVal Value As String)
            [Set](_AuthRefNumber, Value, "AuthRefNumber")
        End Set
    End Property

    Public Property Annotation() As String
        Get
            Return _Annotation
        End Get
        Set(ByVal Value As String)
            [Set](_Annotation, Value, "Annotation")
        End Set
    End Property

    ''' <summary>
    ''' Status code read by EPrescStatusStr and DisplayName: 1 and 9 are the only values those two
    ''' give special meaning.
    ''' </summary>
    Public Property EPrescStatus() As Int32
        Get
            Return _EPrescStatus
        End Get
        Set(ByVal Value As Int32)
            [Set](_EPrescStatus, Value, "EPrescStatus")
        End Set
    End Property
    ''' <summary>
    ''' Maps 1 to "Uploaded" and 9 to "Cancelled". Any other code falls through the getter and
    ''' returns Nothing.
    ''' </summary>
    Public ReadOnly Property EPrescStatusStr() As String
        Get
            If _EPrescStatus = 1 Then Return "Uploaded"
            If _EPrescStatus = 9 Then Return "Cancelled"
        End Get
    End Property

    Public Property IsEPresc() As Boolean
        Get
            Return _IsEPresc
        End Get
        Set(ByVal Value As Boolean)
            [Set](_IsEPresc, Value, "IsEPresc")
        End Set
    End Property

    Public Property MaxQtyAuth() As String
        Get
            Return _MaxQtyAuth
        End Get
        Set(ByVal Value As String)
            [Set](_MaxQtyAuth, Value, "MaxQtyAuth")
        End Set
    End Property

    ''' <summary>
    ''' Code for the kind of use, listed in the comment on the _UseType field; the setter does not
    ''' check the range.
    ''' </summary>
    Public Property UseType() As Int32
        Get
            Return _UseType
        End Get
        Set(ByVal Value As Int32)
            [Set](_UseType, Value, "UseType")
        End Set
    End Property

    Public Property AllowBrandSubstitution() As Boolean
        Get
            Return _AllowBrandSubstitution
        End Get
        Set(ByVal Value As Boolean)
            [Set](_AllowBrandSubstitution, Value, "AllowBrandSubstitution")
        End Set
    End Property

    Public Property AMTMPP() As String
        Get
            Return _AMTMPP
        End Get
        Set(ByVal Value As String)
            [Set](_AMTMPP, Value, "AMTMPP")
        End Set
    End Property

    Public Property AMTTPP() As String
        Get
            Return _AMTTPP
        End Get
        Set(ByVal Value As String)
            [Set](_AMTTPP, Value, "AMTTPP")
        End Set
    End Property

    Public Property ControlledDrug() As Boolean
        Get
            Return _ControlledDrug
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ControlledDrug, Value, "ControlledDrug")
        End Set
    End Property

    Public Property ActiveCompName() As String
        Get
            Return _ActiveCompName
        End Get
        Set(ByVal Value As String)
            [Set](_ActiveCompName, Value, "ActiveCompName")
        End Set
    End Property


    Public Property PrintBrandName() As Boolean
        Get
            Return _PrintBrandName
        End Get
        Set(ByVal Value As Boolean)
            [Set](_PrintBrandName, Value, "PrintBrandName")
        End Set
    End Property

    ''' <summary>
    ''' Stored through [Set] like the others, but not included in the edit snapshot or the clone.
    ''' </summary>
    Public Property DoNotUploadMySL() As Boolean
        Get
            Return _DoNotUploadMySL
        End Get
        Set(ByVal Value As Boolean)
            [Set](_DoNotUploadMySL, Value, "DoNotUploadMySL")
        End Set
    End Property

    ''' <summary>
    ''' When not empty, DisplayName shows this instead of Name.
    ''' </summary>
    Public Property PrintName() As String
        Get
            Return _PrintName
        End Get
        Set(ByVal Value As String)
            [Set](_PrintName, Value, "PrintName")
        End Set
    End Property
End Class

'Events 
Partial Public Class PrescriptionItem
    ''' <summary>
    ''' Raised, with the property name, by both OnPropertyChanged overloads, except while an edit
    ''' session is open.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit for an item that has never been through EndEdit, asking the holder to
    ''' discard it.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    Public Event PrescriptionItemIDChanged As EventHandler
    Public Event PrescriptionIDChanged As EventHandler
    Public Event MIMSProductCodeChanged As EventHandler
    Public Event MIMSFormulationCodeChanged As EventHandler
    Public Event MIMSPackSizeCodeChanged As EventHandler
    Public Event NameChanged As EventHandler
    Public Event BrandNameChanged As EventHandler
    Public Event FormulationTypeChanged As EventHandler
    Public Event StrengthChanged As EventHandler
    Public Event QtyChanged As EventHandler
    Public Event DosageChanged As EventHandler
    Public Event FrequencyChanged As EventHandler
    Public Event InstructionsChanged As EventHandler
    Public Event RepeatsChanged As EventHandler
    Public Event PBSTypeChanged As EventHandler
    Public Event Regulation24Changed As EventHandler
    Public Event AuthorityNoChanged As EventHandler
    Public Event ApprovalNoChanged As EventHandler
    Public Event AuthorityIndicationChanged As EventHandler
    Public Event ToBeDeletedChanged As EventHandler
    Public Event RegularChanged As EventHandler
    Public Event PBSCatChanged As EventHandler
    Public Event MedTypeChanged As EventHandler
    Public Event ReferenceChanged As EventHandler

    Public Event AuthorityThisSessionChanged As EventHandler
    Public Event OwnRxIDChanged As EventHandler
    Public Event PrescribedByCodeChanged As EventHandler

    Public Event IsS8Changed As EventHandler
    Public Event StrLnAuthorityThisSessionChanged As EventHandler

    ''' <summary>
    ''' Event-args overload, with the same edit-session suppression as the string overload.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If mIsEditing Then Return
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Not gated by the edit flag, so RemoveMe is delivered even mid-edit.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Bridges the named Changed handlers to the event-args overload of OnPropertyChanged.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    '##ModelId=3CEC4A7B010F
    Protected Sub OnPrescriptionItemIDChanged(ByVal e As EventArgs)
        ' Each named handler raises its own event first, then PropertyChanged. During an edit only
        ' the named event gets out, because PropertyChanged is suppressed.
        RaiseEvent PrescriptionItemIDChanged(Me, e)
        OnPropertyChangedMethod("PrescriptionItemID")
    End Sub

    '##ModelId=3CEC4A7B011D
    Protected Sub OnPrescriptionIDChanged(ByVal e As EventArgs)
        RaiseEvent PrescriptionIDChanged(Me, e)
        OnPropertyChangedMethod("PrescriptionID")
    End Sub
    '##ModelId=3CEC4A7B012B
    Protected Sub OnMIMSProductCodeChanged(ByVal e As EventArgs)
        RaiseEvent MIMSProductCodeChanged(Me, e)
        OnPropertyChangedMethod("MIMSProductCode")
    End Sub

    '##ModelId=3CEC4A7B0139
    Protected Sub OnMIMSFormulationCodeChanged(ByVal e As EventArgs)
        RaiseEvent MIMSFormulationCodeChanged(Me, e)
        OnPropertyChangedMethod("MIMSFormulationCode")
    End Sub

    '##ModelId=3CEC4A7B0148
    Protected Sub OnMIMSPackSizeCodeChanged(ByVal e As EventArgs)
        RaiseEvent MIMSPackSizeCodeChanged(Me, e)
        OnPropertyChangedMethod("MIMSPackSizeCode")
    End Sub

    '##ModelId=3CEC4A7B0156
    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    '##ModelId=3CEC4A7B0164
    Protected Sub OnBrandNameChanged(ByVal e As EventArgs)
        RaiseEvent BrandNameChanged(Me, e)
        OnPropertyChangedMethod("BrandName")
    End Sub

    '##ModelId=3CEC4A7B0172
    Protected Sub OnFormulationTypeChanged(ByVal e As EventArgs)
        RaiseEvent FormulationTypeChanged(Me, e)
        OnPropertyChangedMethod("FormulationType")
    End Sub

    '##ModelId=3CEC4A7B0181
    Protected Sub OnStrengthChanged(ByVal e As EventArgs)
        RaiseEvent StrengthChanged(Me, e)
        OnPropertyChangedMethod("Strength")
    End Sub

    '##ModelId=3CEC4A7B0190
    Protected Sub OnQtyChanged(ByVal e As EventArgs)
        RaiseEvent QtyChanged(Me, e)
        OnPropertyChangedMethod("Qty")
    End Sub

    '##ModelId=3CEC4A7B019F
    Protected Sub OnDosageChanged(ByVal e As EventArgs)
        RaiseEvent DosageChanged(Me, e)
        OnPropertyChangedMethod("Dosage")
    End Sub

    '##ModelId=3CEC4A7B01BD
    Protected Sub OnFrequencyChanged(ByVal e As EventArgs)
        RaiseEvent FrequencyChanged(Me, e)
        OnPropertyChangedMethod("Frequency")
    End Sub

    '##ModelId=3CEC4A7B01CC
    Protected Sub OnInstructionsChanged(ByVal e As EventArgs)
        RaiseEvent InstructionsChanged(Me, e)
        OnPropertyChangedMethod("Instructions")
    End Sub

    '##ModelId=3CEC4A7B01DB
    Protected Sub OnRepeatsChanged(ByVal e As EventArgs)
        RaiseEvent RepeatsChanged(Me, e)
        OnPropertyChangedMethod("Repeats")
    End Sub

    '##ModelId=3CEC4A7B02AE
    Protected Sub OnPBSTypeChanged(ByVal e As EventArgs)
        RaiseEvent PBSTypeChanged(Me, e)
        OnPropertyChangedMethod("PBSType")
    End Sub

    '##ModelId=3CEC4A7B02BC
    Protected Sub OnRegulation24Changed(ByVal e As EventArgs)
        RaiseEvent Regulation24Changed(Me, e)
        OnPropertyChangedMethod("Regulation24")
    End Sub

    '##ModelId=3CEC4A7B02CB
    Protected Sub OnAuthorityNoChanged(ByVal e As EventArgs)
        RaiseEvent AuthorityNoChanged(Me, e)
        OnPropertyChangedMethod("AuthorityNo")
    End Sub

    '##ModelId=3CEC4A7B02DA
    Protected Sub OnApprovalNoChanged(ByVal e As EventArgs)
        RaiseEvent ApprovalNoChanged(Me, e)
        OnPropertyChangedMethod("ApprovalNo")
    End Sub

    '##ModelId=3CEC4A7B02F7
    Protected Sub OnAuthorityIndicationChanged(ByVal e As EventArgs)
        RaiseEvent AuthorityIndicationChanged(Me, e)
        OnPropertyChangedMethod("AuthorityIndication")
    End Sub

    '##ModelId=3CEC4A7B0304
    Protected Sub OnToBeDeletedChanged(ByVal e As EventArgs)
        RaiseEvent ToBeDeletedChanged(Me, e)
        OnPropertyChangedMethod("ToBeDeleted")
    End Sub

    '##ModelId=3E8AA2D603A5
    Protected Sub OnRegularChanged(ByVal e As EventArgs)
        RaiseEvent RegularChanged(Me, e)
        OnPropertyChangedMethod("Regular")
    End Sub

    '##ModelId=3E8AA2D603D0
    Protected Sub OnPBSCatChanged(ByVal e As EventArgs)
        RaiseEvent PBSCatChanged(Me, e)
        OnPropertyChangedMethod("PBSCat")
    End Sub

    '##ModelId=3E8AA2D603E0
    Protected Sub OnMedTypeChanged(ByVal e As EventArgs)
        RaiseEvent MedTypeChanged(Me, e)
        OnPropertyChangedMethod("MedType")
    End Sub

    '##ModelId=3E8AA2D603ED
    Protected Sub OnReferenceChanged(ByVal e As EventArgs)
        RaiseEvent ReferenceChanged(Me, e)
        OnPropertyChangedMethod("Reference")
    End Sub

    Protected Sub OnAuthorityThisSessionChanged(ByVal e As EventArgs)
        RaiseEvent AuthorityThisSessionChanged(Me, e)
        OnPropertyChangedMethod("AuthorityThisSession")
    End Sub

    '##ModelId=3E8AA2D603FC
    Protected Sub OnOwnRxIDChanged(ByVal e As EventArgs)
        RaiseEvent OwnRxIDChanged(Me, e)
        OnPropertyChangedMethod("OwnRxID")
    End Sub

    '##ModelId=3E8AA2D60401
    Protected Sub OnPrescribedByCodeChanged(ByVal e As EventArgs)
        RaiseEvent PrescribedByCodeChanged(Me, e)
        OnPropertyChangedMethod("PrescribedByCode")
    End Sub

    '##ModelId=3E8AA2D60416
    Protected Sub OnIsS8Changed(ByVal e As EventArgs)
        RaiseEvent IsS8Changed(Me, e)
        OnPropertyChangedMethod("IsS8")
    End Sub

    '##ModelId=3E8AA2D60425
    Protected Sub OnStrLnAuthorityThisSessionChanged(ByVal e As EventArgs)
        RaiseEvent StrLnAuthorityThisSessionChanged(Me, e)
        OnPropertyChangedMethod("StrLnAuthorityThisSession")
    End Sub


#Region " Friend Methods  "

    '##ModelId=3CEC4A7B0341
    Friend Sub clearDirty()
        ' Called after the item has been stored, so that IsDirty reports only later changes.
        mvarIsDirty = False
    End Sub

    '##ModelId=3CEC4A7B034F
    Friend Sub clearNew()
        ' Marks the item as existing in storage. After this, IsNew stays False unless makeNew or
        ' RestoreState sets it again.
        mvarIsNew = False
    End Sub

    '##ModelId=3CEC4A7B035E
    Friend Sub clearParent()
        ' Detaches the item from its Prescription without touching the ids.
        mvarParent = Nothing
    End Sub

#End Region


    ''' <summary>
    ''' Injects an interaction object and marks it loaded, so InteractionObject returns it without
    ''' fetching.
    ''' </summary>
    Public Sub SetIInteractionObject(ByVal i As IInteraction)
        mvarIAObject = i
        mvarHasIAObject = True
    End Sub

    ''' <summary>
    ''' Looks up interaction data from the current product and formulation codes. The flag is set
    ''' even when the lookup returns Nothing.
    ''' </summary>
    Private Sub LoadIInteractionObject()
        mvarIAObject = IAObject.getIInteraction(MIMSProductCode, MIMSFormulationCode)
        mvarHasIAObject = True
    End Sub

    '##ModelId=3CEC4A7B0270
    Public Sub clearInteractionObject()
        ' Clearing both the object and the flag makes the next InteractionObject read fetch again
        ' from the current codes.
        mvarIAObject = Nothing
        mvarHasIAObject = False
    End Sub

End Class

Partial Public Class PrescriptionItem
   
    ''' <summary>
    ''' A second BeginEdit during an open session is ignored, so the first snapshot stays the one
    ''' CancelEdit rolls back to.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If mIsEditing Then Return
        SaveState()
    End Sub

    ''' <summary>
    ''' Does nothing unless a session is open. An item never committed by EndEdit asks to be removed
    ''' instead of being restored.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' mIsEditableNew starts True and is cleared only in EndEdit. The first cancelled edit
            ' of a fresh item therefore raises RemoveMe, while later cancels restore the snapshot.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the session even if none was open and clears the new-edit flag. It then sends one
    ''' PropertyChanged named "All", since per-property notices were held back during the edit.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        OnPropertyChanged(New PropertyChangedEventArgs("All"))
    End Sub

#Region " State Support Methods "
    ''' <summary>
    ''' Snapshot of the older fields, written by SaveState and read back by RestoreState.
    ''' </summary>
    Private mPrescriptionItemID As Integer
    Private mPrescriptionID As Integer
    Private mMIMSProductCode As Integer
    Private mMIMSFormulationCode As Integer
    Private mMIMSPackSizeCode As Integer
    Private mName As String
    Private mBrandName As String
    Private mFormulationType As String
    Private mStrength As String
    Private mQty As String
    Private mDosage As String
    Private mFrequency As String
    Private mInstructions As String
    Private mRepeats As Integer
    Private mPBSType As PrescriptionItemPBSType
    Private mRegulation24 As Boolean
    Private mAuthorityNo As String
    Private mApprovalNo As String
    Private mAuthorityIndication As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mToBeDeleted As Boolean
    Private mRegular As Boolean
    Private mPBSCat As String
    Private mMedType As MedType
    Private mReference As String
    Private mAuthorityThisSession As String
    Private mOwnRxId As Integer = -1
    Private mPrescribedByCode As String
    Private mIsS8 As Boolean
    Private mStrLnAuthorityThisSession As Boolean


    ''' <summary>
    ''' Snapshot of the newer [Set]-managed fields. RestoreState writes them back through the public
    ''' setters.
    ''' </summary>
    Private E_SCID As String
    Private E_OriginalSCID As String
    Private E_SequenceNo As Nullable(Of Int32)
    Private E_OriginalSequenceNo As Nullable(Of Int32)
    Private E_ItemUniqueID As String
    Private E_ItemGenericName As String
    Private E_ItemGenericIntention As String
    Private E_BrandSubstitutionNotAllowed As Boolean
    Private E_PbsCode As String
    Private E_PbsManufacturerCode As String
    Private E_UnusualQtyFlag As Boolean
    Private E_ItemBarcode As String
    Private E_RouteAdministration As String
    Private E_ScheduleNumber As String
    Private E_IsExtemp As Boolean
    Private E_ExtemporaneousDescription As String
    Private E_UnlistedItemRepatAuthority As Boolean
    Private E_ItemStatus As String
    Private E_RepeatInterval As Nullable(Of Int32)
    Private E_DoctorNotes As String
    Private E_ReasonForPrescription As String
    Private E_ScriptOwing As Boolean
    Private E_AuthRefNumber As String
    Private E_Annotation As String
    Private E_IsEPresc As Boolean
    Private E_EPrescStatus As Int32
    Private E_MaxQtyAuth As String
    Private E_UseType As Int32
    Private E_AllowBrandSubstitution As Boolean
    Private E_PrintBrandName As Boolean
    Private E_UnusualDoseFlag As Boolean
    Private E_AMTTPP As String
    Private E_AMTMPP As String
    Private E_ControlledDrug As Boolean
    Private E_ActiveCompName As String
    Private E_PrintName As String


    ''' <summary>
    ''' True between SaveState and EndEdit, or between SaveState and CancelEdit. It silences
    ''' PropertyChanged in both OnPropertyChanged overloads.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Initial True marks an item that has not yet completed an edit. It drives the RemoveMe branch
    ''' of CancelEdit.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Sets the editing flag first, then copies each field into its snapshot twin. Regular,
    ''' Annotation, PatientID, Parent, Prn, AckUtc and DoNotUploadMySL are not snapshotted, so
    ''' CancelEdit leaves their changes in place.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mPrescriptionItemID = mvarPrescriptionItemID
        mPrescriptionID = mvarPrescriptionID
        mMIMSProductCode = mvarMIMSProductCode
        mMIMSFormulationCode = mvarMIMSFormulationCode
        mMIMSPackSizeCode = mvarMIMSPackSizeCode
        mName = mvarName
        mBrandName = mvarBrandName
        mFormulationType = mvarFormulationType
        mStrength = mvarStrength
        mQty = mvarQty
        mDosage = mvarDosage
        mFrequency = mvarFrequency
        mInstructions = mvarInstructions
        mRepeats = mvarRepeats
        mPBSType = mvarPBSType
        mRegulation24 = mvarRegulation24
        mAuthorityNo = mvarAuthorityNo
        mApprovalNo = mvarApprovalNo
        mAuthorityIndication = mvarAuthorityIndication
        mPBSCat = mvarPBSCat
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mToBeDeleted = mvarToBeDeleted
        mMedType = mvarMedType
        mReference = mvarReference
        mAuthorityThisSession = mvarAuthorityThisSession
        mIsS8 = mvarIsS8
        mStrLnAuthorityThisSession = mvarStrLnAuthorityThisSession
        mOwnRxId = mvarOwnRxId
        mPrescribedByCode = mvarPrescribedByCode

        E_SCID = _SCID
        E_OriginalSCID = _OriginalSCID
        E_SequenceNo = _SequenceNo
        E_OriginalSequenceNo = _OriginalSequenceNo
        E_ItemUniqueID = _ItemUniqueID
        E_ItemGenericName = _ItemGenericName
        E_ItemGenericIntention = _ItemGenericIntention
        E_BrandSubstitutionNotAllowed = _BrandSubstitutionNotAllowed
        E_PbsCode = _PbsCode
        E_PbsManufacturerCode = _PbsManufacturerCode
        E_UnusualQtyFlag = _UnusualQtyFlag
        E_ItemBarcode = _ItemBarcode
        E_RouteAdministration = _RouteAdministration
        E_ScheduleNumber = _ScheduleNumber
        E_IsExtemp = _IsExtemp
        E_ExtemporaneousDescription = _ExtemporaneousDescription
        E_UnlistedItemRepatAuthority = _UnlistedItemRepatAuthority
        E_ItemStatus = _ItemStatus
        E_RepeatInterval = _RepeatInterval
        E_DoctorNotes = _DoctorNotes
        E_ReasonForPrescription = _ReasonForPrescription
        E_ScriptOwing = _ScriptOwing
        E_AuthRefNumber = _AuthRefNumber
        E_IsEPresc = _IsEPresc
        E_EPrescStatus = _EPrescStatus

        E_MaxQtyAuth = _MaxQtyAuth
        E_UseType = _UseType
        E_AllowBrandSubstitution = _AllowBrandSubstitution
        E_PrintBrandName = _PrintBrandName
        E_UnusualDoseFlag = _UnusualDoseFlag
        E_AMTTPP = _AMTTPP
        E_AMTMPP = _AMTMPP
        E_ControlledDrug = _ControlledDrug
        E_ActiveCompName = _ActiveCompName
        E_PrintName = _PrintName
    End Sub
    ''' <summary>
    ''' Older fields are written directly, without events. Newer ones go through their setters while
    ''' mIsEditing is still True, so PropertyChanged stays silent but RowUpdated may set the dirty
    ''' flag.
    ''' </summary>
    Private Sub RestoreState()
        mvarPrescriptionItemID = mPrescriptionItemID
        mvarPrescriptionID = mPrescriptionID
        mvarMIMSProductCode = mMIMSProductCode
        mvarMIMSFormulationCode = mMIMSFormulationCode
        mvarMIMSPackSizeCode = mMIMSPackSizeCode
        mvarName = mName
        mvarBrandName = mBrandName
        mvarFormulationType = mFormulationType
        mvarStrength = mStrength
        mvarQty = mQty
        mvarDosage = mDosage
        mvarFrequency = mFrequency
        mvarInstructions = mInstructions
        mvarRepeats = mRepeats
        mvarPBSType = mPBSType
        mvarRegulation24 = mRegulation24
        mvarAuthorityNo = mAuthorityNo
        mvarApprovalNo = mApprovalNo
        mvarAuthorityIndication = mAuthorityIndication
        mvarPBSCat = mPBSCat
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mvarToBeDeleted = mToBeDeleted
        mvarMedType = mMedType
        mvarReference = mReference
        mvarAuthorityThisSession = mAuthorityThisSession
        mvarOwnRxId = mOwnRxId
        mvarPrescribedByCode = mPrescribedByCode
        mvarIsS8 = mIsS8
        mvarStrLnAuthorityThisSession = mStrLnAuthorityThisSession

        ' Going through the setters lets [Set] skip values that already match, but any real
        ' difference marks the item dirty. The next line undoes that.
        SCID = E_SCID
        OriginalSCID = E_OriginalSCID
        SequenceNo = E_SequenceNo
        OriginalSequenceNo = E_OriginalSequenceNo
        ItemUniqueID = E_ItemUniqueID
        ItemGenericName = E_ItemGenericName
        ItemGenericIntention = E_ItemGenericIntention
        BrandSubstitutionNotAllowed = E_BrandSubstitutionNotAllowed
        PbsCode = E_PbsCode
        PbsManufacturerCode = E_PbsManufacturerCode
        UnusualQtyFlag = E_UnusualQtyFlag
        ItemBarcode = E_ItemBarcode
        RouteAdministration = E_RouteAdministration
        ScheduleNumber = E_ScheduleNumber
        IsExtemp = E_IsExtemp
        ExtemporaneousDescription = E_ExtemporaneousDescription
        UnlistedItemRepatAuthority = E_UnlistedItemRepatAuthority
        ItemStatus = E_ItemStatus
        RepeatInterval = E_RepeatInterval
        DoctorNotes = E_DoctorNotes
        ReasonForPrescription = E_ReasonForPrescription
        ScriptOwing = E_ScriptOwing
        AuthRefNumber = E_AuthRefNumber
        IsEPresc = E_IsEPresc
        EPrescStatus = E_EPrescStatus
        MaxQtyAuth = E_MaxQtyAuth
        UseType = E_UseType
        AllowBrandSubstitution = E_AllowBrandSubstitution
        PrintBrandName = E_PrintBrandName
        UnusualDoseFlag = E_UnusualDoseFlag
        AMTTPP = E_AMTTPP
        AMTMPP = E_AMTMPP
        ControlledDrug = E_ControlledDrug
        ActiveCompName = E_ActiveCompName
        PrintName = E_PrintName
        ' Puts back the dirty state captured at BeginEdit, overriding whatever the setter calls
        ' above set.
        mvarIsDirty = mIsDirty

        ' Cleared only at the end, so none of the restoring setters raised PropertyChanged. No
        ' catch-all notice is sent after a restore.
        mIsEditing = False
    End Sub
#End Region
End Class

'DT1628
Partial Public Class PrescriptionItem
    ''' <summary>
    ''' Plain reference with no notification, no dirty marking, no snapshot and no clone copy.
    ''' </summary>
    Public Property Prn() As ProblemRelatedEncounter
        Get
            Return mvarPrn
        End Get
        Set(ByVal value As ProblemRelatedEncounter)
            mvarPrn = value
        End Set
    End Property
End Class

Partial Public Class PrescriptionItem

    Public ReadOnly Property DisplayName() As String
        Get
            ' Built in two parts: an optional cancelled prefix, then PrintName, or Name when
            ' PrintName is empty.
            Dim retStr As String = ""
            ' Example: with EPrescStatus 9, PrintName empty and Name "ASPIRIN", the result is
            ' "(CANCELLED) ASPIRIN".
            If EPrescStatus = 9 Then
                retStr = "(CANCELLED) "
            End If
            If Not String.IsNullOrEmpty(PrintName) Then
                retStr &= PrintName
            Else
                retStr &= Me.Name
            End If
            Return retStr
        End Get
    End Property

    ''' <summary>
    ''' ICloneable entry point; it returns the same object that ShallowClone builds.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return ShallowClone()
    End Function

    ''' <summary>
    ''' Copies fields into a new instance. Reference members such as the parent and the interaction
    ''' object are shared, not duplicated. Fields not assigned here, including UnusualDoseFlag, AMT
    ''' codes, ControlledDrug, ActiveCompName, PrintName, DoNotUploadMySL, PatientID and the
    ''' prescribing doctor and date, keep a new instance's defaults.
    ''' </summary>
    Public Function ShallowClone() As PrescriptionItem
        Dim o As New PrescriptionItem()
        o.mvarParent = mvarParent
        o.mvarPrescriptionItemID = mvarPrescriptionItemID
        o.mvarPrescriptionID = mvarPrescriptionID
        o.mvarMIMSProductCode = mvarMIMSProductCode
        o.mvarMIMSFormulationCode = mvarMIMSFormulationCode
        o.mvarMIMSPackSizeCode = mvarMIMSPackSizeCode
        o.mvarName = mvarName
        o.mvarBrandName = mvarBrandName
        o.mvarFormulationType = mvarFormulationType
        o.mvarStrength = mvarStrength
        o.mvarQty = mvarQty
        o.mvarDosage = mvarDosage
        o.mvarFrequency = mvarFrequency
        o.mvarInstructions = mvarInstructions
        o.mvarRepeats = mvarRepeats
        o.mvarPBSType = mvarPBSType
        o.mvarRegulation24 = mvarRegulation24
        o.mvarAuthorityNo = mvarAuthorityNo
        o.mvarApprovalNo = mvarApprovalNo
        o.mvarAuthorityIndication = mvarAuthorityIndication
        ' Copies the dirty and new flags, but property setters further down can set dirty on the
        ' copy again.
        o.mvarIsDirty = mvarIsDirty
        o.mvarIsNew = mvarIsNew
        o.mvarToBeDeleted = mvarToBeDeleted
        o.mvarRegular = mvarRegular
        o.mvarPBSCat = mvarPBSCat
        ' The copy shares the cached interaction object and its loaded flag, so it will not
        ' refetch on first read.
        o.mvarHasIAObject = mvarHasIAObject
        o.mvarIAObject = mvarIAObject
        o.mvarMedType = mvarMedType
        o.mvarReference = mvarReference
        o.mvarAuthorityThisSession = AuthorityThisSession
        o.mvarIsS8 = IsS8
        ' From here, several copies go through property setters on the new instance, and these
        ' mark it dirty when the value differs from its defaults.
        o.OwnRxID = OwnRxID
        o.PrescribedByCode = PrescribedByCode
        ' This setter marks the item dirty without a change check, so the clone always ends with
        ' IsDirty True, whatever the source's flag was.
        o.StrLnAuthorityThisSession = StrLnAuthorityThisSession

        o.SCID = SCID
        o.OriginalSCID = OriginalSCID

        o._BrandSubstitutionNotAllowed = _BrandSubstitutionNotAllowed
        o._ExtemporaneousDescription = _ExtemporaneousDescription
        o._IsExtemp = _IsExtemp
        o._ItemBarcode = _ItemBarcode
        o._ItemGenericIntention = _ItemGenericIntention
        o._ItemGenericName = _ItemGenericName
        o._ItemStatus = _ItemStatus
        o._ItemUniqueID = _ItemUniqueID
        o._OriginalSequenceNo = _OriginalSequenceNo
        o._PbsCode = _PbsCode
        o._PbsManufacturerCode = _PbsManufacturerCode
        o._RouteAdministration = _RouteAdministration
        o._ScheduleNumber = _ScheduleNumber
        o._SequenceNo = _SequenceNo
        o._UnlistedItemRepatAuthority = _UnlistedItemRepatAuthority
        o._UnusualQtyFlag = _UnusualQtyFlag

        ' These assignments use the setters, so a copied non-empty value marks the clone dirty and
        ' raises PropertyChanged on it.
        o.RepeatInterval = _RepeatInterval '		Int32	
        o.DoctorNotes = _DoctorNotes '		String	
        o.ReasonForPrescription = _ReasonForPrescription '		String	
        o.ScriptOwing = _ScriptOwing '		Boolean	

        o.AuthRefNumber = _AuthRefNumber '		String	
        o.Annotation = _Annotation '		String	
        o.IsEPresc = IsEPresc '		Boolean	
        o.EPrescStatus = EPrescStatus '		Int32	

        o.MaxQtyAuth = _MaxQtyAuth '		String	

        o.UseType = _UseType '		Int32	
        o.AllowBrandSubstitution = _AllowBrandSubstitution '		Boolean	
        o.PrintBrandName = _PrintBrandName '		Boolean	

        Return o
    End Function

    ''' <summary>
    ''' Turns the item back into an unsaved, detached one: both ids become -1, IsNew is True,
    ''' IsDirty is False, and the parent is removed. Other field values stay as they are.
    ''' </summary>
    Friend Sub makeNew()
        mvarIsNew = True
        mvarIsDirty = False
        mvarPrescriptionID = -1
        mvarPrescriptionItemID = -1
        mvarParent = Nothing
    End Sub

#Region " ISearchableObjectProvider Members "
    ''' <summary>
    ''' The requested type is not used; every call returns a new PrescriptionItemDBLayer.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New PrescriptionItemDBLayer()
    End Function

#End Region

    Public Event DisplayStatusChanged As EventHandler
    ''' <summary>
    ''' Public field, so writing it directly skips DisplayStatusChanged; only the property setter
    ''' raises the event.
    ''' </summary>
    Public mDisplayStatus As String
    ''' <summary>
    ''' Raises DisplayStatusChanged on every assignment, even with the same value. It does not mark
    ''' the item dirty and is not part of the edit snapshot.
    ''' </summary>
    Public Property DisplayStatus() As String
        Get
            Return mDisplayStatus
        End Get
        Set(ByVal Value As String)
            mDisplayStatus = Value
            RaiseEvent DisplayStatusChanged(Me, EventArgs.Empty)
        End Set
    End Property
End Class
