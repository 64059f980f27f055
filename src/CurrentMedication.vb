' Holds one patient medication record whose setters track changes: each stores the new value,
' marks the object dirty and raises change notifications. Properties backed by the mvar fields
' compare old and new values themselves, raise their own XChanged event and then PropertyChanged,
' which is held back while an edit is open. Properties backed by the underscore fields go through
' [Set] or SetNullable, which raise only PropertyChanged and never hold it back. The
' IEditableObject members snapshot every property into the m and E_ fields on BeginEdit.
' CancelEdit either restores that snapshot or asks the owner to drop a row that was never
' committed, and EndEdit commits with one "All" notification. An interaction object is loaded on
' first read from the product and formulation codes and then kept until cleared.
Imports System.ComponentModel
Imports SearchObject

Partial Public Class CurrentMedication
    Implements System.ComponentModel.IEditableObject
    Implements ISearchableObjectProvider

    ''' <summary>
    ''' The mvar fields back the properties that have their own XChanged event; SaveState copies
    ''' them into the matching m fields and RestoreState copies them back without raising anything.
    ''' </summary>
    Private mvarCurrentMedicationID As Integer
    Private mvarPatientID As Integer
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
    Private mvarPBSCat As String
    ''' <summary>
    ''' Set by every setter except AuthorityThisSession, and by RowUpdated; it goes back to False
    ''' only through clearDirty or when RestoreState copies in the snapshot taken at BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True for a freshly constructed object; clearNew turns it off and RestoreState puts
    ''' back its snapshotted value.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarDateFrom As Date
    Private mvarDateTo As Date
    Private mvarIsDeleted As Boolean
    ''' <summary>
    ''' A separate flag rather than a Nothing check on mvarIAObject, so a loader result of Nothing
    ''' is also treated as loaded and is not fetched again on every read of InteractionObject.
    ''' </summary>
    Private mvarHasIAObject As Boolean = False
    Private mvarIAObject As IInteraction

    Private mvarMedType As MedType
    Private mvarReference As String
    Private mvarAuthorityThisSession As Boolean = False

    ''' <summary>
    ''' Starts at -1; because the setter only acts on a different value, assigning -1 to a fresh
    ''' object raises no event and leaves IsDirty False.
    ''' </summary>
    Private mvarOwnRxID As Integer = -1
    Private mvarIsS8 As Boolean
    Private mvarStrLnAuthorityThisSession As Boolean
    ''' <summary>
    ''' Marks the record changed without raising anything; [Set] and SetNullable call it after their
    ''' PropertyChanged notification.
    ''' </summary>
    Protected Sub RowUpdated()
        mvarIsDirty = True
    End Sub


    ''' <summary>
    ''' Stores value into the referenced backing field only when it counts as different, then raises
    ''' PropertyChanged by name and marks the record dirty. TField is unconstrained, so for Boolean
    ''' and Integer fields the Is Nothing tests are always False and those types go straight to the
    ''' text comparison.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Both Nothing: nothing is stored, raised or marked dirty.
        If (src Is Nothing AndAlso value Is Nothing) Then

        ElseIf (src Is Nothing AndAlso Not (value Is Nothing)) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf (value Is Nothing AndAlso Not (src Is Nothing)) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf (src.ToString <> value.ToString) Then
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
        ' Nullable.Equals treats two Nothing values as equal and otherwise compares the values, so
        ' Nothing to 5 and 5 to Nothing are changes while 5 to 5 is not.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' This overload raises PropertyChanged directly with no mIsEditing check, so properties set
    ''' through [Set] or SetNullable notify listeners even while BeginEdit is in effect.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

#Region " Properties "
    ''' <summary>
    ''' Sets the pattern for the mvar-backed properties: compare, store, mark dirty, then OnXChanged
    ''' raises the specific event followed by the PropertyChanged notification that is held back
    ''' during an edit.
    ''' </summary>
    Public Property CurrentMedicationID() As Integer
        Get
            Return mvarCurrentMedicationID
        End Get
        Set(ByVal Value As Integer)
            If mvarCurrentMedicationID <> Value Then
                mvarCurrentMedicationID = Value
                mvarIsDirty = True
                OnCurrentMedicationIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            ' Compares through the PatientID getter, which returns the same field, so the outcome
            ' matches comparing mvarPatientID directly.
            If PatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MIMSProductCode() As Integer
        Get
            Return mvarMIMSProductCode
        End Get
        Set(ByVal Value As Integer)
            If mvarMIMSProductCode <> Value Then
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
            If mvarMIMSFormulationCode <> Value Then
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
            If mvarMIMSPackSizeCode <> Value Then
                mvarMIMSPackSizeCode = Value
                mvarIsDirty = True
                OnMIMSPackSizeCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            ' StrComp with vbTextCompare ignores case and treats Nothing as "", so changing
            ' "Aspirin" to "ASPIRIN", or Nothing to "", keeps the old text, raises nothing and
            ' leaves IsDirty untouched. The other string setters below that use StrComp behave the
            ' same way.
            If StrComp(mvarName, Value, vbTextCompare) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BrandName() As String
        Get
            Return mvarBrandName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBrandName, Value, vbTextCompare) <> 0 Then
                mvarBrandName = Value
                mvarIsDirty = True
                OnBrandNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property FormulationType() As String
        Get
            Return mvarFormulationType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFormulationType, Value, vbTextCompare) <> 0 Then
                mvarFormulationType = Value
                mvarIsDirty = True
                OnFormulationTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Strength() As String
        Get
            Return mvarStrength
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarStrength, Value, vbTextCompare) <> 0 Then
                mvarStrength = Value
                mvarIsDirty = True
                OnStrengthChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Qty() As String
        Get
            Return mvarQty
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarQty, Value, vbTextCompare) <> 0 Then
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
            If StrComp(mvarDosage, Value, vbTextCompare) <> 0 Then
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
            If StrComp(mvarFrequency, Value, vbTextCompare) <> 0 Then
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
            If StrComp(mvarInstructions, Value, vbTextCompare) <> 0 Then
                mvarInstructions = Value
                mvarIsDirty = True
                OnInstructionsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Repeats() As Integer
        Get
            Return mvarRepeats
        End Get
        Set(ByVal Value As Integer)
            If mvarRepeats <> Value Then
                mvarRepeats = Value
                mvarIsDirty = True
                OnRepeatsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PBSType() As PrescriptionItemPBSType
        Get
            Return mvarPBSType
        End Get
        Set(ByVal Value As PrescriptionItemPBSType)
            If mvarPBSType <> Value Then
                mvarPBSType = Value
                mvarIsDirty = True
                OnPBSTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PBSCat() As String
        Get
            Return mvarPBSCat
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPBSCat, Value, vbTextCompare) <> 0 Then
                mvarPBSCat = Value
                mvarIsDirty = True
                OnPBSCatChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike most setters this one has no equality check: assigning the value it already holds
    ''' still marks the record dirty and raises Regulation24Changed.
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

    Public Property AuthorityNo() As String
        Get
            Return mvarAuthorityNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAuthorityNo, Value, vbTextCompare) <> 0 Then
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
            If StrComp(mvarApprovalNo, Value, vbTextCompare) <> 0 Then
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
            If StrComp(mvarAuthorityIndication, Value, vbTextCompare) <> 0 Then
                mvarAuthorityIndication = Value
                mvarIsDirty = True
                OnAuthorityIndicationChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DateFrom() As Date
        Get
            Return mvarDateFrom
        End Get
        Set(ByVal Value As Date)
            ' No equality check, so rebinding the same date still marks the record dirty and
            ' raises both DateFromChanged and, outside an edit, PropertyChanged; DateTo behaves
            ' the same.
            mvarDateFrom = Value
            mvarIsDirty = True
            OnDateFromChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property DateTo() As Date
        Get
            Return mvarDateTo
        End Get
        Set(ByVal Value As Date)
            mvarDateTo = Value
            mvarIsDirty = True
            OnDateToChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real flip of the flag is recorded, so repeating the same IsDeleted assignment
            ' raises nothing.
            If mvarIsDeleted <> Value Then
                mvarIsDeleted = Value
                mvarIsDirty = True

                OnIsDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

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

    Public Property Reference() As String
        Get
            Return mvarReference
        End Get
        Set(ByVal Value As String)
            ' Uses the <> operator instead of StrComp, so case handling follows the project's
            ' Option Compare setting; like other string operators in Visual Basic, it treats
            ' Nothing and "" as equal.
            If Value <> mvarReference Then
                mvarReference = Value
                mvarIsDirty = True
                OnReferenceChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AuthorityThisSession() As Boolean
        Get
            Return mvarAuthorityThisSession
        End Get
        Set(ByVal Value As Boolean)
            ' The only setter in this class that never touches mvarIsDirty: a change raises
            ' AuthorityThisSessionChanged and PropertyChanged but does not make the record count
            ' as modified.
            If Value <> mvarAuthorityThisSession Then
                mvarAuthorityThisSession = Value
                OnAuthorityThisSessionChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public ReadOnly Property FreqDosageInfo() As String
        Get
            ' Joined with one space whatever the parts hold: Dosage "1 tablet" and Frequency
            ' "twice daily" give "1 tablet twice daily", and two Nothing values give a single
            ' space, because & treats Nothing as "".
            Return Dosage & " " & Frequency
        End Get
    End Property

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

    Public ReadOnly Property InteractionObject() As IInteraction
        Get
            ' Loads on first read using the product and formulation codes current at that moment.
            ' Later changes to MIMSProductCode or MIMSFormulationCode do not reset the cache, so
            ' call clearInteractionObject first when the codes change.
            If mvarHasIAObject = False Then
                LoadIInteractionObject()
            End If
            Return mvarIAObject
        End Get
    End Property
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

    Public Property IsS8() As Boolean
        Get
            Return mvarIsS8
        End Get
        Set(ByVal Value As Boolean)
            ' No equality check here either, so every assignment marks the record dirty and raises
            ' IsS8Changed; StrLnAuthorityThisSession below works the same way.
            mvarIsS8 = Value
            mvarIsDirty = True
            OnIsS8Changed(EventArgs.Empty)
        End Set
    End Property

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


    Public Property ItemGenericName() As String
        Get
            Return _ItemGenericName
        End Get
        Set(ByVal Value As String)
            ' Sets the pattern for the underscore-backed properties: [Set] decides whether the
            ' value differs, then raises PropertyChanged and marks the record dirty. These
            ' properties have no XChanged event of their own.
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


    Public Property BrandSubstitutionNotAllowed() As Boolean
        Get
            Return _BrandSubstitutionNotAllowed
        End Get
        Set(ByVal Value As Boolean)
            ' A Boolean going through [Set] is compared as the text "True" or "False", so only a
            ' real flip is recorded.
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

    Public Property RepeatInterval() As System.Nullable(Of Integer)
        Get
            Return _RepeatInterval
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            ' Routed through SetNullable, so Nothing to 7 and 7 to Nothing both count as changes
            ' and 7 to 7 is ignored.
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

    Public Property AuthRefNumber() As String
        Get
            Return _AuthRefNumber
        End Get
        Set(ByVal Value As String)
            [Set](_AuthRefNumber, Value, "AuthRefNumber")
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

    Public Property UseType() As Integer
        Get
            Return _UseType
        End Get
        Set(ByVal Value As Integer)
            ' An Integer going through [Set]: 3 to 3 compares "3" with "3" and is ignored, while 3
            ' to 4 is stored and notified.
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

    Public Property PrintBrandName() As Boolean
        Get
            Return _PrintBrandName
        End Get
        Set(ByVal Value As Boolean)
            [Set](_PrintBrandName, Value, "PrintBrandName")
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

    Public Property PrintName() As String
        Get
            Return _PrintName
        End Get
        Set(ByVal Value As String)
            [Set](_PrintName, Value, "PrintName")
        End Set
    End Property

#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by both OnPropertyChanged overloads; only the one taking PropertyChangedEventArgs is
    ''' held back while mIsEditing is True.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only from CancelEdit, when an edit is cancelled before any EndEdit has committed this
    ''' object, so the owner can remove it.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event CurrentMedicationIDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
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
    Public Event DateFromChanged As EventHandler
    Public Event DateToChanged As EventHandler
    Public Event IsDeletedChanged As EventHandler
    Public Event PBSCatChanged As EventHandler
    Public Event MedTypeChanged As EventHandler
    Public Event ReferenceChanged As EventHandler
    Public Event AuthorityThisSessionChanged As EventHandler
    Public Event OwnRxIDChanged As EventHandler
    Public Event IsS8Changed As EventHandler
    Public Event StrLnAuthorityThisSessionChanged As EventHandler

    ''' <summary>
    ''' This gated overload is reached through OnPropertyChangedMethod from every OnXChanged method
    ''' and from EndEdit.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' While an edit is open, per-property PropertyChanged notifications from the mvar-backed
        ' setters are dropped rather than queued; the XChanged events still fire, and EndEdit
        ' later sends a single "All".
        If mIsEditing = False Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Connects a property name to the gated overload; calling the String overload instead would
    ''' skip the mIsEditing check.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The specific event is raised first and the general PropertyChanged notification second;
    ''' every OnXChanged method below keeps this order.
    ''' </summary>
    Protected Sub OnCurrentMedicationIDChanged(ByVal e As EventArgs)
        RaiseEvent CurrentMedicationIDChanged(Me, e)
        OnPropertyChangedMethod("CurrentMedicationID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnMIMSProductCodeChanged(ByVal e As EventArgs)
        RaiseEvent MIMSProductCodeChanged(Me, e)
        OnPropertyChangedMethod("MIMSProductCode")
    End Sub

    Protected Sub OnMIMSFormulationCodeChanged(ByVal e As EventArgs)
        RaiseEvent MIMSFormulationCodeChanged(Me, e)
        OnPropertyChangedMethod("MIMSFormulationCode")
    End Sub

    Protected Sub OnMIMSPackSizeCodeChanged(ByVal e As EventArgs)
        RaiseEvent MIMSPackSizeCodeChanged(Me, e)
        OnPropertyChangedMethod("MIMSPackSizeCode")
    End Sub

    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Protected Sub OnBrandNameChanged(ByVal e As EventArgs)
        RaiseEvent BrandNameChanged(Me, e)
        OnPropertyChangedMethod("BrandName")
    End Sub

    Protected Sub OnFormulationTypeChanged(ByVal e As EventArgs)
        RaiseEvent FormulationTypeChanged(Me, e)
        OnPropertyChangedMethod("FormulationType")
    End Sub

    Protected Sub OnStrengthChanged(ByVal e As EventArgs)
        RaiseEvent StrengthChanged(Me, e)
        OnPropertyChangedMethod("Strength")
    End Sub

    Protected Sub OnQtyChanged(ByVal e As EventArgs)
        RaiseEvent QtyChanged(Me, e)
        OnPropertyChangedMethod("Qty")
    End Sub

    Protected Sub OnDosageChanged(ByVal e As EventArgs)
        RaiseEvent DosageChanged(Me, e)
        OnPropertyChangedMethod("Dosage")
    End Sub

    Protected Sub OnFrequencyChanged(ByVal e As EventArgs)
        RaiseEvent FrequencyChanged(Me, e)
        OnPropertyChangedMethod("Frequency")
    End Sub

    Protected Sub OnInstructionsChanged(ByVal e As EventArgs)
        RaiseEvent InstructionsChanged(Me, e)
        OnPropertyChangedMethod("Instructions")
    End Sub

    Protected Sub OnRepeatsChanged(ByVal e As EventArgs)
        RaiseEvent RepeatsChanged(Me, e)
        OnPropertyChangedMethod("Repeats")
    End Sub

    Protected Sub OnPBSTypeChanged(ByVal e As EventArgs)
        RaiseEvent PBSTypeChanged(Me, e)
        OnPropertyChangedMethod("PBSType")
    End Sub

    Protected Sub OnPBSCatChanged(ByVal e As EventArgs)
        RaiseEvent PBSCatChanged(Me, e)
        OnPropertyChangedMethod("PBSCat")
    End Sub

    Protected Sub OnRegulation24Changed(ByVal e As EventArgs)
        RaiseEvent Regulation24Changed(Me, e)
        OnPropertyChangedMethod("Regulation24")
    End Sub

    Protected Sub OnAuthorityNoChanged(ByVal e As EventArgs)
        RaiseEvent AuthorityNoChanged(Me, e)
        OnPropertyChangedMethod("AuthorityNo")
    End Sub

    Protected Sub OnApprovalNoChanged(ByVal e As EventArgs)
        RaiseEvent ApprovalNoChanged(Me, e)
        OnPropertyChangedMethod("ApprovalNo")
    End Sub

    Protected Sub OnAuthorityIndicationChanged(ByVal e As EventArgs)
        RaiseEvent AuthorityIndicationChanged(Me, e)
        OnPropertyChangedMethod("AuthorityIndication")
    End Sub

    Protected Sub OnDateFromChanged(ByVal e As EventArgs)
        RaiseEvent DateFromChanged(Me, e)
        OnPropertyChangedMethod("DateFrom")
    End Sub

    Protected Sub OnDateToChanged(ByVal e As EventArgs)
        RaiseEvent DateToChanged(Me, e)
        OnPropertyChangedMethod("DateTo")
    End Sub

    Protected Sub OnIsDeletedChanged(ByVal e As EventArgs)
        RaiseEvent IsDeletedChanged(Me, e)
        OnPropertyChangedMethod("IsDeleted")
    End Sub

    Protected Sub OnMedTypeChanged(ByVal e As EventArgs)
        RaiseEvent MedTypeChanged(Me, e)
        OnPropertyChangedMethod("MedType")
    End Sub

    Protected Sub OnReferenceChanged(ByVal e As EventArgs)
        RaiseEvent ReferenceChanged(Me, e)
        OnPropertyChangedMethod("Reference")
    End Sub

    Protected Sub OnAuthorityThisSessionChanged(ByVal e As EventArgs)
        RaiseEvent AuthorityThisSessionChanged(Me, e)
        OnPropertyChangedMethod("AuthorityThisSession")
    End Sub

    Protected Sub OnOwnRxIDChanged(ByVal e As EventArgs)
        RaiseEvent OwnRxIDChanged(Me, e)
        OnPropertyChangedMethod("OwnRxID")
    End Sub

    Protected Sub OnIsS8Changed(ByVal e As EventArgs)
        RaiseEvent IsS8Changed(Me, e)
        OnPropertyChangedMethod("IsS8")
    End Sub

    Protected Sub OnStrLnAuthorityThisSessionChanged(ByVal e As EventArgs)
        RaiseEvent StrLnAuthorityThisSessionChanged(Me, e)
        OnPropertyChangedMethod("StrLnAuthorityThisSession")
    End Sub

#End Region

    ''' <summary>
    ''' Friend, so only code in the same assembly can mark the record as unchanged again.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Friend, like clearDirty; once cleared, IsNew stays False unless RestoreState copies back a
    ''' snapshot taken while it was still True.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Supplies the interaction object directly and marks it as loaded, so the getter never calls
    ''' the loader; passing Nothing also counts as loaded and the getter then returns Nothing.
    ''' </summary>
    Public Sub SetIInteractionObject(ByVal i As IInteraction)
        mvarIAObject = i
        mvarHasIAObject = True
    End Sub

    ''' <summary>
    ''' Uses the current code values and caches whatever comes back, including Nothing, until
    ''' clearInteractionObject is called.
    ''' </summary>
    Private Sub LoadIInteractionObject()
        mvarIAObject = IAObject.getIInteraction(MIMSProductCode, MIMSFormulationCode)
        mvarHasIAObject = True
    End Sub

    ''' <summary>
    ''' Resets both the object and the flag, so the next read of InteractionObject loads again with
    ''' the codes held at that time.
    ''' </summary>
    Public Sub clearInteractionObject()
        mvarIAObject = Nothing
        mvarHasIAObject = False
    End Sub
#Region "Implements IEditableObject"
    ''' <summary>
    ''' True from BeginEdit until EndEdit, a cancelled new edit or RestoreState; while it is set the
    ''' gated PropertyChanged overload stays silent.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit; this is separate from IsNew, which only clearNew changes, and
    ''' it decides whether CancelEdit removes the object or restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Takes the snapshot only on the first call, so repeated BeginEdit calls within one edit keep
    ''' the values from when the edit began.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        If mIsEditing = False Then
            SaveState()
        End If
        mIsEditing = True
    End Sub

    ''' <summary>
    ''' Does nothing unless an edit is open, so a CancelEdit without a BeginEdit leaves all values
    ''' as they are.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing = True Then
            ' Before any commit, cancelling does not restore fields: it raises RemoveMe so the
            ' owner can discard the object, then closes the edit.
            If mIsEditableNew = True Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' RestoreState clears mIsEditing itself, after all values are back.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs whether or not BeginEdit was called; the snapshot is simply left in place and
    ''' overwritten by the next BeginEdit.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False

        ' Raised through the gated overload after mIsEditing is already False, so it is always
        ' delivered and tells listeners to refresh every property at once.
        OnPropertyChanged(New PropertyChangedEventArgs("All"))
    End Sub
#End Region
#Region "Temporary State Storage"
    ''' <summary>
    ''' The m fields hold the snapshot of the mvar-backed properties taken by SaveState.
    ''' </summary>
    Private mCurrentMedicationID As Integer
    Private mPatientID As Integer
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
    Private mPBSCat As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mDateFrom As DateTime
    Private mDateTo As DateTime
    Private mIsDeleted As Boolean
    Private mMedType As MedType
    Private mReference As String
    Private mAuthorityThisSession As Boolean
    Private mOwnRxID As Integer
    Private mIsS8 As Boolean
    Private mStrLnAuthorityThisSession As Boolean

    ''' <summary>
    ''' The E_ fields hold the snapshot of the underscore-backed properties.
    ''' </summary>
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
    Private E_RepeatInterval As System.Nullable(Of Integer)
    Private E_DoctorNotes As String
    Private E_ReasonForPrescription As String
    Private E_AuthRefNumber As String
    Private E_Annotation As String
    Private E_MaxQtyAuth As String
    Private E_UseType As Integer
    Private E_AllowBrandSubstitution As Boolean
    Private E_PrintBrandName As Boolean
    Private E_UnusualDoseFlag As Boolean
    Private E_AMTTPP As String
    Private E_AMTMPP As String
    Private E_ControlledDrug As Boolean
    Private E_ActiveCompName As String
    Private E_PrintName As String
    ''' <summary>
    ''' Backing fields for the properties set through [Set] and SetNullable; these have no
    ''' per-property events.
    ''' </summary>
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
    Private _RepeatInterval As System.Nullable(Of Integer)
    Private _DoctorNotes As String
    Private _ReasonForPrescription As String
    Private _AuthRefNumber As String
    Private _Annotation As String
    Private _MaxQtyAuth As String
    Private _UseType As Integer
    Private _AllowBrandSubstitution As Boolean
    Private _PrintBrandName As Boolean
    Private _AMTTPP As String
    Private _AMTMPP As String
    Private _ControlledDrug As Boolean
    Private _ActiveCompName As String
    Private _PrintName As String


    ''' <summary>
    ''' Copies every tracked value into the snapshot fields; BeginEdit calls it only when no edit is
    ''' already open.
    ''' </summary>
    Private Sub SaveState()
        ' Sets the editing flag before copying, the same flag BeginEdit sets after it returns.
        mIsEditing = True
        mCurrentMedicationID = mvarCurrentMedicationID
        mPatientID = mvarPatientID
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
        ' The dirty and new flags are part of the snapshot, so a cancelled edit also undoes any
        ' change to them made during the edit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mDateFrom = mvarDateFrom
        mDateTo = mvarDateTo
        mPBSCat = mvarPBSCat
        mOwnRxID = mvarOwnRxID
        mIsS8 = mvarIsS8
        mStrLnAuthorityThisSession = mvarStrLnAuthorityThisSession
        mReference = mvarReference
        mAuthorityThisSession = mvarAuthorityThisSession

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
        E_RepeatInterval = _RepeatInterval
        E_DoctorNotes = _DoctorNotes
        E_ReasonForPrescription = _ReasonForPrescription
        E_AuthRefNumber = _AuthRefNumber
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
    ''' The mvar fields are assigned directly: no events are raised and IsDirty is not set by these
    ''' lines, apart from the explicit restore of mvarIsDirty.
    ''' </summary>
    Private Sub RestoreState()
        mvarCurrentMedicationID = mCurrentMedicationID
        mvarPatientID = mPatientID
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
        ' Puts IsDirty back to its value at BeginEdit; the property assignments below can set it
        ' again.
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mvarDateFrom = mDateFrom
        mvarDateTo = mDateTo
        mvarPBSCat = mPBSCat
        mvarReference = mReference
        mvarAuthorityThisSession = mAuthorityThisSession
        mvarOwnRxID = mOwnRxID
        mvarIsS8 = mIsS8
        mvarStrLnAuthorityThisSession = mStrLnAuthorityThisSession


        ' Goes through the property setters, so [Set] compares values and raises PropertyChanged
        ' even though mIsEditing is still True. Any value that differs sets mvarIsDirty True
        ' again: if ItemGenericName was "x" at BeginEdit and is now "y", restoring "x" notifies
        ' listeners and marks the record dirty.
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
        ' Goes through SetNullable, so restoring Nothing over a value entered during the edit
        ' counts as a change and marks the record dirty.
        RepeatInterval = E_RepeatInterval
        DoctorNotes = E_DoctorNotes
        ReasonForPrescription = E_ReasonForPrescription
        AuthRefNumber = E_AuthRefNumber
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
        ' The edit is closed only after every value is back.
        mIsEditing = False

    End Sub
#End Region
    ''' <summary>
    ''' Ignores typ and returns a new CurrentMedicationDBLayer on every call; nothing is shared
    ''' between callers.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As Type) As ISearchableObject Implements ISearchableObjectProvider.getSearchableObject
        Return New CurrentMedicationDBLayer
    End Function

End Class
