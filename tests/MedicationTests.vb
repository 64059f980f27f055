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

    ''' <summary>
    ''' Fixed staff ID used as the prescriber by every test here that logs one on. LogOnDoctor
    ''' creates the row when it is missing.
    ''' </summary>
    Private Const DoctorID As Integer = 918100

    ''' <summary>
    ''' xUnit passes the shared TestDatabase fixture to the constructor; nothing is kept from it.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>The prescriber logged on (mv_staff): a doctor of this test class's own.</summary>
    Private Shared Sub LogOnDoctor()
        ' Both a Nothing result and a row with another ID count as missing. The practice and staff
        ' inserts therefore run only when this prescriber is not yet in the database.
        If StaffFactory.getStaffDetailsById(DoctorID) Is Nothing OrElse StaffFactory.getStaffDetailsById(DoctorID).ID <> DoctorID Then
            ExecuteSql("insert into PRACTICE (PRACTICE_ID, PRACTICE_NAME, PRACTICE_ADDRESS1, PRACTICE_SUBURB, PRACTICE_PCODE, PRACTICE_STATE) values (9181, 'Rx Practice', '1 Main St', 'Hobart', '7000', 'TAS')")
            ExecuteSql("insert into STAFF (STAFF_ID, STAFF_CODE, STAFF_FNAME, STAFF_LNAME, STAFF_PRACTICE_ID) values (" & DoctorID & ", 'RXDOC', 'Rita', 'Scriptwriter', 9181)")
        End If
        ' Sets the module-level mv_staff, which the tests below use as the prescriber or pass on
        ' directly.
        mv_staff = StaffFactory.getStaffDetailsById(DoctorID)
    End Sub

    ''' <summary>
    ''' Saves two current medications through a Medications list, then edits one and removes the
    ''' other. The edit must be written back, and the removed drug is kept as deleted: one entry in
    ''' the current list, two when deleted ones are included.
    ''' </summary>
    <Fact>
    Public Sub CurrentMedicationListIsSavedEditedAndItsRemovedDrugMarkedDeleted()
        Const patient As Integer = 918001
        Dim meds As New Medications
        ' AddNew returns a Medication already in the list, so setting its CurrentMedication is
        ' enough for save to write it.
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
        ' Names are stored upper-cased, and sorting makes the check independent of read order.
        Assert.Equal(New String() {"AMOXYCILLIN", "PARACETAMOL"}, list.Select(Function(x) x.Name).OrderBy(Function(x) x).ToArray())
        Dim amox = list.Single(Function(x) x.MIMSProductCode = 4411)
        Assert.Equal("TDS", amox.Frequency)

        ' An edit is written back; a drug taken off the list stays on file as deleted.
        cm.Dosage = "2 capsules"
        ' Taking the drug off the list is what makes the next save mark it deleted; its row stays
        ' on file.
        meds.Remove(other)
        MedicationDBLayer.save(meds)
        ' cm is still the object held by the remaining list entry, so the second save writes the
        ' edit.
        Assert.Equal("2 CAPSULES", CurrentMedicationDBLayer.GetByID(amox.CurrentMedicationID).Dosage)
        Assert.Equal(1, CurrentMedicationDBLayer.GetCurrentMedications(patient).Count)
        ' With False as the second argument, deleted entries are included.
        Assert.Equal(2, CurrentMedicationDBLayer.GetCurrentMedications(patient, False).Count)
    End Sub

    ''' <summary>
    ''' The print-brand flag is loaded by GetByID and written back by the next save. So an edit made
    ''' on the read-back copy does not clear it.
    ''' </summary>
    <Fact>
    Public Sub PrintBrandFlagIsLoadedSoAnEditedMedicationKeepsIt()
        Dim cm As New CurrentMedication With {.PatientID = 918006, .Name = "Atorvastatin", .PrintBrandName = True}
        CurrentMedicationDBLayer.save(cm)
        Dim back As CurrentMedication = CurrentMedicationDBLayer.GetByID(cm.CurrentMedicationID)
        back.Dosage = "1 tablet"
        CurrentMedicationDBLayer.save(back)
        Assert.True(CurrentMedicationDBLayer.GetByID(cm.CurrentMedicationID).PrintBrandName)
    End Sub

    ''' <summary>
    ''' UpdateAllEmptyRef fills an empty drug reference from another stored medication with the same
    ''' product, formulation and pack-size codes.
    ''' </summary>
    <Fact>
    Public Sub EmptyDrugReferencesAreFilledFromTheSamePack()
        Dim known As New CurrentMedication With {.PatientID = 918004, .MIMSProductCode = 4412, .MIMSFormulationCode = 1, .MIMSPackSizeCode = 2, .Name = "Metformin", .Reference = "mref4412"}
        CurrentMedicationDBLayer.save(known)
        ' This row is inserted by SQL for another patient, with no reference but with the same
        ' three pack codes as the medication saved above.
        ExecuteSql("insert into MIMS_CURRENT_MEDICATION (MIMS_PATIENT_ID, MIMS_PRODUCT_CODE, MIMS_FORMULATION_CODE, MIMS_PS_CODE, MIMS_CUR_MED_PRODUCT_NAME) values (918005, 4412, 1, 2, 'METFORMIN')")

        ' UpdateAllEmptyRef is an instance method, so a throwaway instance is made for the call.
        Call New CurrentMedicationDBLayer().UpdateAllEmptyRef()

        Dim imported As CurrentMedication = CurrentMedicationDBLayer.GetCurrentMedications(918005).Cast(Of CurrentMedication).Single()
        ' The copied reference comes back upper-cased.
        Assert.Equal("MREF4412", imported.Reference)
    End Sub

    ''' <summary>
    ''' Default doses are keyed by the logged-on prescriber plus the three numbers and the flag
    ''' passed. Saving the same key again overwrites rather than adds, and a key that differs only
    ''' in the flag finds nothing.
    ''' </summary>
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
        ' Same numbers with the flag True form a different key, so nothing is found.
        Assert.Null(MedicationDBLayer.getDefaultDose(5120, 2, 1, True))
    End Sub

    ''' <summary>
    ''' Builds an unsaved prescription item with quantity 20, dosage "1 tablet", and the given name
    ''' and PBS type.
    ''' </summary>
    Private Shared Function Item(ByVal name As String, ByVal pbs As PrescriptionItemPBSType) As PrescriptionItem
        Dim i As New PrescriptionItem
        i.Name = name
        i.Qty = "20"
        i.Dosage = "1 tablet"
        i.PBSType = pbs
        Return i
    End Function

    ''' <summary>
    ''' Builds three items into a session, numbers and saves its prescriptions, and reads them back.
    ''' It then edits one, renders past prescriptions as text, finds the patient by pack, and checks
    ''' that a session without a patient is refused on save.
    ''' </summary>
    <Fact>
    Public Sub PrescriptionsOfASessionAreNumberedSavedAndReadBackForThePatient()
        Const patient As Integer = 918002
        LogOnDoctor()
        Dim session As New PrescriptionSession
        Dim amox = Item("Amoxycillin", PrescriptionItemPBSType.PBS)
        amox.MIMSProductCode = 77101 : amox.MIMSFormulationCode = 1 : amox.MIMSPackSizeCode = 1
        ' Only this item gets pack codes, so the drug-recall search below matches it alone.
        session.AddItem(amox)
        session.AddItem(Item("Atorvastatin", PrescriptionItemPBSType.PBS))
        Dim oxy = Item("Oxycodone", PrescriptionItemPBSType.Authority)
        oxy.ApprovalNo = "A4471"
        oxy.AuthorityIndication = "Chronic severe pain"
        oxy.PrintName = "Oxycodone 5 mg tablet"
        session.AddItem(oxy)
        ' Patient, doctor and date are set after the items are added, and each prescription in
        ' ListOfPrescriptions is expected to carry them.
        session.SetPatientID(patient)
        session.SetDoctorID(DoctorID, "RXDOC")
        session.SetPrescriptionDate(Date.Today)

        ' Each prescription takes a fresh script number from GetScriptNO before it is saved.
        For Each p As Prescription In session.ListOfPrescriptions
            p.ScriptNo = PrescriptionDBLayer.GetScriptNO()
            PrescriptionDBLayer.save(p)
        Next

        ' The PBS items share a script; the authority item has one of its own.
        Dim saved = PrescriptionDBLayer.GetByPatientID(patient, True).Cast(Of Prescription).ToList()
        ' saved(0) is treated as the PBS script and saved(1) as the authority one, so the checks
        ' rely on GetByPatientID returning them in that order.
        Assert.Equal(2, saved.Count)
        Assert.Equal(New String() {"AMOXYCILLIN", "ATORVASTATIN"}, saved(0).PrescriptionItems.Cast(Of PrescriptionItem).Select(Function(i) i.Name).OrderBy(Function(n) n).ToArray())
        ' GetItemDetails renders the stored item as printed text: the print name in title case,
        ' then the phone approval number and the indication.
        Dim script As String = PrescDisplayHelper.GetItemDetails(PrescriptionDBLayer.GetByID(saved(1).PrescriptionID, True).PrescriptionItems(0))
        Assert.StartsWith("Oxycodone 5 Mg Tablet", script)
        Assert.Contains("Phone Approval No A4471", script)
        Assert.Contains("Indication for use: Chronic severe pain", script)
        Assert.NotEqual(saved(0).ScriptNo, saved(1).ScriptNo)
        ' Counted by patient, the items number three across both scripts.
        Assert.Equal(3, PrescriptionItemDBLayer.getItemsbyPatientID(patient).Count)

        ' An edit of a saved script rewrites its item.
        Dim edit As Prescription = PrescriptionDBLayer.GetByID(saved(0).PrescriptionID, True)
        edit.PrescriptionItems.Cast(Of PrescriptionItem).Single(Function(i) i.Name = "ATORVASTATIN").Dosage = "2 tablets"
        ' Saving the re-read prescription rewrites its changed item in place.
        PrescriptionDBLayer.save(edit)
        Dim reread As Prescription = PrescriptionDBLayer.GetByID(saved(0).PrescriptionID, True)
        Assert.Equal("2 TABLETS", reread.PrescriptionItems.Cast(Of PrescriptionItem).Single(Function(i) i.Name = "ATORVASTATIN").Dosage)
        Assert.Equal(patient, reread.PatientID)

        ' The patient's past prescriptions as a letter lists them.
        Dim isRtf As Boolean
        ' GetText takes its inputs as named values and reports through isRtf whether the text it
        ' returns is RTF. Only the patient ID is supplied here.
        Dim pastRx As String = New PastRxList().GetText(New Dictionary(Of String, Object) From {{"PATIENT_ID", patient}}, isRtf)
        Assert.True(isRtf)
        Assert.Contains("ATORVASTATIN", pastRx)

        ' The patients on a drug, as a drug recall finds them.
        Dim onDrug = PrescriptionItemDBLayer.getPrescItemPatByCodeList(New ArrayList From {New MIMS.Abbreviated.PackSize(77101, 1, 1)})
        ' Only this test's item carries pack 77101/1/1, so exactly one patient is expected, last
        ' prescribed today.
        Dim found As PrescItemPatient = onDrug.Cast(Of PrescItemPatient).Single()
        Assert.Equal(patient, found.PatientID)
        Assert.Equal(Date.Today, found.LastPrescribed)

        ' A prescription without its patient is refused.
        Dim orphan As New PrescriptionSession
        orphan.AddItem(Item("Amoxycillin", PrescriptionItemPBSType.None))
        orphan.SetDoctorID(DoctorID, "RXDOC")
        orphan.SetPrescriptionDate(Date.Today)
        ' With no patient set, save throws a plain Exception whose message contains "No patient".
        ' Assert.Throws(Of Exception) demands that exact type, not a subclass.
        Assert.Contains("No patient", Assert.Throws(Of Exception)(Sub() PrescriptionDBLayer.save(CType(orphan.ListOfPrescriptions(0), Prescription))).Message)
    End Sub

    ''' <summary>
    ''' An unchanged authority item added a second time leaves no deleted items on its script, and
    ''' the script still holds that same object first.
    ''' </summary>
    <Fact>
    Public Sub AnUnchangedAuthorityItemAddedAgainStaysOnItsScript()
        Dim session As New PrescriptionSession
        Dim oxy = Item("Oxycodone", PrescriptionItemPBSType.Authority)
        session.AddItem(oxy)
        session.AddItem(oxy)
        Dim script As Prescription = CType(session.ListOfPrescriptions(0), Prescription)
        Assert.Equal(0, script.PrescriptionItems.ItemsDeleted.Count)
        Assert.Same(oxy, script.PrescriptionItems(0))
    End Sub

    ''' <summary>
    ''' Each authority number is the next sequence value with one check digit appended, as worked in
    ''' the comment below.
    ''' </summary>
    <Fact>
    Public Sub AuthorityNumberIsTheNextSequenceNumberWithItsCheckDigit()
        ' Restarting at 1233 makes the next two values 1234 and 1235, the bases of the two
        ' expected numbers.
        ExecuteSql("alter sequence SEQ_AUTHORITY_NO restart with 1233")
        ' 1234: digit sum 10, Floor(100 / 9) Mod 10 = 1; 1235: sum 11, Floor(110 / 9) Mod 10 = 2.
        Assert.Equal(12341, PrescriptionItemDBLayer.GetNextAuthNo())
        Assert.Equal(12352, PrescriptionItemDBLayer.GetNextAuthNo())
    End Sub

    ''' <summary>
    ''' Saves a practice-defined drug with one substance class and finds it by part of its name. It
    ''' reads back its quantity and classes, and checks that once marked deleted it drops out of the
    ''' non-deleted list.
    ''' </summary>
    <Fact>
    Public Sub PracticeDefinedDrugIsSavedWithItsClassesFoundByNameAndDeleted()
        Dim rx As New MIMSOwnRx
        rx.ProductName = "Ownrx mouthwash"
        rx.FormulationType = "Mouthwash"
        rx.StrengthW = "1%"
        rx.QuantityW = "200 mL"
        rx.PBSRepeatsAllowed = 2
        rx.Classes.Add(New MIMS.Abbreviated.SubstanceClass With {.Reference = "OWN1", .Name = "Antiseptics"})
        ' The class list is flagged as changed, so the added class is saved with the drug.
        rx.ClassesModified = True

        MIMSOwnRxDBLayer.Save(rx)

        Dim found As New ArrayList
        ' Matches are written into the list passed in. The lower-case fragment finds "Ownrx
        ' mouthwash", and False keeps over-the-counter drugs in the results.
        Call New MIMSOwnRxDBLayer().SearchByName("ownrx", False, found)
        Assert.Equal(rx.UserID, found.Cast(Of MIMSOwnRx).Single().UserID)
        ' Quantity is read back upper-cased from the QuantityW value.
        Assert.Equal("200 ML", MIMSOwnRxDBLayer.GetByID(rx.UserID).Quantity)
        Dim classes = MIMSOwnRxDBLayer.GetClasses(rx.UserID, New ArrayList)
        Assert.Equal("ANTISEPTICS", CType(classes(0), MIMS.Abbreviated.SubstanceClass).Name)
        Assert.Contains(MIMSOwnRxDBLayer.GetAllNonDeleted().Cast(Of MIMSOwnRx), Function(x) x.UserID = rx.UserID)

        ' Deleting is a save with IsDeleted set: the row stays, but GetAllNonDeleted leaves it
        ' out.
        rx.IsDeleted = True
        MIMSOwnRxDBLayer.Save(rx)
        Assert.DoesNotContain(MIMSOwnRxDBLayer.GetAllNonDeleted().Cast(Of MIMSOwnRx), Function(x) x.UserID = rx.UserID)
    End Sub

    ''' <summary>
    ''' A new drug is found even with over-the-counter drugs excluded, so it starts as
    ''' prescription-only. Once IsPresOnly is set False and saved, the same search no longer finds
    ''' it.
    ''' </summary>
    <Fact>
    Public Sub PracticeDefinedDrugMadeOverTheCounterIsSavedAndLeftOutWhenOTCIsExcluded()
        Dim rx As New MIMSOwnRx
        rx.ProductName = "Otcrx lozenge"
        rx.FormulationType = "Lozenge"
        MIMSOwnRxDBLayer.Save(rx)
        Dim found As New ArrayList
        Call New MIMSOwnRxDBLayer().SearchByName("otcrx", True, found)
        Assert.Equal(rx.UserID, found.Cast(Of MIMSOwnRx).Single().UserID)

        rx.IsPresOnly = False
        MIMSOwnRxDBLayer.Save(rx)
        Assert.False(MIMSOwnRxDBLayer.GetByID(rx.UserID).IsPresOnly)
        ' found is reused, so it is cleared before the second search fills it.
        found.Clear()
        Call New MIMSOwnRxDBLayer().SearchByName("otcrx", True, found)
        Assert.Empty(found)
    End Sub

    <Fact>
    Public Sub InteractionsBetweenTwoDrugsComeFromTheClassesOfTheirGenerics()
        ' Links each product through a formulation row to a generic, each generic to a class, and
        ' the class pair to an effect, a text and an action. The aspirin product goes through the
        ' NON_AU formulation table, so the lookup must read both tables for the pair to match.
        For Each sql As String In {
                "insert into MIMS_GENERIC values (9101, 'WARFARIN')", "insert into MIMS_GENERIC values (9102, 'ASPIRIN')",
                "insert into MIMS_GENERIC_FORMULATION values (881, 1, 9101)", "insert into MIMS_NON_AU_GENERIC_FORMULATION values (882, 1, 9102)",
                "insert into MIMS_CLA values (701, 'Anticoagulants')", "insert into MIMS_CLA values (702, 'Salicylates')",
                "insert into MIMS_GENCLA values (9101, 701)", "insert into MIMS_GENCLA values (9102, 702)",
                "insert into MIMS_IAEFFECT values (31, 'Increased bleeding')", "insert into MIMS_IATEXT values (41, 'Monitor INR')",
                "insert into MIMS_IA values (701, 702, 31, 41)",
                "insert into MIMS_IAACTION values (51, 'Avoid the combination')", "insert into MIMS_IATOACT values (51, 701, 702)"}
            ExecuteSql(sql)
        Next
        Dim warfarin As New Medication, aspirin As New Medication
        warfarin.CurrentMedication = New CurrentMedication With {.MIMSProductCode = 881, .MIMSFormulationCode = 1}
        aspirin.CurrentMedication = New CurrentMedication With {.MIMSProductCode = 882, .MIMSFormulationCode = 1}

        ' Exactly one interaction is expected, since classes 701 and 702 are the only pair
        ' inserted.
        Dim found As MIMSInteraction = warfarin.GetInteractions(aspirin).Cast(Of MIMSInteraction).Single()

        Assert.Equal("Increased bleeding", found.EffectText)
        Assert.Equal("Monitor INR", found.IAText)
        Assert.Equal("WARFARIN", found.GenericName1)
        Assert.Equal("ASPIRIN", found.GenericName2)
        ' Actions are read after LoadActions, which brings in the action linked to the class pair.
        found.LoadActions()
        Assert.Equal("Avoid the combination", found.Actions(0).ActionText)
        ' The same through the products' procedure.
        Dim byProduct As MIMSInteraction = MIMSInteractionDBLayer.GetInteractions(881, 1, 882, 1).Cast(Of MIMSInteraction).Single()
        Assert.Equal("ASPIRIN", byProduct.GenericName2)
        ' The product-code procedure returns the same pair, and the class text comes back as
        ' inserted.
        Assert.Equal("Anticoagulants", byProduct.ClassDesc1)
    End Sub

    ''' <summary>
    ''' Stores two script IDs for the doctor, takes the first, and writes a new electronic
    ''' prescription message with one token. It then saves the script and its status, writes a
    ''' cancel message, logs the exchange with its payload, and reads a pack's AMT name and flag.
    ''' </summary>
    <Fact>
    Public Sub ElectronicPrescriptionTakesAScriptIDWritesItsMessageAndLogsIt()
        LogOnDoctor()
        PrescriptionDBLayer.InsertSCID(DoctorID, New ArrayList From {"2ERXTEST0001A", "2ERXTEST0002B"})
        ' GetSCID returns the first stored ID, and the count then drops to 1, so taking an ID uses
        ' it up.
        Dim scid As String = PrescriptionDBLayer.GetSCID(DoctorID)
        Assert.Equal("2ERXTEST0001A", scid)
        Assert.Equal(1, CInt(PrescriptionDBLayer.GetSCIDCount(DoctorID)))

        Dim session As New PrescriptionSession
        session.AddItem(Item("Amoxycillin", PrescriptionItemPBSType.PBS))
        session.SetPatientID(918003)
        session.SetDoctorID(DoctorID, "RXDOC")
        session.SetPrescriptionDate(Date.Today)
        ' The session's single prescription is used directly; only its SCID and the item's print
        ' name are set beyond what the session filled.
        Dim presc As Prescription = session.ListOfPrescriptions(0)
        presc.SCID = scid
        presc.PrescriptionItems(0).PrintName = "Amoxil 500 mg capsule"
        Dim patient As New PatientDetails
        patient.medicare = "2123456701"
        Dim token As New ElectronicAddress With {.AddressType = ElectronicAddressType.sms, .Value = "0400000000"}
        Dim tokens As New List(Of ElectronicAddress) From {token}
        Dim ms As New IO.MemoryStream

        Call New PrescriptionErxEPrescXML().WriteNewRx(ms, presc, patient, mv_staff, tokens)

        ' The message bytes are read as ASCII, which suffices for the plain values checked here.
        Dim xml As String = Text.Encoding.ASCII.GetString(ms.ToArray())
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(xml)
        ' SCID is a direct child of the root element.
        Assert.Equal(scid, doc.DocumentElement("SCID").InnerText)
        Assert.Contains("<ItemTradeName>Amoxil 500 mg capsule</ItemTradeName>", xml)
        Assert.Contains("0400000000", xml)

        ' The script is saved with its SCID; the exchange's status is written to it.
        PrescriptionDBLayer.save(presc)
        presc.ERXStatus = "SENT"
        ' UpdateErxStatus writes the status onto the already saved script.
        PrescriptionDBLayer.UpdateErxStatus(presc)
        Dim stored As Prescription = PrescriptionDBLayer.GetByID(presc.PrescriptionID, True)
        Assert.Equal(scid, stored.SCID)
        Assert.Equal("SENT", stored.ERXStatus)

        ' Cancelling the item writes it in the Cancelled state, without its token.
        Dim cancel As New IO.MemoryStream
        ' The cancel message is written for the stored script and item with no tokens passed, so
        ' the SMS number must be absent.
        Call New PrescriptionErxEPrescXML().WriteCancelRx(cancel, stored, stored.PrescriptionItems(0), patient, mv_staff)
        Dim cancelXml As String = Text.Encoding.ASCII.GetString(cancel.ToArray())
        Assert.Contains("Cancelled", cancelXml)
        Assert.DoesNotContain("0400000000", cancelXml)
        ' Cancel sets the state on the item object passed in, and the test reads it from that same
        ' object.
        PrescriptionDBLayer.Cancel(stored.PrescriptionItems(0))
        Assert.Equal("Cancelled", stored.PrescriptionItems(0).EPrescStatusStr)

        ' The message is logged, its acknowledgement stored with it, and its payload read back.
        Dim id As Integer = PrescriptionDBLayer.Log(DoctorID, 918003, scid, "CONF", "U1", tokens, Nothing, "ERX001", "New", 0)
        PrescriptionDBLayer.LogStatus(id, 1, "Accepted", Nothing, DateTime.Now, xml)
        Assert.Equal(xml, PrescriptionDBLayer.GetPayload(scid))
        ' The date window runs from two days before today to two days after.
        Dim logged As EprescLog = PrescriptionDBLayer.GetLog(Date.Today.AddDays(-2).ToString(), Date.Today.AddDays(2).ToString()).Single(Function(l) l.SCID = scid)
        ' The entry's StaffUser is the code of the doctor whose ID was logged.
        Assert.Equal("RXDOC", logged.StaffUser)
        Assert.Equal("Accepted", logged.MSG)

        ' The drug database's AMT name and supplementary flags of a pack.
        ExecuteSql("insert into MIMS_AMT_DESC values ('9311', 'MPP', 'Amoxicillin 500 mg capsule, 20', '0')")
        ExecuteSql("insert into MIMS_LINK_AMT values (77201, 1, 1, '9311')")
        ExecuteSql("insert into MIMS_SUPP_FLAG values (77201, 1, 1, 5, null)")
        ' The AMT name comes back without the pack count that follows the comma.
        Assert.Equal("Amoxicillin 500 mg capsule", PrescriptionDBLayer.GetAMTGenName(77201, 1, 1))
        Assert.Equal(RxFlags.S8, PrescriptionDBLayer.GetFlag(77201, 1, 1))
    End Sub

    ''' <summary>
    ''' A payload holding an accented character must come back unchanged through LogStatus and
    ''' GetPayload.
    ''' </summary>
    <Fact>
    Public Sub AnAccentedPayloadIsReadBackWhole()
        LogOnDoctor()
        ' A per-run SCID keeps GetPayload from finding another run's entry.
        Dim scid As String = "ACC" & (Now.Ticks Mod 100000000).ToString()
        Dim payload As String = "<FamilyName>M" & ChrW(&HFC) & "ller</FamilyName>"
        Dim id As Integer = PrescriptionDBLayer.Log(DoctorID, 918003, scid, "CONF", "U1", Nothing, Nothing, "ERX001", "New", 0)
        PrescriptionDBLayer.LogStatus(id, 1, "Accepted", Nothing, DateTime.Now, payload)
        Assert.Equal(payload, PrescriptionDBLayer.GetPayload(scid))
    End Sub

    ''' <summary>
    ''' A favourite instruction saved under the logged-on prescriber's key is listed by
    ''' GetForStaffCode, which takes no argument and so works from mv_staff. It must not appear
    ''' among the path instructions.
    ''' </summary>
    <Fact>
    Public Sub FavouriteInstructionsAreTheLoggedOnPrescribers()
        LogOnDoctor()
        Dim fav As New Favorite
        fav.Name = "With food"
        ' The type is "I", and the path-instruction list below is expected to leave this favourite
        ' out.
        fav.Type = "I"
        fav.Notes = "Take with food"
        fav.SavedByCode = mv_staff.Key
        InstructionFavDBLayer.Save(fav)

        Dim mine = InstructionFavDBLayer.GetForStaffCode().Cast(Of Favorite).ToList()
        Assert.Equal("Take with food", mine.Single(Function(f) f.ID = fav.ID).Notes)
        Assert.Empty(InstructionFavDBLayer.GetPathInstructionForStaffCode().Cast(Of Favorite).Where(Function(f) f.ID = fav.ID))
    End Sub

End Class
