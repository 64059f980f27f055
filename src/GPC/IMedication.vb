Imports GPC.Application.Common

Namespace Global.GPC.Interfaces

    ''' <summary>
    ''' A medication as the prescribing screens see it: a prescription item, a current medication,
    ''' or both at once. Its interactions come from IInteraction.
    ''' </summary>
    Public Interface IMedication
        Inherits AllDataObjects.IInteraction
        ''' <summary>
        ''' Has the same shape as EventHandler, taking a sender and an EventArgs; the RemoveMe event
        ''' further down is declared with this delegate.
        ''' </summary>
        Delegate Sub RemoveMeEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        Property ActiveCompName() As String
        Property AllowBrandSubstitution() As Boolean
        Property ApprovalNo() As String
        Property AuthorityIndication() As String
        Property AuthorityNo() As String
        Property AuthorityThisSession() As Boolean
        Property AuthRefNumber() As String
        Property BrandName() As String
        Property BrandSubstitutionNotAllowed() As Boolean
        Property DateFrom() As Date
        ''' <summary>
        ''' Read-only through the interface, as is DateToStr: callers change DateFrom and DateTo,
        ''' and the string forms come from the implementing class.
        ''' </summary>
        ReadOnly Property DateFromStr() As String
        Property DateTo() As Date
        ReadOnly Property DateToStr() As String
        Property Dosage() As String
        Property FormulationType() As String
        Property Frequency() As String
        Sub freshPresription()
        ''' <summary>
        ''' MedicationInDBTables is a Flags enum, so one value can name both tables: Prescription Or
        ''' CurrentMedication gives 3, and None (0) means the medication is stored in neither.
        ''' </summary>
        Property InDB() As MedicationInDBTables
        Property Instructions() As String
        ''' <summary>
        ''' IsDirty and IsNew have no setter here, so only the implementing class changes them.
        ''' </summary>
        ReadOnly Property IsDirty() As Boolean
        ReadOnly Property IsNew() As Boolean
        Property IsRegular() As Boolean
        Property IsS8() As Boolean
        Property ItemGenericIntention() As String
        Property MaxQtyAuth() As String
        Property MedType() As AllDataObjects.MedType
        Property MIMSFormulationCode() As Integer
        Property MIMSPackSizeCode() As Integer
        Property MIMSProductCode() As Integer
        Property Name() As String
        Property OwnRxId() As Integer
        Property PatientID() As Integer
        Property PBSCat() As String
        Property PBSType() As AllDataObjects.PrescriptionItemPBSType
        Property PrintBrandName() As Boolean
        Property PrintName() As String
        Property Prn() As AllDataObjects.ProblemRelatedEncounter
        Property PromptedForName() As Boolean
        Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
        Property Qty() As String
        Property ReasonForPrescription() As String
        Property Reference() As String
        Property Regulation24() As Boolean
        ''' <summary>
        ''' Declared with the RemoveMeEventHandler delegate at the top of the interface rather than
        ''' with EventHandler.
        ''' </summary>
        Event RemoveMe As IMedication.RemoveMeEventHandler
        ''' <summary>
        ''' Nullable, so an interval that was never given (Nothing) stays distinct from an interval
        ''' of 0.
        ''' </summary>
        Property RepeatInterval() As Nullable(Of Integer)
        Property Repeats() As Integer
        ''' <summary>
        ''' The read-only text counterpart of Repeats; code that changes the repeats sets the
        ''' Integer property.
        ''' </summary>
        ReadOnly Property RepeatsStr() As String
        Property Selected() As Boolean
        Event SelectedChanged As EventHandler
        Property Strength() As String
        Property StrLnAuthorityThisSession() As Boolean
        Property UnusualDoseFlag() As Boolean
        Property UnusualQtyFlag() As Boolean
        Property UseType() As Integer
    End Interface

End Namespace
