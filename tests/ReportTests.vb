Imports AllDataObjects
Imports HWSCommon
Imports Xunit

' Clinical search, saved queries and reports over the test database.
<Collection("Database")>
Public Class ReportTests

    ''' <summary>
    ''' Taking the fixture makes xUnit set up the Database collection before these tests run. The
    ''' tests then reach the database through ExecuteScalar, ExecuteSql and ReadTable.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    Private Function NewPatient(ByVal surname As String, Optional ByVal sex As String = "F") As Integer
        Return CInt(ExecuteScalar("insert into PATIENT (PATIENT_LNAME, PATIENT_FNAME, PATIENT_SEX) values ('" & surname & "', 'TEST', '" & sex & "') returning PATIENT_ID"))
    End Function

    ''' <summary>
    ''' Returns the first column of every row as an integer, in the order the query yields them;
    ''' callers that compare whole lists therefore end their SQL with ORDER BY.
    ''' </summary>
    Private Shared Function Ids(ByVal sql As String) As List(Of Integer)
        Return ReadTable(sql).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToList()
    End Function

    <Fact>
    Public Sub AMeasurementConditionSelectsThePatientsWithThatMeasurement()
        ' measured gets an HBA1C recorded today, other gets none, and longAgo gets one recorded
        ' 800 days ago, which is more than two years back.
        Dim measured = NewPatient("MEASURED")
        Dim other = NewPatient("UNMEASURED")
        Dim longAgo = NewPatient("MEASURED LONG AGO")
        ExecuteScalar("insert into PATIENT_MEASUREMENTS (PAT_MEA_ID, PATIENT_ID, PAT_MEA_RECDATE, PAT_MEA_GPCODE, PAT_MEA_NUM1) values (gen_id(GEN_PAT_MEA_ID, 1), " & measured & ", current_date, 'HBA1C', 7.1) returning PAT_MEA_ID")
        ExecuteScalar("insert into PATIENT_MEASUREMENTS (PAT_MEA_ID, PATIENT_ID, PAT_MEA_RECDATE, PAT_MEA_GPCODE, PAT_MEA_NUM1) values (gen_id(GEN_PAT_MEA_ID, 1), " & longAgo & ", current_date - 800, 'HBA1C', 6.5) returning PAT_MEA_ID")
        ' Builds the WHERE condition from PatientMeasurementSearch.GetWhereCondition and replaces
        ' its <PARENTTABLE> placeholder with PATIENT. It keeps only the three patients made here,
        ' so rows left by other tests cannot change the result.
        Dim found = Function(op As SearchObject.operator, range As SearchObject.TimeRange) Ids("select PATIENT_ID from PATIENT where PATIENT_ID in (" & measured & "," & other & "," & longAgo & ") and " &
            New PatientMeasurementSearch().GetWhereCondition(New MeasureItem With {.TypeGPCode = "HBA1C"}, op, range).Replace("<PARENTTABLE>", "PATIENT") & " order by PATIENT_ID")
        ' With AnyTime both measured patients match, whatever the date of the measurement.
        Assert.Equal({measured, longAgo}, found(SearchObject.operator.PatientHasMeasurement, SearchObject.TimeRange.AnyTime))
        ' "Has not" negates the measurement, and a time range keeps only the measurements taken in it.
        Assert.Equal({measured}, found(SearchObject.operator.PatientHasMeasurement, SearchObject.TimeRange.OneYear))
        ' With TwoYears the 800-day-old HBA1C falls outside the range, so longAgo counts as
        ' unmeasured next to other.
        Assert.Equal({other, longAgo}, found(SearchObject.operator.PatientHasNotMeasurement, SearchObject.TimeRange.TwoYears))
    End Sub

    <Fact>
    Public Sub ASavedClinicalSearchSelectsThePatientsItsCriteriaDescribe()
        ' Every surname, code and search name below carries t, and the final query filters on
        ' these surnames.
        Dim t = Tag()
        Dim diabeticF = NewPatient("DIAB" & t, "F")
        Dim diabeticM = NewPatient("DIAB" & t, "M")
        Dim oldCaseF = NewPatient("OLD" & t, "F")
        Dim healthyF = NewPatient("WELL" & t, "F")
        ' Adds a lookup entry of type 'D' whose name contains t, so GetMedicalHistory can find it
        ' by that name.
        ExecuteSql("insert into MED_CODE_LOOKUP (MED_LOOKUP_CODE, MED_LOOKUP_NAME, MED_LOOKUP_TYPE) values (@p0, @p1, 'D')", "T90" & t, "DIABETES " & t)
        ' Three patients get the diagnosis: the two DIAB patients 10 days ago, and oldCaseF 100
        ' days ago.
        For Each p In {diabeticF, diabeticM, oldCaseF}
            ExecuteSql("insert into MEDICAL_HISTORY (MEDICAL_HISTORY_ID, PATIENT_ID, MED_CODE, MEDICAL_HISTORY_DATE_RECORDED) values (gen_id(GEN_MEDICAL_HISTORY_ID, 1), @p0, @p1, @p2)",
                 p, "T90" & t, If(p = oldCaseF, Today.AddDays(-100), Today.AddDays(-10)))
        Next
        ' Single() fails the test unless exactly one list item comes back for the mixed-case name;
        ' the stored name is upper case.
        Dim item As SearchListItem = SearchListFactory.GetMedicalHistory("Diabetes " & t).Cast(Of SearchListItem)().Single()
        ' The criteria ask for the diagnosis recorded within the last 30 days, and for sex equal
        ' to F. Traced: diabeticF meets both, diabeticM fails on sex, oldCaseF fails because 100
        ' days exceeds 30, and healthyF has no diagnosis. That leaves diabeticF alone.
        Dim crits As New ArrayList From {
            SearchCriteriaFactory.MakeSearchCriteria(New ArrayList From {item}, False, "Medical History", Nothing, Nothing, 30, "Days"),
            SearchCriteriaFactory.MakePatientSearchCriteria(PatientCriteriaType.Sex, "Sex", "=", False, "F", "")}
        ' Stores the search for staff 901, with its readable text from GetSavedClinicalSearchText
        ' and its query from GetSavedClinicalSearchQuery.
        ExecuteSql("insert into SAVED_CLINICAL_SEARCH (STAFF_ID, SCS_NAME, SCS_SEARCH_TEXT, SCS_QUERY) values (901, @p0, @p1, @p2)",
             "Diabetic women " & t, SavedClinicalSearch.GetSavedClinicalSearchText(crits, False), SavedClinicalSearch.GetSavedClinicalSearchQuery(crits, False))

        ' Reading the row back by staff id makes the test go through the saved form instead of the
        ' in-memory criteria.
        Dim saved = SavedClinicalSearchDBLayer.GetByStaffID(901).Cast(Of SavedClinicalSearch)().Single(Function(s) s.Name = "Diabetic women " & t)
        ' ParseSavedQry turns the stored query into runnable SQL. That SQL is wrapped as a derived
        ' table and narrowed to this test's surnames.
        Dim found = Ids("select PATIENT_ID from (" & SavedClinicalSearch.ParseSavedQry(saved) & ") where PATIENT_LNAME in ('DIAB" & t & "', 'OLD" & t & "', 'WELL" & t & "')")
        Assert.Equal({diabeticF}, found)
    End Sub

    <Fact>
    Public Sub AnyMeasurementOrsTheMeasurementsAndNotExcludesTheVaccinated()
        Dim t = Tag()
        Dim highSugar = NewPatient("HIGH" & t)
        Dim highPressure = NewPatient("BP" & t)
        Dim vaccinated = NewPatient("VACC" & t)
        Dim normal = NewPatient("NORM" & t)
        ' Each triple is patient, measurement code and value, all recorded today: HBA1C 8.2, SBP
        ' 170, HBA1C 9.0 and HBA1C 5.5.
        For Each m In {({highSugar, "HBA1C", 8.2}), ({highPressure, "SBP", 170}), ({vaccinated, "HBA1C", 9.0}), ({normal, "HBA1C", 5.5})}
            ExecuteSql("insert into PATIENT_MEASUREMENTS (PAT_MEA_ID, PATIENT_ID, PAT_MEA_GPCODE, PAT_MEA_NUM1, PAT_MEA_RECDATE) values (gen_id(GEN_PAT_MEA_ID, 1), @p0, @p1, @p2, current_date)", m(0), m(1), m(2))
        Next
        ' Records vaccine 77 as completed for the vaccinated patient; the list item below refers
        ' to that vaccine by CriteriaListID 77.
        ExecuteSql("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, VM_ID, PVCP_VM_NAME, PVCP_DATE_COMPLETED) values (@p0, 77, 'FLU', current_date)", vaccinated)
        Dim flu As New SearchListItem With {.CriteriaListID = 77, .CriteriaListName = "FLU"}
        ' The criteria are HBA1C > 7, SBP >= 160 within 3 months, and the vaccine criterion
        ' negated by its True flag. The test expects highSugar (8.2) and highPressure (170) to
        ' match, each through one measurement only. vaccinated (9.0) is expected to drop out
        ' because of the vaccine, and normal (5.5) meets neither measurement.
        Dim crits As New ArrayList From {
            SearchCriteriaFactory.MakePatientMeasureSearchCriteria("HBA1C", "HbA1c", ">", False, "7", "", Nothing, Nothing, False, 0, "", False),
            SearchCriteriaFactory.MakePatientMeasureSearchCriteria("SBP", "Systolic", ">=", False, "160", "", Nothing, Nothing, False, 3, "Months", False),
            SearchCriteriaFactory.MakeSearchCriteria(New ArrayList From {flu}, True, "Vaccine", Nothing, Nothing, 0, "")}
        ' A SavedClinicalSearch with only Query set is enough for ParseSavedQry; nothing is stored
        ' in the database.
        Dim query = SavedClinicalSearch.ParseSavedQry(New SavedClinicalSearch With {.Query = SavedClinicalSearch.GetSavedClinicalSearchQuery(crits, True)})
        Dim found = Ids("select PATIENT_ID from (" & query & ") where PATIENT_LNAME in ('HIGH" & t & "', 'BP" & t & "', 'VACC" & t & "', 'NORM" & t & "') order by PATIENT_ID")
        Assert.Equal({highSugar, highPressure}, found)
    End Sub

    ''' <summary>
    ''' Makes a fresh login through LoginTests.NewLogin and wraps its id and staff code as a
    ''' QueryShares. That object serves both as a query owner and as a share entry.
    ''' </summary>
    Private Shared Function NewLogin() As QueryShares
        Dim l As Login = LoginTests.NewLogin("Pw1")
        Return New QueryShares(l.ID, l.StaffCode)
    End Function

    <Fact>
    Public Sub ASavedQueryIsSharedUnsharedUpdatedAndDeleted()
        Dim t = Tag()
        ' The owner creates the query; first and second are the logins it is shared with.
        Dim owner = NewLogin(), first = NewLogin(), second = NewLogin()
        Dim q As New Query With {.QryName = "Diabetics " & t, .QryDescription = "Diabetic patients", .QryText = "<report root=""PATIENT""/>", .CreatedById = owner.LoginId, .CreatedByName = owner.StaffCode}
        q.UpdShares.Add(first)
        q.UpdShares.Add(second)
        ' save stores the query together with its UpdShares, and sets q.QryID, which the
        ' assertions below compare against.
        QueryDBLayer.save(q)

        ' Single() holds because the owner is a fresh login with this one query.
        Dim own = QueryDBLayer.getOwnQueries(owner.LoginId).Cast(Of Query)().Single()
        Assert.Equal(q.QryID, own.QryID)
        Assert.Equal(owner.StaffCode, own.CreatedByName)
        Assert.Equal("<report root=""PATIENT""/>", own.QryText)
        ' QryShared reads true because shares were saved with the query.
        Assert.True(own.QryShared)
        Assert.Equal(q.QryID, QueryDBLayer.getSharedQueries(second.LoginId).Cast(Of Query)().Single().QryID)

        ' The owner keeps only the first share and renames the query.
        QueryDBLayer.setQueryDetails(own)
        ' Together with setQueryDetails, this loads the stored shares into DbShares, two of them
        ' here. Saving with only first in UpdShares is expected to leave first as the sole share,
        ' so second loses the query.
        QueryDBLayer.setQuerySharings(own)
        Assert.Equal(2, own.DbShares.Count)
        own.UpdShares.Add(first)
        own.QryDescription = "Diabetic patients over 50"
        QueryDBLayer.save(own)
        Assert.Empty(QueryDBLayer.getSharedQueries(second.LoginId))
        ' The name comes back upper-cased, and so does the description below, so the stored text
        ' is expected in upper case.
        Assert.Equal("DIABETICS " & t, QueryDBLayer.getSharedQueries(first.LoginId).Cast(Of Query)().Single().QryName)
        Dim reread = QueryDBLayer.getOwnQueries(owner.LoginId).Cast(Of Query)().Single()
        Assert.Equal("DIABETIC PATIENTS OVER 50", reread.QryDescription)

        ' Deleting removes the query from getAllQueries, and removes the share that first held.
        QueryDBLayer.delete(own)
        Assert.DoesNotContain(QueryDBLayer.getAllQueries().Cast(Of Query)(), Function(x) x.QryID = q.QryID)
        Assert.Empty(QueryDBLayer.getSharedQueries(first.LoginId))
    End Sub

    <Fact>
    Public Sub AnAdHocPatientReportGivesThePatientsAndTheirMeasurementsLinked()
        Dim t = Tag()
        Dim withTwo = NewPatient("REP" & t, "F")
        Dim withNone = NewPatient("REP" & t, "M")
        NewPatient("OTHER" & t, "F")
        ' Only withTwo gets measurements. Their ids are kept in insert order, which equals the
        ' ascending order the child ids are compared in below.
        Dim measIds = {"HBA1C", "SBP"}.Select(Function(code) CInt(ExecuteScalar("insert into PATIENT_MEASUREMENTS (PAT_MEA_ID, PATIENT_ID, PAT_MEA_GPCODE) values (gen_id(GEN_PAT_MEA_ID, 1), " & withTwo & ", '" & code & "') returning PAT_MEA_ID"))).ToArray()
        ' The clinical sub-items are offered to a logged-in provider only.
        Dim before As StaffDetails = modDeclare.CurrStaff
        ' Sets a current staff member with a provider number; the earlier value is put back once
        ' the dataset is built.
        modDeclare.CurrStaff = New StaffDetails With {.ProvNo = "2426621B"}
        ' Patient hands out its searchable description through ISearchableObjectProvider.
        Dim so As SearchObject.ISearchableObject = CType(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Patient))
        Dim rpt As New SearchObject.Report(so)
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetPkFields(), "PATIENT_ID"))
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetSelectableFields(), "PATIENT_SEX"))
        ' Measurement is a sub-item field, so its own Fields list is filled, here with its
        ' searchable object's mandatory fields, before it becomes a projection.
        Dim meas As SearchObject.Field = so.GetSelectableFields().First(Function(f) f.DisplayName = "Measurement")
        For Each f In meas.SearchableObject.GetMandatoryFields()
            meas.Fields.Add(f)
        Next
        rpt.selectObject.projections.Add(meas)
        ' The condition value is lower case while the stored surname is upper case. The two REP
        ' patients are expected to match, and the OTHER patient is not.
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(SearchObjectTests.FieldNamed(so.GetSearchableFields(False), "PATIENT_LNAME"), SearchObject.operator.Equals, "rep" & t))

        ' The dataset holds the root table under RootTableName and the measurement rows in a table
        ' linked to it by the first DataRelation.
        Dim ds As DataSet = New DataSetCreator().GetDataSet(rpt)
        modDeclare.CurrStaff = before
        Dim patients As DataTable = ds.Tables(rpt.RootTableName)
        Assert.Equal({withTwo, withNone}, patients.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("PATIENT_ID"))).OrderBy(Function(i) i).ToArray())
        Dim rel As DataRelation = ds.Relations(0)
        For Each r As DataRow In patients.Rows
            ' Child columns take the field's RelationName as a prefix, so the measurement id is
            ' read as RelationName followed by PAT_MEA_ID.
            Dim children = r.GetChildRows(rel).Select(Function(c) CInt(c(meas.RelationName & "PAT_MEA_ID"))).OrderBy(Function(i) i).ToArray()
            ' withNone has no child rows, so an empty array is expected for it.
            Assert.Equal(If(CInt(r("PATIENT_ID")) = withTwo, measIds, New Integer() {}), children)
        Next
    End Sub

    <Fact>
    Public Sub APatientReportGivesThePathologyRequestsAndTheirLabUnderColumnNamesLongerThanTheServerTakes()
        Dim t = Tag()
        Dim pid = NewPatient("PATH" & t)
        ' Creates a lab and one pathology request for the patient that points to that lab.
        Dim lab = CInt(ExecuteScalar("insert into PD_PATHOLOGY (PD_PATHOLOGY_NAME, PD_PATHOLOGY_ADDRESS1) values ('LAB " & t & "', '1 LAB ST') returning PD_PATHOLOGY_ID"))
        Dim req = CInt(ExecuteScalar("insert into PD_REQUEST (PATIENT_ID, PD_REQUEST_PATHOLOGY_ID) values (" & pid & ", " & lab & ") returning PD_REQUEST_ID"))
        Dim before As StaffDetails = modDeclare.CurrStaff
        modDeclare.CurrStaff = New StaffDetails With {.ProvNo = "2426621B"}
        Dim so As SearchObject.ISearchableObject = CType(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Patient))
        Dim rpt As New SearchObject.Report(so)
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetPkFields(), "PATIENT_ID"))
        ' The Pathology Request sub-item takes its mandatory fields plus a nested Pathology
        ' sub-item, and that nested item takes only the lab address.
        Dim reqs As SearchObject.Field = so.GetSelectableFields().First(Function(f) f.DisplayName = "Pathology Request")
        For Each f In reqs.SearchableObject.GetMandatoryFields()
            reqs.Fields.Add(f)
        Next
        Dim labOf As SearchObject.Field = reqs.SearchableObject.GetSelectableFields().First(Function(f) f.DisplayName = "Pathology")
        labOf.Fields.Add(SearchObjectTests.FieldNamed(labOf.SearchableObject.GetSelectableFields(False), "PD_PATHOLOGY_ADDRESS1"))
        reqs.Fields.Add(labOf)
        rpt.selectObject.projections.Add(reqs)
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(SearchObjectTests.FieldNamed(so.GetSearchableFields(False), "PATIENT_LNAME"), SearchObject.operator.Equals, "path" & t))

        ' Builds the dataset through the searchable object's GetDataSet rather than through a
        ' DataSetCreator directly.
        Dim ds As DataSet = so.GetDataSet(rpt)
        modDeclare.CurrStaff = before
        ' There is exactly one patient, and exactly one request row linked under it through the
        ' first relation.
        Dim request As DataRow = ds.Tables(rpt.RootTableName).Rows.Cast(Of DataRow)().Single().GetChildRows(ds.Relations(0)).Single()
        ' Request columns carry the PAT_PATH_REQ prefix. The nested lab's address sits on the same
        ' request row under the PD_PATHOLOGY prefix. By the test's name these joined names are
        ' longer than the server accepts, yet they appear in full.
        Assert.Equal(req, CInt(request("PAT_PATH_REQPD_REQUEST_ID")))
        Assert.Equal(lab, CInt(request("PAT_PATH_REQPD_REQUEST_PATHOLOGY_ID")))
        Assert.Equal("1 LAB ST", CStr(request("PD_PATHOLOGYPD_PATHOLOGY_ADDRESS1")))
    End Sub

    <Fact>
    Public Sub AnAgeConditionSelectsThePatientsOlderThanTheAge()
        Dim t = Tag()
        ' Three patients share one surname and are keyed by the age each is given.
        Dim byAge = {30, 45, 70}.ToDictionary(Function(age) age, Function(age) NewPatient("AGE" & t))
        For Each p In byAge
            ' Each birth date is that many years and one day ago, so the birthday has passed and
            ' the patient is exactly that full age today.
            ExecuteSql("update PATIENT set PATIENT_DOB = @p0 where PATIENT_ID = @p1", Today.AddYears(-p.Key).AddDays(-1), p.Value)
        Next
        Dim so As SearchObject.ISearchableObject = CType(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Patient))
        Dim rpt As New SearchObject.Report(so)
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetPkFields(), "PATIENT_ID"))
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(SearchObjectTests.FieldNamed(so.GetSearchableFields(False), "PATIENT_LNAME"), SearchObject.operator.Equals, "age" & t))
        ' Age over 40 keeps the patients of 45 and 70 and drops the one of 30.
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(so.GetSearchableFields(False).First(Function(f) f.DisplayName = "Age"), SearchObject.operator.MoreThan, "40"))

        Dim found = so.GetDataSet(rpt).Tables(rpt.RootTableName).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("PATIENT_ID"))).OrderBy(Function(i) i).ToArray()
        Assert.Equal({byAge(45), byAge(70)}, found)
    End Sub

    <Fact>
    Public Sub TheAgeShownForABirthDateCountsOnlyFullYears()
        Dim fmt As New Age
        Assert.Equal("40", fmt.ToString(Today.AddYears(-40).ToString()))
        ' One day short of the 40th birthday gives 39, so a part year is not counted.
        Assert.Equal("39", fmt.ToString(Today.AddYears(-40).AddDays(1).ToString()))
    End Sub

    <Fact>
    Public Sub ANextOfKinPhoneConditionSelectsThePatientWithThatPhone()
        Dim t = Tag()
        ' Both patients share the surname and only kin gets the phone, so the phone condition
        ' alone tells them apart.
        Dim kin = NewPatient("NOK" & t)
        NewPatient("NOK" & t)
        ExecuteSql("update PATIENT set PATIENT_NEXTOFKIN_PHONE = '0398765432' where PATIENT_ID = " & kin)
        Dim so As SearchObject.ISearchableObject = CType(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Patient))
        Dim rpt As New SearchObject.Report(so)
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetPkFields(), "PATIENT_ID"))
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(SearchObjectTests.FieldNamed(so.GetSearchableFields(False), "PATIENT_LNAME"), SearchObject.operator.Equals, "nok" & t))
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(SearchObjectTests.FieldNamed(so.GetSearchableFields(False), "PATIENT_NEXTOFKIN_PHONE"), SearchObject.operator.Equals, "0398765432"))

        Dim found = so.GetDataSet(rpt).Tables(rpt.RootTableName).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("PATIENT_ID"))).ToArray()
        Assert.Equal({kin}, found)
    End Sub

    <Fact>
    Public Sub APaymentReportGivesThePaymentsGstAndItsBillsAmountAndDiscount()
        ' The bill has a subtotal of 100, GST of 10 and a total of 110.
        Dim billId = CInt(ExecuteScalar("insert into BILL (BILL_ID, BILL_SUBTOTAL, BILL_GST, BILL_TOTAL) values (gen_id(GEN_BILL_ID, 1), 100, 10, 110) returning BILL_ID"))
        Dim payId = CInt(ExecuteScalar("insert into PAYMENT (PAYMENT_ID, BILL_ID, PAYMENT_AMOUNT, PAYMENT_CASH_AMOUNT) values (gen_id(GEN_PAYMENT_ID, 1), " & billId & ", 66, 66) returning PAYMENT_ID"))
        ' The payment of 66 is split into bill-item payments of 55 with GST 5 and 11 with GST 1.
        ' PAYMENT_TOTAL_GST is therefore expected to be 5 + 1 = 6.
        For Each part In {({55, 5}), ({11, 1})}
            ExecuteSql("insert into BILL_ITEM_PAYMENT (BILL_ID, PAYMENT_ID, BILL_ITEM_PAYMENT_AMOUNT, BILL_ITEM_PAYMENT_GST) values (@p0, @p1, @p2, @p3)", billId, payId, part(0), part(1))
        Next
        Dim so As SearchObject.ISearchableObject = CType(New Payment(), SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Payment))
        Dim rpt As New SearchObject.Report(so)
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetPkFields(), "PAYMENT_ID"))
        rpt.selectObject.projections.Add(SearchObjectTests.FieldNamed(so.GetSelectableFields(False), "PAYMENT_TOTAL_GST"))
        Dim bill As SearchObject.Field = so.GetSelectableFields().First(Function(f) f.DisplayName = "Bill")
        ' The Bill sub-item's columns come back under the PAYBILL prefix. BILL_AMOUNT is expected
        ' to equal the bill total of 110, and BILL_DISCOUNT to be 0, since no discount was stored.
        bill.Fields.Add(SearchObjectTests.FieldNamed(bill.SearchableObject.GetSelectableFields(False), "BILL_AMOUNT"))
        bill.Fields.Add(SearchObjectTests.FieldNamed(bill.SearchableObject.GetSelectableFields(False), "BILL_DISCOUNT"))
        rpt.selectObject.projections.Add(bill)
        rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(SearchObjectTests.FieldNamed(so.GetPkFields(), "PAYMENT_ID"), SearchObject.operator.Equals, payId))

        Dim payment As DataRow = so.GetDataSet(rpt).Tables(rpt.RootTableName).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(6D, CDec(payment("PAYMENT_TOTAL_GST")))
        Assert.Equal(110D, CDec(payment("PAYBILLBILL_AMOUNT")))
        Assert.Equal(0D, CDec(payment("PAYBILLBILL_DISCOUNT")))
    End Sub

    <Fact>
    Public Sub APaymentOrBillSummaryOfNoDoctorsIsEmpty()
        ' With no doctor and no deleted billable staff the table has no columns, and so no totals row.
        Assert.Empty(PaymentDBLayer.getPaymentReportSummary(New Collection, Date.Today, Date.Today).Rows)
        ' Both summaries get an empty doctor collection and a one-day range.
        Assert.Empty(VoucherDBLayer.getBillReportSummary(New Collection, Date.Today, Date.Today, "BILLDOCTOR", False, False).Rows)
    End Sub

    <Fact>
    Public Sub TheClinicalSummaryDatasetIsFilledFromThePatientsRowsAndReadTyped()
        Dim t = Tag()
        Dim pid = NewPatient("SUM" & t, "F")
        ExecuteSql("insert into MEDICAL_HISTORY (MEDICAL_HISTORY_ID, PATIENT_ID, MEDICAL_HISTORY_PROBLEMS, MEDICAL_HISTORY_DATE_RECORDED, MEDICAL_HISTORY_IS_ACTIVE) values (gen_id(GEN_MEDICAL_HISTORY_ID, 1), @p0, 'ASTHMA', current_date, '1')", pid)
        ExecuteSql("insert into ALLERGY (ALLERGY_ID, PATIENT_ID, ALLERGY_NAME, ALLERGY_REACTION) values (gen_id(GEN_ALLERGY_ID, 1), @p0, 'PENICILLIN', 'RASH')", pid)
        ' DSSuper is a typed dataset; each table is filled by a plain select on the patient's id.
        Dim ds As New DSSuper
        ' The handler comes from the pool and goes back in Finally, even when a fill throws.
        Dim hdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            hdlr.fillDataTable(ds.Patient, "select * from PATIENT where PATIENT_ID = " & pid)
            hdlr.fillDataTable(ds.MedicalHistory, "select * from MEDICAL_HISTORY where PATIENT_ID = " & pid)
            hdlr.fillDataTable(ds.Allergy, "select * from ALLERGY where PATIENT_ID = " & pid)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Dim patient As DSSuper.PatientRow = ds.Patient(0)
        Assert.Equal("SUM" & t, patient.PATIENT_LNAME)
        Assert.Equal("ASTHMA", ds.MedicalHistory(0).MEDICAL_HISTORY_PROBLEMS)
        Assert.Equal("PENICILLIN", ds.Allergy(0).ALLERGY_NAME)
        ' NewPatient never sets PATIENT_DOB, so the typed row reports it as null.
        Assert.True(patient.IsPATIENT_DOBNull())
    End Sub

    <Fact>
    Public Sub ThePrintedRequestDatasetsTakeThePracticeHeaderAndThePatient()
        Dim t = Tag()
        Dim prac As New Practice With {.Name = "REPORT CLINIC " & t, .ABN = "51824753556", .Phone1 = "0362001234", .isDefault = "0", .address = New Address With {.suburb = "Sandy Bay"}}
        PracticeFactory.savePractice(prac)
        Dim pid = NewPatient("PRINT" & t, "F")
        Dim before As Practice = modDeclare.pracProf
        ' The practice is read back from the database before PopulatePracDataset uses it together
        ' with the ModDatasets Show flags.
        modDeclare.pracProf = PracticeFactory.getPracticeById(prac.ID)
        ModDatasets.ShowName = True
        ModDatasets.ShowPhone1 = True
        ModDatasets.ShowAddress = True
        ' With ShowABN off, the ABN column stays null even though the practice has an ABN.
        ModDatasets.ShowABN = False
        Dim obs As New DSOBS
        Dim rad As New DSRadiology
        ModDatasets.PopulatePracDataset(obs)
        ModDatasets.PopulatePracDataset(rad)
        modDeclare.pracProf = before
        Dim hdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            hdlr.fillDataTable(obs.Patient, "select * from PATIENT where PATIENT_ID = " & pid)
            hdlr.fillDataTable(rad.Patient, "select * from PATIENT where PATIENT_ID = " & pid)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try

        Assert.Equal("REPORT CLINIC " & t, obs.Practice(0).PRACTICE_NAME)
        ' The header prefixes the phone with "Ph: " and upper-cases the suburb.
        Assert.Equal("Ph: 0362001234", obs.Practice(0).PRACTICE_PHONE1)
        Assert.Equal("SANDY BAY", obs.Practice(0).PRACTICE_SUBURB)
        Assert.True(obs.Practice(0).IsPRACTICE_ABNNull())
        Assert.Equal("REPORT CLINIC " & t, rad.practice(0).PRACTICE_NAME)
        Assert.Equal("PRINT" & t, obs.Patient(0).PATIENT_LNAME)
        Assert.Equal("PRINT" & t, rad.Patient(0).PATIENT_LNAME)
    End Sub

    <Fact>
    Public Sub AProviderNumberIsLeftOutOfAPracticeHeaderWithoutItsColumn()
        Dim prac As New Practice With {.Name = "PROVIDER CLINIC", .isDefault = "0", .address = New Address}
        ' Both globals are saved and restored in Finally, so later tests see them unchanged.
        Dim before As Practice = modDeclare.pracProf, staffBefore As StaffDetails = mv_staff
        modDeclare.pracProf = prac
        ' A staff member with a provider number and ShowProvider on. By the test's name DSOBS has
        ' no column for the number, so filling the header must still succeed and leave the number
        ' out.
        mv_staff = New StaffDetails With {.ProvNo = "2426621B"}
        ModDatasets.ShowName = True
        ModDatasets.ShowProvider = True
        Dim obs As New DSOBS
        Try
            ModDatasets.PopulatePracDataset(obs)
        Finally
            ModDatasets.ShowProvider = False
            modDeclare.pracProf = before
            mv_staff = staffBefore
        End Try
        Assert.Equal(prac.Name, obs.Practice(0).PRACTICE_NAME)
    End Sub

End Class
