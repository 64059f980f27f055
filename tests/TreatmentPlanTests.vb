Imports Xunit
Imports AllDataObjects

''' <summary>
''' Treatment plans with their visits and priced visit items (TreatmentPlanDBLayer, VisitDBLayer,
''' VisitItemDBLayer) and a template's visits (VisitTemplateDBLayer) against the test database.
''' </summary>
<Collection("Database")>
Public Class TreatmentPlanTests

    ''' <summary>
    ''' Taking the fixture as a parameter is how xUnit hands this class the shared instance of the
    ''' "Database" collection, so the test database is set up before any test here runs. Nothing is
    ''' kept from it.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>
    ''' Builds a visit numbered no that falls due 7 × no days from today, so visit 2 is due 14 days
    ''' ahead. It carries one item whose total equals its price and whose rebate is always 55.3, so
    ''' the tests can check prices that differ per visit.
    ''' </summary>
    Private Shared Function NewVisit(ByVal no As Integer, ByVal price As Decimal) As Visit
        Dim v As New Visit()
        v.VisitNo = no
        v.VisitDue = Today.AddDays(7 * no)
        v.VisitComment = "Visit " & no
        Dim it As New VisitItem()
        it.ItemNum = "10960"
        it.ItemDesc = "Physiotherapy"
        it.Price = price
        it.Total = price
        it.MedicareRebate = 55.3D
        v.VisitItemsList.Add(it)
        Return v
    End Function

    <Fact>
    Public Sub APlanIsSavedWithItsVisitsAndItemsAndAVisitTakenOutIsDeleted()
        Dim pat As Integer = AppointmentTests.NewPatient("PLANNED")
        Dim tp As New TreatmentPlan()
        tp.PatientID = pat
        tp.Name = "Knee rehab"
        tp.CreateDate = Today
        tp.VisitsList.Add(NewVisit(1, 80D))
        tp.VisitsList.Add(NewVisit(2, 65.5D))
        ' SaveRecur writes the plan and, through it, each visit and item. It also writes the new
        ' ID back into the object, which the assertion relies on.
        TreatmentPlanDBLayer.SaveRecur(tp)
        Assert.True(tp.ID > 0)

        Dim back As TreatmentPlan = TreatmentPlanDBLayer.GetByPatientID(pat)(0)
        ' Text comes back upper-cased, so "Knee rehab" is read as "KNEE REHAB".
        Assert.Equal("KNEE REHAB", back.Name)
        ' The visit numbers are sorted before comparing because the read-back order of the visits
        ' is not assumed.
        Assert.Equal(New Integer() {1, 2}, back.VisitsList.Select(Function(v) v.VisitNo).OrderBy(Function(n) n).ToArray())
        Dim second As Visit = back.VisitsList.Single(Function(v) v.VisitNo = 2)
        Assert.Equal(65.5D, second.VisitItemsList(0).Price)
        Assert.Equal(55.3D, second.VisitItemsList(0).MedicareRebate)

        ' Taking a visit out of the list and saving the plan again must delete that visit and its
        ' items. second.ID still holds the row's ID, which the count query below uses.
        back.VisitsList.Remove(second)
        back.Name = "Knee rehab stage 2"
        TreatmentPlanDBLayer.SaveRecur(back)
        back = TreatmentPlanDBLayer.GetByPatientID(pat)(0)
        Assert.Equal("KNEE REHAB STAGE 2", back.Name)
        Assert.Equal(1, back.VisitsList.Count)
        Assert.Equal(0, CInt(ExecuteScalar("select count(*) from VISIT_ITEM where VI_VISIT_ID = " & second.ID)))
    End Sub

    <Fact>
    Public Sub AVisitChangedElsewhereSinceItWasReadIsRefused()
        Dim pat As Integer = AppointmentTests.NewPatient("STALEVISIT")
        Dim tp As New TreatmentPlan()
        tp.PatientID = pat
        tp.Name = "Back"
        tp.VisitsList.Add(NewVisit(1, 50D))
        TreatmentPlanDBLayer.SaveRecur(tp)
        ' The visit's ID was filled in by SaveRecur above.
        Dim id As Integer = tp.VisitsList(0).ID

        ' Two copies of the same row are read. Saving one of them changes the stored row, so
        ' saving the other must fail with that message and leave the first change in place.
        Dim mine As Visit = VisitDBLayer.GetByID(id)
        Dim theirs As Visit = VisitDBLayer.GetByID(id)
        theirs.VisitComment = "Moved"
        VisitDBLayer.Save(theirs)
        mine.VisitComment = "Kept"
        Assert.Equal("Timestamp Not retrieved", Assert.ThrowsAny(Of Exception)(Sub() VisitDBLayer.Save(mine)).Message)
        Assert.Equal("MOVED", VisitDBLayer.GetByID(id).VisitComment)
    End Sub

    <Fact>
    Public Sub ATemplateIsSavedWithItsVisitsDueIntervalsAndItems()
        Dim tpt As New TreatmentPlanTemplate()
        tpt.Name = "Shoulder template"
        tpt.CreateDate = Today
        Dim t As New VisitTemplate()
        t.VisitNo = 1
        ' On a template, VisitDue is a count combined with VisitDueType, here 2 weeks, rather than
        ' a date as on a Visit.
        t.VisitDue = 2
        t.VisitDueType = CInt(VisitDueType.Weeks)
        Dim it As New VisitItem()
        it.ItemNum = "23"
        it.Price = 40D
        t.VisitItemsList.Add(it)
        tpt.VisitsList.Add(t)
        TreatmentPlanTemplateDBLayer.SaveRecur(tpt)

        ' The new template is picked out by ID because GetAll may also return templates saved by
        ' other tests.
        Dim back As TreatmentPlanTemplate = TreatmentPlanTemplateDBLayer.GetAll().Single(Function(x) x.ID = tpt.ID)
        Assert.Equal(1, back.VisitsList.Count)
        Dim v As VisitTemplate = back.VisitsList(0)
        Assert.Equal(2, v.VisitDue.Value)
        Assert.Equal(CInt(VisitDueType.Weeks), v.VisitDueType.Value)
        Assert.Equal(40D, v.VisitItemsList(0).Price)
    End Sub

    <Fact>
    Public Sub AVisitTemplateWithNoDueIntervalIsSaved()
        Dim t As New VisitTemplate()
        t.VisitNo = 1
        t.VisitComment = "Review"
        VisitTemplateDBLayer.Save(t)
        Dim back As VisitTemplate = VisitTemplateDBLayer.GetByID(t.ID)
        Assert.Equal("REVIEW", back.VisitComment)
        ' A visit template saved without VisitDue reads back with no value rather than zero.
        Assert.False(back.VisitDue.HasValue)
    End Sub

End Class
