Imports Xunit

''' <summary>
''' Appointments through AppointmentFactory and AppointmentRules against the test database:
''' booking and changing, the optimistic and business-rule checks, the book and lists, the
''' in-use lock, consumables and statuses and types.
''' </summary>
<Collection("Database")>
Public Class AppointmentTests

    ''' <summary>
    ''' Drives appointments end to end against the shared test database. The Book helper creates
    ''' rows through AppointmentFactory, and direct SQL then forces the states the rules react to:
    ''' past dates, BILLED or DNA status, old made times and preference flags. The factory's save,
    ''' delete, open and list methods are then checked for their outcome. Several tests change
    ''' shared state, namely the mv_staff current user and the SYSTEM_PREFERENCES row, and set it
    ''' back afterwards. Rule refusals surface as exceptions whose Message is a short code such as
    ''' DAYOLD, BILLED or MINOLD.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>
    ''' Inserts a staff row and returns its generated STAFF_ID through the returning clause; the
    ''' code is also used as the last name, which keeps each test's staff apart.
    ''' </summary>
    Friend Shared Function NewStaff(ByVal code As String) As Integer
        Return CInt(ExecuteScalar("insert into STAFF (STAFF_CODE, STAFF_FNAME, STAFF_LNAME, STAFF_PROVIDER_NO) values ('" & code & "', 'ANN', '" & code & "', '2345671A') returning STAFF_ID"))
    End Function

    Friend Shared Function NewPatient(ByVal lname As String) As Integer
        Return CInt(ExecuteScalar("insert into PATIENT (PATIENT_FNAME, PATIENT_LNAME, PATIENT_MOBILE) values ('BOB', '" & lname & "', '0400000000') returning PATIENT_ID"))
    End Function

    ''' <summary>
    ''' Books a 15-minute slot: hour 9 gives 09:00 to 09:15, because ToTime adds 0.25 of an hour.
    ''' Times are built from forDate.Date, so any time of day on the date passed in is dropped.
    ''' </summary>
    Friend Shared Function Book(ByVal staffId As Integer, ByVal forDate As Date, Optional ByVal patientId As Integer = -1, Optional ByVal hour As Double = 9) As Appointment
        Dim a As Appointment = AppointmentFactory.createNewAppointment()
        a.StaffID = staffId
        a.MadeByID = staffId
        a.PatientID = patientId
        a.ForDate = forDate.Date
        a.ForTime = forDate.Date.AddHours(hour)
        a.ToTime = forDate.Date.AddHours(hour + 0.25)
        a.Status = "BOOKED"
        a.LastName = "SMITH"
        a.FirstName = "BOB"
        AppointmentFactory.saveAppointment(a)
        Return a
    End Function

    <Fact>
    Public Sub BookingAndChangingAnAppointmentStoresItAndKeepsTheTimestampCheck()
        Dim staff As Integer = NewStaff("APB1")
        Dim a As Appointment = Book(staff, Today.AddDays(3))
        Assert.False(a.IsNew)
        ' Saving a new appointment stamps MadeDate with today.
        Assert.Equal(Today, a.MadeDate)

        a.Procedure = "Dressing"
        a.Room = 2
        AppointmentFactory.saveAppointment(a)
        Dim back As Appointment = AppointmentFactory.getAppointmentById(a.ID)
        ' Procedure comes back in capitals; the notes and message below show which fields keep
        ' their case.
        Assert.Equal("DRESSING", back.Procedure)
        Assert.Equal(2, back.Room)
        Assert.Equal("SMITH", back.LastName)
        Assert.Equal(Today.AddDays(3).AddHours(9).TimeOfDay, back.ForTime.TimeOfDay)

        ' Someone else saved in between: the older copy is refused.
        back.Procedure = "Review"
        AppointmentFactory.saveAppointment(back)
        a.Procedure = "Other"
        ' a was read before back's save, so its save is refused and the stored Procedure stays
        ' REVIEW.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.saveAppointment(a))
        Assert.Equal("Appointment modified", ex.Message)
        Assert.Equal("REVIEW", AppointmentFactory.getAppointmentById(a.ID).Procedure)

        back.NotesBlob = "Bring the x-rays"
        AppointmentFactory.updateNotes(back)
        ' SaveAppMessage takes only the ID, so the refused copy a still serves here; the message
        ' is stored in capitals, while NotesBlob keeps its case.
        AppointmentFactory.SaveAppMessage(a.ID, "Running late")
        back = AppointmentFactory.getAppointmentById(a.ID)
        Assert.Equal("Bring the x-rays", back.NotesBlob)
        Assert.Equal("RUNNING LATE", back.Message)
    End Sub

    <Fact>
    Public Sub RulesRefuseChangesToPastAndBilledAppointments()
        Dim staff As Integer = NewStaff("APB2")
        Dim old As Appointment = Book(staff, Today.AddDays(2))
        ' The row is moved five days into the past directly and then reloaded, so the copy being
        ' saved matches the stored state when the rules run.
        ExecuteSql("update APPOINTMENT set APPOINTMENT_FOR_DATE = current_date - 5, APPOINTMENT_MADE_DATE = current_date - 6 where APPOINTMENT_ID = " & old.ID)
        old = AppointmentFactory.getAppointmentById(old.ID)
        old.Procedure = "Late"
        Assert.Equal("DAYOLD", Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.saveAppointment(old)).Message)

        Dim billed As Appointment = Book(staff, Today.AddDays(2))
        ExecuteSql("update APPOINTMENT set APPOINTMENT_STATUS = 'BILLED' where APPOINTMENT_ID = " & billed.ID)
        billed.Procedure = "After billing"
        ' billed was booked as BOOKED and only the row was changed, so a Status of BILLED
        ' afterwards shows that the refused save put the stored status onto the object.
        Assert.Equal("BILLED", Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.saveAppointment(billed)).Message)
        Assert.Equal("BILLED", billed.Status)
    End Sub

    <Fact>
    Public Sub TheBookListsTheDaysAppointmentsWithWhatThePatientOwes()
        Dim staff As Integer = NewStaff("APB3")
        Dim pat As Integer = NewPatient("BOOKLIST")
        ExecuteSql("update PATIENT set PATIENT_AMOUNT_DUE = 12.5 where PATIENT_ID = " & pat)
        Dim d As Date = Today.AddDays(4)
        ' The 10:00 booking is made before the 9:00 one, so the order checks below cannot come
        ' from the order of insertion.
        Dim late As Appointment = Book(staff, d, pat, 10)
        Dim early As Appointment = Book(staff, d, pat, 9)

        ' The returned Collection is one-based, so day(1) is its first item; Text is a
        ' semicolon-separated string whose second field is the status.
        Dim day As Collection = AppointmentFactory.getAppointmnetsByDateTime(New Janus.Windows.Schedule.DateRange(d, d), Nothing, Nothing, staff)
        Assert.Equal(2, day.Count)
        Dim first As Appointment = CType(day(1), Appointment)
        Assert.Equal(12.5!, first.PatientAmtDue)
        Assert.Equal("BOOKED", first.Text.Split(";"c)(1))

        Dim search As New AppointmentSearch()
        For Each a As Appointment In day
            search.add(a)
        Next
        Assert.Equal(2, search.getListbyStaffID(CStr(staff)).Count)
        ' getNext yields the 9:00 appointment before the 10:00 one.
        Assert.Equal(early.ID, search.getNext().ID)
        Assert.Equal(late.ID, search.getNext().ID)

        ' Passing early.ID leaves it out, so only the patient's other future booking remains.
        Dim others As Appointments = AppointmentFactory.getFutureAppointmentsbyPatientID(pat, Today, 10, 30, early.ID)
        Assert.Equal(1, others.Count)
        Assert.Equal(late.ID, others(0).ID)
    End Sub

    <Fact>
    Public Sub OpeningAnAppointmentMarksItInUseAndCountsTheOthersWhoHaveItOpen()
        Dim staff As Integer = NewStaff("APB4")
        Dim a As Appointment = Book(staff, Today.AddDays(1))
        ' mv_staff is the current staff user; it is set to Nothing at the end so that later tests
        ' do not inherit it.
        mv_staff = New StaffDetails(staff)
        mv_staff.Key = "APB4"
        Assert.Equal(0, AppointmentFactory.OpenAppointment(a.ID))
        Assert.True(AppointmentFactory.getAppointmentById(a.ID).InUse)
        mv_staff = New StaffDetails(staff + 1000)
        ' A second staff opening the same appointment gets 1, the number of others who already
        ' have it open, and each open adds a history row, giving two.
        Assert.Equal(1, AppointmentFactory.OpenAppointment(a.ID))
        Assert.Equal(2, AppointmentFactory.GetAppointmentHist(a.ID).Rows.Count)

        AppointmentFactory.CloseAppointment(a.ID)
        Assert.False(AppointmentFactory.getAppointmentById(a.ID).InUse)
        ' After CloseAppointment, opening again reports nobody else, and setNouse leaves InUse
        ' cleared.
        Assert.Equal(0, AppointmentFactory.OpenAppointment(a.ID))
        AppointmentFactory.setNouse(a.ID)
        Assert.False(AppointmentFactory.getAppointmentById(a.ID).InUse)
        mv_staff = Nothing
    End Sub

    <Fact>
    Public Sub DaySheetTotalsSumTheDoctorsBillsAndReceipts()
        Dim doc As Integer = NewStaff("APB5")
        Dim a As Appointment = Book(doc, Today)
        ' bill1 is today's bill of 30 and is linked to the appointment; the next bill of 45.5 is
        ' also today but has no appointment, and the bill of 20 is dated yesterday.
        Dim bill1 As Integer = CInt(ExecuteScalar("insert into BILL (BILL_ID, BILL_DOCTOR_ID, BILL_DATE, BILL_TOTAL, APPOINTMENT_ID, BILL_IND_FAMILY_AGENCY) values (gen_id(GEN_BILL_ID, 1), " & doc & ", current_date, 30, " & a.ID & ", 'F') returning BILL_ID"))
        ExecuteSql("insert into BILL (BILL_ID, BILL_DOCTOR_ID, BILL_DATE, BILL_TOTAL) values (gen_id(GEN_BILL_ID, 1), " & doc & ", current_date, 45.5)")
        ExecuteSql("insert into BILL (BILL_ID, BILL_DOCTOR_ID, BILL_DATE, BILL_TOTAL) values (gen_id(GEN_BILL_ID, 1), " & doc & ", current_date - 1, 20)")
        Dim pay As Integer = CInt(ExecuteScalar("insert into PAYMENT (PAYMENT_ID, PAYMENT_SEQUENCE, BILL_ID, PAYMENT_DATE, PAYMENT_AMOUNT, PAYMENT_WRITTEN_OFF_AMOUNT) values (gen_id(GEN_PAYMENT_ID, 1), 1, " & bill1 & ", current_date, 25, 0) returning PAYMENT_ID"))
        ExecuteSql("insert into BILL_PAY (PAYMENT_ID, PAYMENT_SEQUENCE, BILL_ID, BILL_PAY_AMOUNT, BILL_PAY_DOCTOR_ID) values (" & pay & ", 1, " & bill1 & ", 25, " & doc & ")")

        ' 30 + 45.5 = 75.5, so getBills counts only the bills of the given day; getReceipts totals
        ' the 25 paid against bill1.
        Assert.Equal(75.5D, CDec(AppointmentFactory.getBills(doc, Today)(1)))
        Assert.Equal(25D, CDec(AppointmentFactory.getReceipts(doc, Today)(1)))
        Dim fin As Collection = AppointmentFactory.getFinanceDetails(doc)
        ' getFinanceDetails returns today's bills (75.5), today's receipts (25), then 20, which
        ' matches only yesterday's bill, and finally 0.
        Assert.Equal(New Double() {75.5, 25, 20, 0}, New Double() {CDbl(fin(1)), CDbl(fin(2)), CDbl(fin(3)), CDbl(fin(4))})
        ' Only bill1 carries the appointment ID, so one bill is counted, and these assertions
        ' treat its 'F' indicator as private rather than bulk bill.
        Assert.Equal(1, AppointmentFactory.getAppointmentById(a.ID).NumOfBills)
        Assert.True(AppointmentFactory.HasAnyPrivateBill(a.ID))
        Assert.False(AppointmentFactory.HasAnyBulkBill(a.ID))
    End Sub

    <Fact>
    Public Sub ConsumablesUsedAtAVisitAreReplacedAndReadBack()
        Dim staff As Integer = NewStaff("APB6")
        Dim a As Appointment = Book(staff, Today.AddDays(1))
        ' The new INVENTORY_ID is the current maximum plus one.
        Dim inv As Integer = CInt(ExecuteScalar("insert into INVENTORY (INVENTORY_ID, INVENTORY_CODE, INVENTORY_RETAIL_PRICE) values ((select coalesce(max(INVENTORY_ID), 0) + 1 from INVENTORY), 'GAUZE', 4.5) returning INVENTORY_ID"))
        For Each qty As Integer In New Integer() {2, 3}
            Dim used As New InventoryUsedItem()
            used.AppID = a.ID
            used.InvID = inv
            used.QTY = qty
            used.UsedByCode = "APB6"
            a.InventoryUsedItems.Add(used)
        Next
        AppointmentFactory.updateInvUsed(a)
        ' Removing the qty-2 item and saving again replaces the stored list, so only the qty-3 row
        ' is left.
        a.InventoryUsedItems.Remove(a.InventoryUsedItems(0))
        AppointmentFactory.updateInvUsed(a)

        Dim back As Appointment = AppointmentFactory.getAppointmentById(a.ID)
        ' addInvUsedItems loads the stored items into back, with Code taken from the inventory
        ' row.
        AppointmentFactory.addInvUsedItems(back)
        Assert.Equal(1, back.InventoryUsedItems.Count)
        Assert.Equal(3, back.InventoryUsedItems(0).QTY)
        Assert.Equal("GAUZE", back.InventoryUsedItems(0).Code)
        Assert.Equal("1", back.hasInventory)
    End Sub

    <Fact>
    Public Sub StatusesKeepTheReservedOnesAndTypesAreSavedAndListed()
        Assert.Equal("CANCELLED", AppointmentStatuss.getInstance.CancelledStatus.Name)
        Assert.Equal("DNA", AppointmentStatuss.getInstance.DNAPatientStatus.Name)
        Dim st As New AppointmentStatus()
        st.Name = "ON PHONE"
        st.myColor = System.Drawing.Color.Blue
        AppointmentStatusDBLayer.save(st)
        ' User-added statuses are expected to be numbered above 15.
        Assert.True(st.ID > 15)
        ' The status list is refreshed before the check so that it includes the new row.
        AppointmentStatuss.refresh()
        ' Colours are compared with ToArgb because Color equality also weighs whether a colour is
        ' named, so a reloaded blue need not equal Color.Blue.
        Assert.Contains(AppointmentStatuss.getInstance.Cast(Of AppointmentStatus)(), Function(s) s.ID = st.ID AndAlso s.Name = "ON PHONE" AndAlso s.myColor.ToArgb() = System.Drawing.Color.Blue.ToArgb())

        Dim t As New AppointmentType()
        t.Name = "LONG CONSULT"
        t.AppDuration = 30
        Dim types As AppointmentTypes = AppointmentTypes.getInstance()
        types.Add(t)
        ' Save takes the whole AppointmentTypes list; the first call gives t its ID, and the
        ' second stores the new duration of 45.
        AppointmentTypeDBLayer.Save(types)
        Assert.True(t.ID > 0)
        t.AppDuration = 45
        AppointmentTypeDBLayer.Save(types)
        AppointmentTypes.refresh()
        Assert.Equal(45, AppointmentTypes.getInstance.Find(t.ID).AppDuration)
    End Sub

    <Fact>
    Public Sub DeletingRemovesTheAppointmentAndTheDNACountButAPastWindowOnlyCancels()
        Dim staff As Integer = NewStaff("APB7")
        Dim pat As Integer = NewPatient("DELETED")
        ' The patient starts with a DNA count of 1 and the appointment is marked DNA, so deleting
        ' it brings the count back to 0.
        ExecuteSql("update PATIENT set PATIENT_APP_DNA = 1 where PATIENT_ID = " & pat)
        Dim dna As Appointment = Book(staff, Today.AddDays(1), pat)
        ExecuteSql("update APPOINTMENT set APPOINTMENT_STATUS = 'DNA' where APPOINTMENT_ID = " & dna.ID)
        AppointmentFactory.deleteAppointment(AppointmentFactory.getAppointmentById(dna.ID))
        Assert.Null(AppointmentFactory.getAppointmentById(dna.ID))
        Assert.Equal(0, CInt(ExecuteScalar("select PATIENT_APP_DNA from PATIENT where PATIENT_ID = " & pat)))

        Dim late As Appointment = Book(staff, Today.AddDays(1), pat)
        ' A made time of midnight ages the booking beyond the delete window while the preference
        ' turns free deletion off.
        ExecuteSql("update APPOINTMENT set APPOINTMENT_MADE_TIME = '00:00:00' where APPOINTMENT_ID = " & late.ID)
        ExecuteSql("update SYSTEM_PREFERENCES set SYSTEM_PREF_ALLOW_APPT_DELETE = '0' where SYSTEM_PREF_ID = 1")
        Try
            late = AppointmentFactory.getAppointmentById(late.ID)
            Assert.Equal("MINOLD", Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.deleteAppointment(late)).Message)
        Finally
            ' The preference row is shared with other tests, so it is restored in Finally even
            ' when the assertion fails.
            ExecuteSql("update SYSTEM_PREFERENCES set SYSTEM_PREF_ALLOW_APPT_DELETE = '1' where SYSTEM_PREF_ID = 1")
        End Try
        ' The refused delete leaves the appointment in place as CANCELLED.
        Assert.Equal("CANCELLED", AppointmentFactory.getAppointmentById(late.ID).Status)
    End Sub

    <Fact>
    Public Sub TheDeleteWindowCountsTheDayTheAppointmentWasMade()
        Dim staff As Integer = NewStaff("APB10")
        Dim pat As Integer = NewPatient("WINDOW")
        Dim fresh As Appointment = Book(staff, Today.AddDays(1), pat)
        Dim old As Appointment = Book(staff, Today.AddDays(1), pat)
        ' old was made two days ago at 23:00; if only the clock time were compared, a made time
        ' later in the day than now could look recent, so MINOLD here shows that the made date
        ' counts as well.
        ExecuteSql("update APPOINTMENT set APPOINTMENT_MADE_DATE = '" & Today.AddDays(-2).ToString("yyyy-MM-dd") & "', APPOINTMENT_MADE_TIME = '23:00:00' where APPOINTMENT_ID = " & old.ID)
        ExecuteSql("update SYSTEM_PREFERENCES set SYSTEM_PREF_ALLOW_APPT_DELETE = '0', SYSTEM_PREF_APP_DEL_TIME = 59 where SYSTEM_PREF_ID = 1")
        Try
            ' fresh was made moments ago, inside the window set to 59, so it is deleted outright.
            AppointmentFactory.deleteAppointment(AppointmentFactory.getAppointmentById(fresh.ID))
            old = AppointmentFactory.getAppointmentById(old.ID)
            Assert.Equal("MINOLD", Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.deleteAppointment(old)).Message)
        Finally
            ExecuteSql("update SYSTEM_PREFERENCES set SYSTEM_PREF_ALLOW_APPT_DELETE = '1', SYSTEM_PREF_APP_DEL_TIME = 0 where SYSTEM_PREF_ID = 1")
        End Try
        Assert.Null(AppointmentFactory.getAppointmentById(fresh.ID))
        Assert.Equal("CANCELLED", AppointmentFactory.getAppointmentById(old.ID).Status)
    End Sub

    <Fact>
    Public Sub CutAndPasteDeletesTheOriginalOnlyWhenItsStatusAllows()
        Dim staff As Integer = NewStaff("APB8")
        Dim a As Appointment = Book(staff, Today.AddDays(1))
        Using cut As New AppointmentCopy(a)
            Assert.True(cut.CanCut())
            ' CutComplete deletes the original once CanCut has allowed the cut.
            cut.CutComplete()
        End Using
        Assert.Null(AppointmentFactory.getAppointmentById(a.ID))

        Dim billed As Appointment = Book(staff, Today.AddDays(1))
        ExecuteSql("update APPOINTMENT set APPOINTMENT_STATUS = 'BILLED' where APPOINTMENT_ID = " & billed.ID)
        Using cut As New AppointmentCopy(AppointmentFactory.getAppointmentById(billed.ID))
            ' A BILLED status forbids the cut, and RollBack leaves the original in place.
            Assert.False(cut.CanCut())
            cut.RollBack()
        End Using
        Assert.NotNull(AppointmentFactory.getAppointmentById(billed.ID))
    End Sub

    <Fact>
    Public Sub RemindersAreDueForAppointmentsAndRecallsWithoutALiveSms()
        Dim doc As Integer = NewStaff("APB9")
        Dim pat As Integer = NewPatient("SMSDUE")
        Dim noSms As Integer = NewPatient("NOSMS")
        ' This patient refuses SMS, and the 11:00 booking below is cancelled, so neither may
        ' appear among the due reminders.
        ExecuteSql("update PATIENT set PATIENT_DISALLOW_SMS = '1' where PATIENT_ID = " & noSms)
        Dim d As Date = Today.AddDays(2)
        Dim a As Appointment = Book(doc, d, pat)
        Dim skipped As Appointment = Book(doc, d, noSms)
        Dim cancelled As Appointment = Book(doc, d, pat, 11)
        ExecuteSql("update APPOINTMENT set APPOINTMENT_STATUS = 'CANCELLED' where APPOINTMENT_ID = " & cancelled.ID)
        Dim r As AppRecall = AppRecallFactory.createNewAppRecall()
        r.Name = "SMS RECALL"
        r.RecallCreated = Today
        r.RecallDue = d
        r.RecallPatientID = pat
        AppRecallFactory.saveRecall(r)
        ' 901 is cast to the preference enum and also written as SYSTEM_PREFERENCE_ID on the SMS
        ' rows below, which ties those rows to this preference.
        Dim pref As HWSCommon.SystemPreferences = CType(901, HWSCommon.SystemPreferences)

        Dim due As DataTable = AppointmentFactory.getDueAppointmentRecordIdsDT(pref, d, Nothing, False)
        Dim ids As Integer() = due.Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("APPOINTMENT_ID"))).ToArray()
        Assert.Contains(a.ID, ids)
        Assert.DoesNotContain(skipped.ID, ids)
        Assert.DoesNotContain(cancelled.ID, ids)
        Assert.Contains(r.ID, AppRecallFactory.getDueRecallRecordIdsDT(pref, d).Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("RECALL_ID"))))

        ' With an SMS row for this preference, the appointment and the recall both leave the due
        ' lists, and each reports one SMS.
        ExecuteSql("insert into SMS (SMS_ID, SMS_APPOINTMENT_ID, SYSTEM_PREFERENCE_ID) values (gen_id(GEN_SMS_ID, 1), " & a.ID & ", 901)")
        ExecuteSql("insert into SMS (SMS_ID, SMS_RECALL_ID, SYSTEM_PREFERENCE_ID) values (gen_id(GEN_SMS_ID, 1), " & r.ID & ", 901)")
        Assert.DoesNotContain(a.ID, AppointmentFactory.getDueAppointmentRecordIdsDT(pref, d, Nothing, False).Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("APPOINTMENT_ID"))))
        Assert.DoesNotContain(r.ID, AppRecallFactory.getDueRecallRecordIdsDT(pref, d).Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("RECALL_ID"))))
        Assert.Equal(1, AppointmentFactory.getAppointmentById(a.ID).NumOfSMS)
        Assert.Equal(1, AppRecallFactory.getRecallbyID(r.ID).NumOfSMS)
    End Sub

End Class
