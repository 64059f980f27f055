Imports System.Collections
Imports GPC.Application.Common

Namespace Global.GPC.Interfaces

    ''' <summary>
    ''' The kinds of document drafted for the national health record.
    ''' </summary>
    Public Enum EPCEHRDocType
        SharedHealthSummary = 0
        EventSummary = 1
    End Enum

    ''' <summary>
    ''' A document drafted for the national health record of a patient, waiting to be uploaded.
    ''' </summary>
    Public Interface IPCEHRDraft
        Inherits IHDataObject
        Property ID() As System.Nullable(Of Integer)
        Property PatientID() As System.Nullable(Of Integer)
        Property StaffID() As System.Nullable(Of Integer)
        Property AppointmentID() As System.Nullable(Of Integer)
        Property CreateDate() As System.Nullable(Of Date)
        Property CreateTime() As System.Nullable(Of Date)
        Property DocType() As EPCEHRDocType
        ReadOnly Property DocTypeStr() As String
        Property DataSet() As String
        Property StaffCode() As String
        Property StaffFName() As String
        Property StaffLName() As String
        ReadOnly Property StaffName() As String
    End Interface

    ''' <summary>
    ''' A treatment plan with its visits.
    ''' </summary>
    Public Interface ITreatmentPlan
        ReadOnly Property Visits() As IList
    End Interface

    ''' <summary>
    ''' A visit of a treatment plan with its items.
    ''' </summary>
    Public Interface IVisit
        Inherits DALObjects.Visit
        Shadows Property VisitNo() As Integer
        ReadOnly Property VisitItems() As IList
    End Interface

    ''' <summary>
    ''' One billed item of a visit.
    ''' </summary>
    Public Interface IVisitItem
        Property VisitId() As Integer
        ReadOnly Property Balance() As Decimal
    End Interface

    ''' <summary>
    ''' The tables a medication is stored in: a prescription item, a current medication, or both.
    ''' </summary>
    <Flags()> _
    Public Enum MedicationInDBTables
        None = 0
        Prescription = 1
        CurrentMedication = 2
    End Enum

End Namespace
