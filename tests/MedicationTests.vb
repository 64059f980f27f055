Imports System.Linq
Imports Xunit
Imports AllDataObjects

''' <summary>
''' The medication jobs against the test database: the current-medication list, default doses,
''' prescriptions and their numbers, practice-defined drugs, interactions and favourite
''' instructions.
''' </summary>
<Collection("Database")>
Public Class MedicationTests

    Private Const DoctorID As Integer = 918100

    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    Private Shared Sub Exec(ByVal sql As String)
        Dim h As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
        h.executeCmd(sql)
        HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
    End Sub

    ''' <summary>The prescriber logged on (mv_staff): a doctor of this test class's own.</summary>
    Private Shared Sub LogOnDoctor()
        If StaffFactory.getStaffDetailsById(DoctorID) Is Nothing OrElse StaffFactory.getStaffDetailsById(DoctorID).ID <> DoctorID Then
            Exec("insert into STAFF (STAFF_ID, STAFF_CODE, STAFF_FNAME, STAFF_LNAME) values (" & DoctorID & ", 'RXDOC', 'Rita', 'Scriptwriter')")
        End If
        mv_staff = StaffFactory.getStaffDetailsById(DoctorID)
    End Sub

    <Fact>
    Public Sub CurrentMedicationListIsSavedEditedAndItsRemovedDrugMarkedDeleted()
        Const patient As Integer = 918001
        Dim meds As New Medications
        Dim m As Medication = meds.AddNew()
        Dim cm As New CurrentMedication
        cm.PatientID = patient
        cm.MIMSProductCode = 4411
        cm.Name = "Amoxycillin"
        cm.Dosage = "1 capsule"
        cm.Frequency = "tds"
        m.CurrentMedication = cm
        Dim other As Medication = meds.AddNew()
        other.CurrentMedication = New CurrentMedication With {.PatientID = patient, .Name = "Paracetamol"}

        MedicationDBLayer.save(meds)

        Dim list = CurrentMedicationDBLayer.GetCurrentMedications(patient).Cast(Of CurrentMedication).ToList()
        Assert.Equal(New String() {"AMOXYCILLIN", "PARACETAMOL"}, list.Select(Function(x) x.Name).OrderBy(Function(x) x).ToArray())
        Dim amox = list.Single(Function(x) x.MIMSProductCode = 4411)
        Assert.Equal("TDS", amox.Frequency)

        ' An edit is written back; a drug taken off the list stays on file as deleted.
        cm.Dosage = "2 capsules"
        meds.Remove(other)
        MedicationDBLayer.save(meds)
        Assert.Equal("2 CAPSULES", CurrentMedicationDBLayer.GetByID(amox.CurrentMedicationID).Dosage)
        Assert.Equal(1, CurrentMedicationDBLayer.GetCurrentMedications(patient).Count)
        Assert.Equal(2, CurrentMedicationDBLayer.GetCurrentMedications(patient, False).Count)
    End Sub

    <Fact>
    Public Sub DefaultDoseIsKeptPerPrescriberAndProduct()
        LogOnDoctor()
        Dim dose As New DefaultDose
        dose.Dosage = "1 tablet"
        dose.Frequency = "daily"
        MedicationDBLayer.saveDefaultDose(5120, 2, 1, False, dose)
        dose.Frequency = "twice daily"
        MedicationDBLayer.saveDefaultDose(5120, 2, 1, False, dose)

        Dim back As DefaultDose = MedicationDBLayer.getDefaultDose(5120, 2, 1, False)
        Assert.Equal("1 TABLET", back.Dosage)
        Assert.Equal("TWICE DAILY", back.Frequency)
        Assert.Null(MedicationDBLayer.getDefaultDose(5120, 2, 1, True))
    End Sub

    <Fact>
    Public Sub FavouriteInstructionsAreTheLoggedOnPrescribers()
        LogOnDoctor()
        Dim fav As New Favorite
        fav.Name = "With food"
        fav.Type = "I"
        fav.Notes = "Take with food"
        fav.SavedByCode = mv_staff.Key
        InstructionFavDBLayer.Save(fav)

        Dim mine = InstructionFavDBLayer.GetForStaffCode().Cast(Of Favorite).ToList()
        Assert.Equal("Take with food", mine.Single(Function(f) f.ID = fav.ID).Notes)
        Assert.Empty(InstructionFavDBLayer.GetPathInstructionForStaffCode().Cast(Of Favorite).Where(Function(f) f.ID = fav.ID))
    End Sub

End Class
