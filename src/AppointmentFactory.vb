' Builds Firebird SQL for the APPOINTMENT table and its related bill, payment, SMS and
' inventory-used tables, runs it on a pooled IDBHandler from DBPoolHandlerFactory, and maps the
' rows into Appointment objects, VB Collections or DataTables. Every reader-based loader passes
' its rows through setAppointmentDetails, which fills an Appointment between BeginEdit and
' EndEdit; most callers then call clearDirty so a freshly loaded object counts as unchanged. Most
' public methods take their own handler and free it on both the success and the failure path; a
' few use a handler the caller passes in. saveAppointment and deleteAppointment first hand the
' handler to AppointmentRules, and some refusal messages turn into a reload through
' refreshAppointment, which then throws a short code. The instance side implements
' ISearchableObject and describes the table's key, its searchable columns and its child relations
' to the search framework.
Option Explicit On

Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports HWSCommon.DBFunction
Imports GPC.Interfaces.Constants
Imports Janus.Windows.Schedule

Imports SearchObject

''' <summary>
''' Only the ISearchableObject members below need an instance. Every database helper is Shared and
''' keeps no state between calls, so each call builds its own SQL and takes its own handler.
''' </summary>
Public Class AppointmentFactory
    Implements ISearchableObject

    ''' <summary>
    ''' Name returned by the TableName property. The non-child Fields built in the ISearchableObject
    ''' region take their TableName and XmlTableName from it.
    ''' </summary>
    Private Const AppointmentDBTable As String = "APPOINTMENT"

    ''' <summary>
    ''' Writes one appointment's message through the app_message_update procedure without loading or
    ''' saving the rest of the appointment, and sends no LastUpdated value, unlike saveAppointment.
    ''' StringToDB quotes the message with the same three flags used for all text values in this
    ''' class. On failure the handler goes back to the pool, the error is traced, and a new plain
    ''' Exception carrying only the original message text is thrown.
    ''' </summary>
    Public Shared Sub SaveAppMessage(ByVal appId As Integer, ByVal message As String)
        Dim selectcmd As String = "execute procedure app_message_update("
        selectcmd = selectcmd & appId
        selectcmd = selectcmd & "," & StringToDB(message, False, True, True)
        selectcmd = selectcmd & ")"

        Dim dbhandler As HWSCommon.IDBHandler

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dbhandler.executeCmd(selectcmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: SaveAppMessage " & exp.Message)
            Throw (New Exception(exp.Message))
        End Try

    End Sub

    ''' <summary>
    ''' A Nothing appointment is ignored without a call. Otherwise its ID and Message go to the
    ''' overload above, which does the database work.
    ''' </summary>
    Public Shared Sub SaveAppMessage(ByVal app As Appointment)
        If app Is Nothing Then Exit Sub
        SaveAppMessage(app.ID, app.Message)
    End Sub

    ''' <summary>
    ''' Loads a single appointment by primary key and reads only the first row. The result is
    ''' Nothing both when no row matches and when the query fails, because the catch only traces the
    ''' error and gotone stays False. Example: id 42 with no matching row leaves gotone False and
    ''' returns Nothing, and a database error gives the same result, so callers cannot tell the two
    ''' apart.
    ''' </summary>
    Public Shared Function getAppointmentById(ByVal id As Integer) As Appointment

        Dim appointmentobj As Appointment
        Dim selectcmd As String
        Dim gotone As Boolean = False

        selectcmd = "select * from appointment where appointment_id=" & id

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)
            If (reader.Read) Then
                ' The id comes from the argument, not from the row; setAppointmentDetails fills
                ' every other field. clearDirty follows so the object counts as unchanged, which
                ' matters because saveAppointment writes an existing appointment only when IsDirty
                ' is set.
                appointmentobj = New Appointment(id)
                setAppointmentDetails(reader, appointmentobj)
                appointmentobj.clearDirty()
                gotone = True

            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentByID " & exp.Message)
        End Try


        If Not gotone Then
            Return Nothing
        End If

        Return appointmentobj

    End Function

    ''' <summary>
    ''' Counts the BILL rows for the appointment whose BILL_IND_FAMILY_AGENCY is one of 'A', 'S' or
    ''' 'F' and reports whether the count is positive. Example: two such bills give count 2 and
    ''' True, while bills with only other indicator values give 0 and False. Unlike the loaders, a
    ''' failure is rethrown with a bare Throw, which keeps the original exception and stack after
    ''' the handler is freed.
    ''' </summary>
    Public Shared Function HasAnyPrivateBill(ByVal id As Integer) As Boolean

        'LPO-560/K/Appointment will not be able to delete if appointment already have a bill and it is private or mix bill
        Dim found As Boolean = False

        Dim dbhandler As IDBHandler
        Dim reader As IDataReader
        Dim selectcmd As String = "select count(*) from BILL where APPOINTMENT_ID = " & id
        selectcmd = selectcmd & " and (BILL_IND_FAMILY_AGENCY = 'A' or BILL_IND_FAMILY_AGENCY = 'S' or BILL_IND_FAMILY_AGENCY = 'F')"
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(selectcmd)
            ' count(*) yields one row even when nothing matches, so Read succeeds and the value
            ' decides the result. AndAlso stops Item(0) from being read if no row came back.
            If reader.Read AndAlso CInt(reader.Item(0)) > 0 Then found = True
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: HasAnyPrivateBill " & ex.Message)
            Throw
        End Try

        Return found

    End Function

    ''' <summary>
    ''' Same shape as HasAnyPrivateBill, but for the indicator values 'B', 'D' and 'L'. The two
    ''' letter sets do not overlap, so a single bill row can make at most one of the two methods
    ''' return True. An appointment with bills of both kinds makes both return True.
    ''' </summary>
    Public Shared Function HasAnyBulkBill(ByVal id As Integer) As Boolean

        'LPO-560/K/Appointment will not be able to delete if appointment already have a bill and it is bulk or mix bill
        Dim found As Boolean = False

        Dim dbhandler As IDBHandler
        Dim reader As IDataReader
        Dim selectcmd As String = "select count(*) from BILL where APPOINTMENT_ID = " & id
        selectcmd = selectcmd & " and (BILL_IND_FAMILY_AGENCY = 'B' or BILL_IND_FAMILY_AGENCY = 'D' or BILL_IND_FAMILY_AGENCY = 'L')"
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(selectcmd)
            If reader.Read AndAlso CInt(reader.Item(0)) > 0 Then found = True
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: HasAnyBulkBill " & ex.Message)
            Throw
        End Try

        Return found

    End Function

    ''' <summary>
    ''' DataTable form of getAppointmentById. gotone records only that getDataTable returned without
    ''' an exception, not that a row exists. An unknown id therefore returns whatever getDataTable
    ''' builds for an empty result, while a query failure is traced and turns into Nothing.
    ''' </summary>
    Public Shared Function getAppointmentByIdDT(ByVal id As Integer) As DataTable

        Dim mDT As New DataTable
        Dim selectcmd As String
        Dim gotone As Boolean = False

        selectcmd = "select * from appointment where appointment_id=" & id

        Dim dbhandler As HWSCommon.IDBHandler
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            mDT = dbhandler.getDataTable(selectcmd)
            gotone = True
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentByID " & exp.Message)
        End Try


        If Not gotone Then
            Return Nothing
        End If

        Return mDT

    End Function

    ''' <summary>
    ''' Collects the appointments on fordt that can still be sent an SMS under the given system
    ''' preference. The staff member must have a provider number, the patient must allow SMS, no
    ''' live SMS row may already point at the appointment, and the status must not be one of the
    ''' excluded names. The rows carry ids, the patient's name parts and mobile number; a query
    ''' failure is traced and returns Nothing.
    ''' </summary>
    Public Shared Function getDueAppointmentRecordIdsDT(ByVal syspref As SystemPreferences, ByVal fordt As Date, ByVal afterthistime As DateTime, ByVal exclmobconfirm As Boolean) As DataTable

        Dim mDT As New DataTable
        Dim selectcmd As String
        Dim gotone As Boolean = False

        selectcmd = " select APPOINTMENT.APPOINTMENT_ID,  APPOINTMENT.STAFF_ID, APPOINTMENT.PATIENT_ID, "
        selectcmd = selectcmd & " APPOINTMENT_PATIENT_MI  , APPOINTMENT_PATIENT_TITLE , APPOINTMENT_PATIENT_LNAME , "
        selectcmd = selectcmd & " APPOINTMENT_PATIENT_FNAME, PATIENT.PATIENT_MOBILE"
        selectcmd = selectcmd & " from appointment join staff on appointment.STAFF_ID = staff.STAFF_ID "
        ' The SMS flag is tested inside the join condition. A patient whose PATIENT_DISALLOW_SMS
        ' is anything other than '0', null included, removes the appointment from the result.
        selectcmd = selectcmd & " join PATIENT on (APPOINTMENT.PATIENT_ID = PATIENT.PATIENT_ID and PATIENT.PATIENT_DISALLOW_SMS = '0') "
        ' Staff with a null STAFF_PROVIDER_NO or with the literal value '1111' are left out.
        selectcmd = selectcmd & " where  staff.STAFF_PROVIDER_NO is not null and STAFF_PROVIDER_NO <> '1111' "
        ' Appointments already referenced by an SMS row for this system preference are dropped,
        ' unless that SMS row has SMS_ISDEL set to something other than null or '0'. The IS NOT
        ' NULL filter inside the subquery matters: in SQL, NOT IN against a list that holds a null
        ' is never true, so one SMS row without an appointment id would otherwise empty the whole
        ' result.
        selectcmd = selectcmd & " AND APPOINTMENT.APPOINTMENT_ID NOT IN ("
        selectcmd = selectcmd & " select sms.SMS_APPOINTMENT_ID from sms where "
        selectcmd = selectcmd & " SMS.SYSTEM_PREFERENCE_ID = " & IntToDB(syspref)
        selectcmd = selectcmd & " and    (SMS_ISDEL IS NULL OR SMS_ISDEL = '0') "
        selectcmd = selectcmd & " and SMS.SMS_APPOINTMENT_ID IS not NULL "
        selectcmd = selectcmd & " )"

        ' AND binds tighter than OR, so this reads as (PATIENT_ID > 0 and status not in the five
        ' names) or status is null. The OR is needed because NOT IN on a null status is unknown; a
        ' row with a null status passes whatever its PATIENT_ID. IIf evaluates both branches, and
        ' when exclmobconfirm is False the fifth slot holds a fixed literal, so the list keeps
        ' five entries and the format string stays valid.
        selectcmd = selectcmd & String.Format(" and (APPOINTMENT.PATIENT_ID > 0 and APPOINTMENT_STATUS NOT IN ({0}, {1}, {2}, {3}, {4}) or APPOINTMENT_STATUS is null) ",
                                              StringToDB(AppointmentStatuss.getInstance.CancelledStatus.Name, False, True, True),
                                              StringToDB(AppointmentStatuss.getInstance.DNAPatientStatus.Name, False, True, True),
                                              StringToDB(AppointmentStatuss.getInstance.DontSMSStatus.Name, False, True, True),
                                              StringToDB(AppointmentStatuss.getInstance.TemporaryStatus.Name, False, True, True),
                                              IIf(exclmobconfirm, StringToDB(AppointmentStatuss.getInstance.MobileConfirmedStatus.Name, False, True, True), StringToDB("xxxxx", False, True, True))) ' ignore the mobileconfirmed status dont exclude ones with this

        ' The row must equal fordt and also satisfy fordt >= Today, so a past fordt returns no
        ' rows. Example: a fordt one day before Today makes the second test false for every row,
        ' and the table comes back empty.
        selectcmd = selectcmd & " and APPOINTMENT_FOR_DATE = " & DateToDB(fordt) & " and APPOINTMENT_FOR_DATE >= " & DateToDB(Today)
        ' Comparing a DateTime with Nothing compares it with DateTime.MinValue, the default value.
        ' Passing Nothing or the default therefore skips this time filter.
        If afterthistime <> Nothing Then
            selectcmd = selectcmd & " and APPOINTMENT_FOR_TIME_FROM >= " & TimeToDB(afterthistime)
        End If
        ' For today only, appointments that started before the current clock time are also
        ' removed. Both time filters can apply together, and the later bound wins: with
        ' afterthistime at 09:00 and the clock at 11:30, only appointments starting at 11:30 or
        ' later remain.
        If fordt.Date = Today Then
            selectcmd = selectcmd & " and APPOINTMENT_FOR_TIME_FROM >= " & TimeToDB(Now)
        End If

        Dim dbhandler As HWSCommon.IDBHandler
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            mDT = dbhandler.getDataTable(selectcmd)
            gotone = True
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentRecordIdsDT " & exp.Message)
        End Try


        If Not gotone Then
            Return Nothing
        End If

        Return mDT

    End Function

    ''' <summary>
    ''' Returns a report-style table of appointments from startdt to enddt inclusive for the staff
    ''' ids in docs, using short column aliases and ordered by doctor code, date and start time. The
    ''' comma join on Patient keeps only appointments that have a matching patient row. docs passes
    ''' through StaffIdList, so only integer entries reach the IN clause. A failure is traced and
    ''' the method returns Nothing, because mDT is never assigned.
    ''' </summary>
    Public Shared Function getAppointmentList(ByVal startdt As Date, ByVal enddt As Date, ByVal docs As String) As DataTable
        Dim selectcmd As String
        selectcmd = " select APPOINTMENT_DOCTOR_CODE code,APPOINTMENT_FOR_DATE Date_,APPOINTMENT_FOR_TIME_FROM From_,APPOINTMENT_FOR_TIME_TO To_,APPOINTMENT_PATIENT_FNAME FName,APPOINTMENT_PATIENT_LNAME LName,patient.PATIENT_DOB Dob,PATIENT_H_PHONE,PATIENT_W_PHONE,PATIENT_MOBILE,APPOINTMENT_PROCEDURE Notes, APPOINTMENT_STATUS Status "
        selectcmd &= " from Appointment,Patient where Appointment.Patient_id = patient.patient_id and "
        selectcmd = selectcmd & " appointment.APPOINTMENT_FOR_DATE >= {0} and appointment.APPOINTMENT_FOR_DATE <= {1} "
        selectcmd = selectcmd & " and appointment.STAFF_ID in ({2}) "
        selectcmd = selectcmd & " order by  APPOINTMENT_DOCTOR_CODE,APPOINTMENT_FOR_DATE,APPOINTMENT_FOR_TIME_FROM"
        ' The template has exactly three placeholders and no other braces, which String.Format
        ' requires. Example: docs '3, 7,x' becomes '3,7' and produces staff_id in (3,7).
        selectcmd = String.Format(selectcmd, DateToDB(startdt), DateToDB(enddt), StaffIdList(docs))

        Dim mDT As DataTable
        Dim dbhandler As HWSCommon.IDBHandler
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            mDT = dbhandler.getDataTable(selectcmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentFirstLast " & exp.Message)
        End Try

        Return mDT
    End Function
    ''' <summary>
    ''' Finds the earliest start time and the latest end time over the same date range and staff
    ''' list as getAppointmentList. The aggregate query returns one row even when nothing matches;
    ''' both values are then null, and DBToTime decides what goes into the array. On failure the
    ''' array keeps its default Date values and is returned, not Nothing.
    ''' </summary>
    Public Shared Function getAppointmentFirstLast(ByVal startdt As Date, ByVal enddt As Date, ByVal docs As String) As Date()

        Dim selectcmd As String
        ' An upper bound of 1 gives two elements: index 0 holds the earliest start and index 1 the
        ' latest end.
        Dim fLDT As Date() = New Date(1) {}

        selectcmd = " select min(appointment.APPOINTMENT_FOR_TIME_FROM), max(appointment.APPOINTMENT_FOR_TIME_TO) "
        selectcmd = selectcmd & " from Appointment where "
        selectcmd = selectcmd & " appointment.APPOINTMENT_FOR_DATE >= {0} and appointment.APPOINTMENT_FOR_DATE <= {1} "
        selectcmd = selectcmd & " and appointment.STAFF_ID in ({2}) "
        selectcmd = String.Format(selectcmd, DateToDB(startdt), DateToDB(enddt), StaffIdList(docs))

        Dim dbhandler As HWSCommon.IDBHandler
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            Dim reader As IDataReader = CType(dbhandler.executeQry(selectcmd), IDataReader)

            If reader.Read Then
                fLDT(0) = DBToTime(reader(0))
                fLDT(1) = DBToTime(reader(1))
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentFirstLast " & exp.Message)
        End Try

        Return fLDT

    End Function
    ''' <summary>
    ''' Copies the linked patient's PATIENT_NUMBER onto the appointment row with a correlated
    ''' subquery, then reads the stored value back into app.PatientNumber so the object matches the
    ''' row. If PATIENT_ID is null or has no patient, the subquery yields null, and DBToInt converts
    ''' that stored null on the way back. app must not be Nothing, because app.ID is read while the
    ''' commands are built, before the Try. No return type is declared and no value is returned.
    ''' </summary>
    Public Shared Function UpdatePatientNumber(ByVal app As Appointment)

        Dim cmd As String
        cmd = "update appointment set appointment.APPOINTMENT_PATIENT_NUMBER = "
        cmd = cmd & "(select patient.PATIENT_NUMBER from "
        cmd = cmd & " patient where patient.PATIENT_ID = appointment.PATIENT_ID) "
        cmd = cmd & " where Appointment.APPOINTMENT_ID = " & app.ID

        Dim selectcmd As String
        selectcmd = "select APPOINTMENT_PATIENT_NUMBER from appointment "
        selectcmd = selectcmd & "where APPOINTMENT_ID = " & app.ID

        Dim dbhandler As IDBHandler
        Dim reader As IDataReader
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            dbhandler.executeCmd(cmd)
            reader = CType(dbhandler.executeQry(selectcmd), IDataReader)
            If reader.Read Then
                app.PatientNumber = DBToInt(reader, "APPOINTMENT_PATIENT_NUMBER")
            End If

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch exp As Exception
            ' On failure the handler is freed with True as the second argument, not the False used
            ' on success. updateNotes and both setNouse overloads pair the two values the same
            ' way.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: UpdatePatientNumber " & exp.Message)
            Throw exp
        End Try

    End Function

    ''' <summary>
    ''' Runs caller-supplied SQL as given and maps each row into an Appointment. The query must
    ''' return APPOINTMENT_ID and every column setAppointmentDetails reads; hasPatDue is not passed,
    ''' so the extra view columns are not needed. Any failure is traced and replaced by a generic
    ''' message, so the original error text reaches callers only through the trace.
    ''' </summary>
    Public Shared Function getAppSearch(ByVal command As String) As Appointments

        Dim mApps As New Appointments
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Dim mAppointment As Appointment

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(command)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("APPOINTMENT_ID"), Integer))
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                mApps.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppSearch " & exp.Message)
            Throw New Exception("Appointment search produced an error! (Appointment Factory)")
        End Try

        Return mApps

    End Function
    ''' <summary>
    ''' Returns the upcoming appointments for one patient. 'today' is cast on the server through
    ''' rdb$database, the Firebird one-row system table, so the cut-off follows the database
    ''' server's date rather than the client's Today used elsewhere in this class. Errors get the
    ''' same generic message as getAppSearch.
    ''' </summary>
    Public Shared Function getAppSearchID(ByVal id As Integer) As Appointments

        Dim mApps As New Appointments
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Dim cmd As String
        Dim mAppointment As Appointment

        cmd = "select * from appointment where PATIENT_ID = " & id
        cmd = cmd & " and APPOINTMENT_FOR_DATE >= (select cast('today' as date) from rdb$database)"
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(cmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("APPOINTMENT_ID"), Integer))
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                mApps.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppSearch " & exp.Message)
            Throw New Exception("Appointment search produced an error! (Appointment Factory)")
        End Try

        Return mApps

    End Function

    ''' <summary>
    ''' Returns raw APPOINTMENT rows with at most one filter. A given appointmentID wins over
    ''' patientId, and with both left at -1 the whole table is returned. Example: patientId 5 with
    ''' appointmentID 12 gives where appointment_id = 12 and ignores the patient. Failures are
    ''' rethrown after the handler is freed.
    ''' </summary>
    Public Shared Function getAppointmentsDT(Optional ByVal patientId As Integer = -1, Optional ByVal appointmentID As Integer = -1) As DataTable

        Dim selectString As String = "select * from APPOINTMENT"

        If appointmentID <> -1 Then
            selectString &= " where appointment_id = " & appointmentID
        Else
            If patientId <> -1 Then
                selectString &= " where patient_id = " & patientId
            End If
        End If

        Dim dbhandler As HWSCommon.IDBHandler

        Dim mDT As DataTable

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            mDT = dbhandler.getDataTable(selectString)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentByID " & exp.Message)
            Throw exp
        End Try

        Return mDT

    End Function

    ''' <summary>
    ''' Lists the appointments on fDate that start after ftime, are flagged as able to come earlier,
    ''' and have a patient. Errors are only traced, so the result may be empty or hold only the rows
    ''' read before the failure. The result is a VB Collection, indexed from 1.
    ''' </summary>
    Public Shared Function getAppointmentsEarlier(ByVal fDate As Date, ByVal ftime As Date) As Collection

        Dim mColl As New Collection
        Dim mAppointment As Appointment
        Dim selectcmd As String
        ' t keeps ftime's date but takes the current clock time. When fDate is today or earlier
        ' and ftime is before the clock, ftime is raised to now, so slots that have already passed
        ' are not returned. Example: fDate today, ftime 09:00 and clock 10:15 give
        ' appointment_for_time_from > 10:15; for a future fDate, ftime stays at 09:00.
        Dim t As Date = New Date(ftime.Year, ftime.Month, ftime.Day, Now.Hour, Now.Minute, Now.Second)
        If ftime < t Then
            If fDate.Date <= Today.Date Then
                ftime = t
            End If
        End If
        selectcmd = "select * from appointment where appointment_for_date = " & DateToDB(fDate) & " and appointment_for_time_from >" & TimeToDB(ftime) & " and APPOINTMENT_CAN_COME_EARLIER = '1' and patient_id is not null"
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("appointment_id"), Integer))
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                mColl.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentsEarlier " & exp.Message)
        End Try


        Return mColl

    End Function

    ''' <summary>
    ''' Filters on the end time, not the start: an appointment on mDate is returned when it ends
    ''' inside the inclusive window from mTimeFrom to mTimeTo. Example: with a 09:00 to 10:00
    ''' window, 08:45 to 09:15 is returned but 09:30 to 10:30 is not. gpID -1 means every staff
    ''' member. Errors are only traced.
    ''' </summary>
    Public Shared Function getAppointmnetsByDateTimeStaff(ByVal mDate As Date, ByVal mTimeFrom As Date, ByVal mTimeTo As Date, Optional ByVal gpID As Integer = -1) As Collection

        Dim mColl As New Collection
        Dim mAppointment As Appointment
        Dim selectcmd As String
        If gpID = -1 Then
            selectcmd = "select * from appointment where appointment_for_date = " & DateToDB(mDate) & " and appointment_for_time_to>=" & TimeToDB(mTimeFrom) & " and appointment_for_time_to<=" & TimeToDB(mTimeTo)
        Else
            selectcmd = "select * from appointment where appointment_for_date = " & DateToDB(mDate) & " and appointment_for_time_to>=" & TimeToDB(mTimeFrom) & " and appointment_for_time_to<=" & TimeToDB(mTimeTo) & " and staff_id =" & gpID
        End If
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("appointment_id"), Integer))
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                mColl.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentsByDateTime " & exp.Message)
        End Try


        Return mColl

    End Function

    ''' <summary>
    ''' Answers whether the staff member has any appointment from fromDate to toDate inclusive.
    ''' foundRec becomes True once any row is read. A query failure is traced and reported as False,
    ''' the same answer as having no appointments.
    ''' </summary>
    Public Shared Function presentApptsByDTDocID(ByVal s_id As Integer, ByVal fromDate As Date, ByVal toDate As Date) As Boolean

        Dim foundRec As Boolean = False
        Dim selectcmd As String
        selectcmd = "select * from appointment where appointment_for_date >= " & DateToDB(fromDate) & " and appointment_for_date <=" & DateToDB(toDate) & " and staff_id = " & s_id

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                foundRec = True
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getApptsByDTDocID " & exp.Message)
        End Try

        Return foundRec

    End Function
    ''' <summary>
    ''' Table form of presentApptsByDTDocID, returning the matching rows themselves. On failure mDT
    ''' is never assigned, so Nothing comes back instead of an empty table.
    ''' </summary>
    Public Shared Function presentApptsByDTDocIDDT(ByVal s_id As Integer, ByVal fromDate As Date, ByVal toDate As Date) As DataTable

        Dim foundRec As Boolean = False
        Dim selectcmd As String
        Dim mDT As DataTable

        selectcmd = "select * from appointment where appointment_for_date >= " & DateToDB(fromDate) & " and appointment_for_date <=" & DateToDB(toDate) & " and staff_id = " & s_id

        Dim dbhandler As HWSCommon.IDBHandler
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            mDT = dbhandler.getDataTable(selectcmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getApptsByDTDocID " & exp.Message)
        End Try

        Return mDT

    End Function

    ''' <summary>
    ''' Loads the appointments in a DateRange, inclusive at both ends, from appointmentsview rather
    ''' than the base table. setAppointmentDetails is called with hasPatDue True, so the view must
    ''' also supply PATIENT_AMOUNT_DUE, PATIENT_IS_OBSTETRIC, APPOINTMENT_PATIENT_BILL_TYPE and
    ''' APPOINTMENT_P_BILL_AG_CODE. Failures are traced and rethrown as a new Exception with the
    ''' original message.
    ''' </summary>
    Public Shared Function getAppointmnetsByDateTime(ByVal mDate As DateRange, ByVal mTimeFrom As Date, ByVal mTimeTo As Date, Optional ByVal gpID As Integer = -1, Optional ByVal selectedId As Integer = -1, Optional ByVal data As returndata = Nothing) As Collection

        Dim mColl As New Collection
        Dim mAppointment As Appointment
        Dim selectcmd As String
        If gpID = -1 Then
            selectcmd = "select * from appointmentsview where appointment_for_date >= " & DateToDB(mDate.Start) & " and appointment_for_date <= " & DateToDB(mDate.End)
        Else
            selectcmd = "select * from appointmentsview where appointment_for_date >= " & DateToDB(mDate.Start) & " and appointment_for_date <= " & DateToDB(mDate.End) & " and staff_id =" & gpID
        End If

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("appointment_id"), Integer))

                ' When the row's id equals selectedId and a returndata holder was passed,
                ' data.Data receives this Appointment before its fields are filled. A selectedId
                ' of zero or less never matches.
                If selectedId > 0 AndAlso mAppointment.ID = selectedId Then
                    If data IsNot Nothing Then
                        data.Data = mAppointment
                    End If
                End If

                setAppointmentDetails(reader, mAppointment, True)
                mAppointment.clearDirty()

                mColl.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getAppointmentByDateTime " & exp.Message)
            Throw New Exception(exp.Message)
        End Try


        Return mColl

    End Function

    ''' <summary>
    ''' Persists an appointment: a new one through appointment_insert, an existing dirty one through
    ''' appointment_update, and a clean existing one causes no database call. Nothing, or an
    ''' appointment whose IsValid is False, returns at once without writing. A handler passed in
    ''' hdlr is used as given and never freed here, so its lifetime stays with the caller; without
    ''' one, the method takes and frees its own. The declared result is Object and no value is
    ''' returned.
    ''' </summary>
    Public Shared Function saveAppointment(ByRef mAppointment As Appointment, Optional ByVal InvItems As Boolean = False, Optional ByVal hdlr As IDBHandler = Nothing)

        Dim insertcmd As String
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Dim oSex As New Sex
        Dim asenc As New System.Text.ASCIIEncoding
        Dim updateCmd As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim mustFreeHandler As Boolean

        If mAppointment Is Nothing Then Exit Function
        If Not mAppointment.IsValid Then Exit Function

        mustFreeHandler = (hdlr Is Nothing)

        ' oSex converts PatientSex into its stored code. Unknown is written as SQL null, and
        ' setAppointmentDetails reverses the conversion with Sex.SetFromDB when loading.
        oSex.Sex = mAppointment.PatientSex

        If mAppointment.IsNew Then
            ' The arguments are positional and must follow the parameter order of
            ' appointment_insert exactly. The insert list has no Room, CanComeEarlier or
            ' LastUpdated; the update sends all three.
            insertcmd = "select * from appointment_insert("
            insertcmd = insertcmd & mAppointment.StaffID
            insertcmd = insertcmd & "," & mAppointment.MadeByID
            ' PatientID -1 is written as null. This is the inverse of setAppointmentDetails, which
            ' loads a null patient_id as -1, so an appointment without a patient survives a save
            ' and reload unchanged.
            If mAppointment.PatientID = -1 Then
                insertcmd = insertcmd & ",null"
            Else
                insertcmd = insertcmd & "," & mAppointment.PatientID
            End If
            insertcmd = insertcmd & "," & DateToDB(mAppointment.ForDate)
            insertcmd = insertcmd & "," & TimeToDB(mAppointment.ForTime)
            insertcmd = insertcmd & "," & TimeToDB(mAppointment.ToTime)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.Procedure, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.Status.ToString(), False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.AppFor, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.Title, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.LastName, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.FirstName, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.MiddleInitial, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorCode, False, True, True)
            insertcmd = insertcmd & "," & TimeToDB(mAppointment.ArrivalTime)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.AppointmentClass, False, True, True)
            insertcmd = insertcmd & "," & BoolToDB(mAppointment.AppointmentArchived)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorTitle, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorLastName, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorFirstName, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorMI, False, True, True)
            insertcmd = insertcmd & "," & BoolToDB(mAppointment.AppointmentIsRecall)
            insertcmd = insertcmd & "," & BoolToDB(mAppointment.InUse)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.Subject, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.Importance, False, True, True)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.Prescribed, False, True, True)
            If oSex.Sex = Enumerations.ESex.Unknown Then
                insertcmd = insertcmd & ",null"
            Else
                insertcmd = insertcmd & "," & StringToDB(oSex.ToDBString(), False, True, True)
            End If
            insertcmd = insertcmd & "," & StringToDB(mAppointment.PrefName, False, True, True)
            insertcmd = insertcmd & "," & IntToDB(mAppointment.PatientNumber)
            insertcmd = insertcmd & "," & BoolToDB(mAppointment.AppointmentShouldBeRecall)
            insertcmd = insertcmd & "," & IntToDB(mAppointment.TypeID)
            insertcmd = insertcmd & "," & StringToDB(mAppointment.TypeName, False, True, True)
            insertcmd = insertcmd & ")"

            Try

                If mustFreeHandler Then
                    dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
                Else
                    dbhandler = hdlr
                End If
                reader = dbhandler.executeQry(insertcmd)
                ' The procedure returns the new id, the made date and time set on the server, and
                ' a timestamp. clearNew and clearDirty then send the next save down the update
                ' path. If no row comes back, the object stays new and the next save inserts
                ' again.
                If reader.Read Then
                    mAppointment.setID(CType(reader.Item("INSERT_ID"), Integer))
                    mAppointment.MadeDate = DBToDate(reader.Item("V_MADEDATE"))
                    mAppointment.MadeTime = DBToTime(reader.Item("V_MADETIME"))
                    ' LastUpdated is kept so that the update path can send it back as the last
                    ' argument to appointment_update.
                    mAppointment.LastUpdated = CType(reader.Item("VTIMESTAMP"), DateTime?)
                    mAppointment.clearNew()
                    mAppointment.clearDirty()
                End If
                If mustFreeHandler Then
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                End If
            Catch ex As Exception
                If mustFreeHandler Then
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                End If
                Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: SaveAppointment " & ex.Message)
                Throw New Exception(ex.Message)
            End Try

        Else
            ' Existing appointments are written only when dirty. Loaders call clearDirty, so an
            ' untouched loaded appointment is skipped.
            If mAppointment.IsDirty Then

                Try

                    If mustFreeHandler Then
                        dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
                    Else
                        dbhandler = hdlr
                    End If

                    ' ajust data using business rule
                    AppointmentRules.Update(mAppointment, dbhandler)

                    ' AppointmentRules.Update has already run on the same handler, so any field it
                    ' changed is what gets written here. Any exception it raised goes to the same
                    ' catch below, where messages starting with 'Sorry' or containing 'earlier
                    ' than today' lead to a reload instead of a write.
                    insertcmd = "select * from appointment_update("
                    insertcmd = insertcmd & mAppointment.ID
                    insertcmd = insertcmd & "," & mAppointment.StaffID
                    insertcmd = insertcmd & "," & mAppointment.MadeByID
                    If mAppointment.PatientID = -1 Then
                        insertcmd = insertcmd & ",null"
                    Else
                        insertcmd = insertcmd & "," & mAppointment.PatientID
                    End If
                    insertcmd = insertcmd & "," & DateToDB(mAppointment.ForDate)
                    insertcmd = insertcmd & "," & TimeToDB(mAppointment.ForTime)
                    insertcmd = insertcmd & "," & TimeToDB(mAppointment.ToTime)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.Procedure, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.Status.ToString(), False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.AppFor, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.Title, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.LastName, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.FirstName, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.MiddleInitial, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorCode, False, True, True)

                    insertcmd = insertcmd & "," & TimeToDB(mAppointment.ArrivalTime)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.AppointmentClass, False, True, True)
                    insertcmd = insertcmd & "," & BoolToDB(mAppointment.AppointmentArchived)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorTitle, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorLastName, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorFirstName, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.DoctorMI, False, True, True)
                    insertcmd = insertcmd & "," & BoolToDB(mAppointment.AppointmentIsRecall)
                    insertcmd = insertcmd & "," & BoolToDB(mAppointment.InUse)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.Subject, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.Importance, False, True, True)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.Prescribed, False, True, True)
                    If oSex.Sex = Enumerations.ESex.Unknown Then
                        insertcmd = insertcmd & ",null"
                    Else
                        insertcmd = insertcmd & "," & StringToDB(oSex.ToDBString(), False, True, True)
                    End If
                    insertcmd = insertcmd & "," & IntToDB(mAppointment.Room)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.PrefName, False, True, True)
                    insertcmd = insertcmd & "," & BoolToDB(mAppointment.CanComeEarlier)
                    insertcmd = insertcmd & "," & IntToDB(mAppointment.PatientNumber)
                    insertcmd = insertcmd & "," & BoolToDB(mAppointment.AppointmentShouldBeRecall)
                    insertcmd = insertcmd & "," & IntToDB(mAppointment.TypeID)
                    insertcmd = insertcmd & "," & StringToDB(mAppointment.TypeName, False, True, True)
                    ' The timestamp kept from the last load or insert is sent as the final
                    ' argument, and the SUCCESS column returned by the procedure decides the
                    ' outcome.
                    insertcmd = insertcmd & "," & FBDBFunction.TimestampNullToDB(mAppointment.LastUpdated)
                    insertcmd = insertcmd & ")"

                    updateCmd = CType(dbhandler.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)
                    updateCmd.CommandText = insertcmd
                    updateCmd.CommandType = CommandType.Text

                    ' The command text goes through executeQry; the single returned row carries
                    ' SUCCESS and, on success, the new VTIMESTAMP.
                    reader = dbhandler.executeQry(insertcmd)
                    If reader.Read Then
                        ' A SUCCESS value other than 1 raises 'Appointment modified'. That message
                        ' neither starts with 'Sorry' nor contains 'earlier than today', so the
                        ' catch below traces it and rethrows it. The object then keeps its unsaved
                        ' edits and its old LastUpdated.
                        If reader.Item("SUCCESS") = 1 Then
                            mAppointment.LastUpdated = CType(reader.Item("VTIMESTAMP"), DateTime?)
                        Else
                            Throw New System.Exception("Appointment modified")
                        End If
                    End If

                    ' clearDirty also runs when the reader returned no row, so an update that
                    ' produced no result row still counts as saved.
                    mAppointment.clearDirty()
                    If mustFreeHandler Then
                        DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                    End If
                Catch ex As Exception
                    If mustFreeHandler Then
                        DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                    End If
                    Try

                        ' Messages are matched by text. 'Sorry' at the start reloads the
                        ' appointment and throws 'BILLED'; 'earlier than today' anywhere in the
                        ' message reloads and throws 'DAYOLD'. The handler is already back in the
                        ' pool, and refreshAppointment takes its own, replaces the local edits
                        ' with the stored row and then throws. The inner catch passes that
                        ' exception on, so callers see only the short code.
                        If ex.Message.StartsWith("Sorry") Then
                            refreshAppointment(mAppointment, "BILLED")
                        ElseIf ex.Message.IndexOf("earlier than today") >= 0 Then
                            refreshAppointment(mAppointment, "DAYOLD")
                        Else
                            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmwntFactory Method: SaveAppointment " & ex.Message)
                            Throw ex
                        End If
                    Catch exp As Exception
                        Throw exp
                    End Try

                End Try

            End If
        End If

    End Function
    ''' <summary>
    ''' Rewrites the inventory used by an appointment. DELETE_INVENTORY_USED clears the stored rows
    ''' for mAppointment.ID, then each item whose InvID is not -1 is inserted through
    ''' INVENTORY_USED_INSERT and takes the id the procedure returns. Items with InvID -1 are
    ''' skipped and keep their previous InvUsedID. A failure frees the handler and is rethrown.
    ''' </summary>
    Public Shared Sub updateInvUsed(ByVal mAppointment As Appointment)
        Dim insertcmd As String

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Dim iCount As Integer
        Dim invUsedID As Integer
        Try
            insertcmd = "execute procedure DELETE_INVENTORY_USED(" & CStr(mAppointment.ID) & ")"
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(insertcmd)
            invUsedID = -1
            If mAppointment.InventoryUsedItems.Count > 0 Then
                For iCount = 0 To mAppointment.InventoryUsedItems.Count - 1
                    If mAppointment.InventoryUsedItems.Item(iCount).InvID <> -1 Then
                        ' The first inserted item sends -1 as its id argument; each later item
                        ' sends the id returned for the previous inserted item, because invUsedID
                        ' is updated from every result. Example: if items A and B get ids 31 and
                        ' 32 back, they are sent with -1 and 31.
                        mAppointment.InventoryUsedItems.Item(iCount).InvUsedID = invUsedID
                        insertcmd = "SELECT * FROM INVENTORY_USED_INSERT ("
                        insertcmd = insertcmd & CStr(mAppointment.InventoryUsedItems.Item(iCount).InvUsedID) & ", "
                        insertcmd = insertcmd & CStr(mAppointment.InventoryUsedItems.Item(iCount).InvID) & ", "
                        ' The appointment id sent for each row comes from the item's own AppID,
                        ' while the delete used mAppointment.ID. Items must carry the owning
                        ' appointment's id for the new rows to belong to it.
                        insertcmd = insertcmd & CStr(mAppointment.InventoryUsedItems.Item(iCount).AppID) & ", "
                        insertcmd = insertcmd & CStr(mAppointment.InventoryUsedItems.Item(iCount).QTY) & ", "
                        insertcmd = insertcmd & StringToDB(mAppointment.InventoryUsedItems.Item(iCount).UsedByCode, False, True, True) & ", "
                        insertcmd = insertcmd & StringToDB(mAppointment.InventoryUsedItems.Item(iCount).Comments, False, True, True)
                        insertcmd = insertcmd & " )"
                        reader = dbhandler.executeQry(insertcmd)
                        Do While reader.Read
                            mAppointment.InventoryUsedItems.Item(iCount).InvUsedID = DBToInt(reader, 0)
                            invUsedID = mAppointment.InventoryUsedItems.Item(iCount).InvUsedID
                        Loop
                        reader.Close()
                    End If
                Next iCount
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Throw (exp)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads an appointment in place inside a BeginEdit session. A found row is copied in and
    ''' committed with EndEdit; a missing row or a failure ends with CancelEdit, and a failure also
    ''' shows 'Could not refresh appointment' through showExclamation. A non-empty msg is then
    ''' thrown as an exception. This is how saveAppointment and deleteAppointment turn a database
    ''' refusal into the codes BILLED, DAYOLD and MINOLD.
    ''' </summary>
    Public Shared Sub refreshAppointment(ByVal mAppointment As Appointment, Optional ByVal msg As String = Nothing)

        Dim selectcmd As String
        Dim gotone As Boolean = False

        mAppointment.BeginEdit()

        selectcmd = "Select * from appointment where appointment_id=" & mAppointment.ID

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)
            If reader.Read Then
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                gotone = True

            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            showExclamation("Could not refresh appointment")
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: refreshAppointment " & exp.Message)
        End Try

        If Not gotone Then
            mAppointment.CancelEdit()
        Else
            mAppointment.clearDirty()
            mAppointment.EndEdit()
        End If

        ' In VB, Nothing compares equal to the empty string, so the default msg of Nothing throws
        ' nothing. Any non-empty code, such as 'BILLED', is always thrown, even after a failed
        ' reload.
        If msg <> "" Then
            Throw New Exception(msg)
        End If


    End Sub

    ''' <summary>
    ''' Returns at most maxRec appointments for a patient dated from dt through dt plus days,
    ''' inclusive. The rows are ordered by date only, so the order within one day is not fixed. An
    ''' excludeId above zero leaves that appointment out. Example: days 7 covers dt and the seven
    ''' dates after it, eight dates in all.
    ''' </summary>
    Public Shared Function getFutureAppointmentsbyPatientID(ByVal id As Integer, ByVal dt As Date, ByVal maxRec As Integer, ByVal days As Integer, ByVal excludeId As Integer) As Appointments

        Dim mCol As New Appointments
        Dim mAppointment As Appointment
        Dim selectcmd As String

        selectcmd = "select first " & maxRec & " * from appointment where "
        selectcmd = selectcmd & "appointment.PATIENT_ID = "
        ' The slashes in the format are escaped so that they appear literally. Unescaped, .NET
        ' replaces '/' with the current culture's date separator, and the quoted literal would
        ' change with regional settings.
        selectcmd = selectcmd & id & " and appointment.APPOINTMENT_FOR_DATE >=  '" & dt.ToString("yyyy\/MM\/dd") & "'"
        selectcmd = selectcmd & " and appointment.APPOINTMENT_FOR_DATE <=  '" & dt.AddDays(days).ToString("yyyy\/MM\/dd") & "'"
        If excludeId > 0 Then
            selectcmd = selectcmd & " and appointment.appointment_id <> " & excludeId
        End If
        selectcmd = selectcmd & " order by appointment.APPOINTMENT_FOR_DATE "

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("appointment_id"), Integer))
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                mCol.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getFutureAppointmentsbyPatientID " & exp.Message)
            Throw exp
        End Try

        Return mCol

    End Function

    ''' <summary>
    ''' Returns past and current appointments for a patient, up to the server's date, newest id
    ''' first. With setInv True, each row also calls addInvUsedItems, which takes a second pooled
    ''' handler and runs another query while this reader is still open, plus one inventory lookup
    ''' per used item.
    ''' </summary>
    Public Shared Function getAppointmentsbyPatientID(ByVal id As Integer, Optional ByVal setInv As Boolean = False) As Appointments

        Dim mCol As New Appointments
        Dim mAppointment As Appointment
        Dim selectcmd As String

        selectcmd = "select * from appointment where "
        selectcmd = selectcmd & "appointment.PATIENT_ID = "
        selectcmd = selectcmd & id & " and appointment.APPOINTMENT_FOR_DATE <= " & _
                           "(select cast('today' as date) "
        selectcmd = selectcmd & " from rdb$database) "
        selectcmd = selectcmd & " order by appointment.APPOINTMENT_ID desc"

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("appointment_id"), Integer))
                setAppointmentDetails(reader, mAppointment, , setInv)
                mAppointment.clearDirty()
                mCol.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getPatientAppointmentHistory " & exp.Message)
            Throw exp
        End Try

        Return mCol

    End Function

    ''' <summary>
    ''' Uses the same filter and order as getAppointmentsbyPatientID but returns raw rows; failures
    ''' are traced and rethrown.
    ''' </summary>
    Public Shared Function getAppointmentsbyPatientIDDT(ByVal id As Integer, Optional ByVal setInv As Boolean = False) As DataTable

        Dim selectcmd As String

        selectcmd = "select * from appointment where "
        selectcmd = selectcmd & "appointment.PATIENT_ID = "
        selectcmd = selectcmd & id & " and appointment.APPOINTMENT_FOR_DATE <= " & _
                           "(select cast('today' as date) "
        selectcmd = selectcmd & " from rdb$database) "
        selectcmd = selectcmd & " order by appointment.APPOINTMENT_ID desc"

        Dim dbhandler As HWSCommon.IDBHandler

        Dim mDT As DataTable

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            mDT = dbhandler.getDataTable(selectcmd)

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getPatientAppointmentHistory " & exp.Message)
            Throw exp
        End Try

        Return mDT

    End Function

    ''' <summary>
    ''' Sums BILL_TOTAL for bills dated dt, for one doctor or, when isAdmin, for all doctors. SUM
    ''' over no rows gives null, which is skipped, so the collection holds one amount when bills
    ''' exist and is empty otherwise. Example: bills of 50 and 30 give a collection whose item 1 is
    ''' 80.
    ''' </summary>
    Public Shared Function getBills(ByVal id As Integer, ByVal dt As Date, Optional ByVal isAdmin As Boolean = False) As Collection

        Dim mCol As New Collection

        Dim selectcmd As String
        If Not isAdmin Then
            selectcmd = "select sum(bill.BILL_TOTAL) from bill where bill.BILL_DOCTOR_ID = " & id
            selectcmd = selectcmd & " and bill.BILL_DATE = " & DateToDB(dt)
        Else
            selectcmd = "select sum(bill.BILL_TOTAL) from bill "
            selectcmd = selectcmd & " where bill.BILL_DATE = " & DateToDB(dt)
        End If

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)
            While reader.Read()
                If Not IsDBNull(reader.Item(0)) Then
                    mCol.Add(reader.Item(0))
                End If
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

            Return mCol

        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getTodaysFinances " & exp.Message)
            Throw exp
        End Try

    End Function
    ''' <summary>
    ''' Returns four figures in a fixed order: bills dated today, payments dated today, bills dated
    ''' yesterday and payments dated yesterday. toDate is the day before fromDate, not a later
    ''' bound. Only payments whose PAYMENT_WRITTEN_OFF_AMOUNT is 0 are summed. Unlike getBills, null
    ''' sums are not skipped but go through DBToNum, so callers read positions 1 to 4 of the VB
    ''' Collection.
    ''' </summary>
    Public Shared Function getFinanceDetails(ByVal id As Integer, Optional ByVal isAdmin As Boolean = False) As Collection

        Dim mCol As New Collection

        Dim selectcmd As String
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Dim fromDate As Date = Today
        Dim toDate As Date = fromDate.AddDays(-1)
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            If isAdmin Then
                selectcmd = "select sum(bill.BILL_TOTAL) from bill where bill.BILL_DATE = " & DateToDB(fromDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

                selectcmd = "select sum(PAYMENT.PAYMENT_AMOUNT) from payment where PAYMENT_WRITTEN_OFF_AMOUNT = 0 and payment.PAYMENT_DATE = " & DateToDB(fromDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

                selectcmd = "select sum(bill.BILL_TOTAL) from bill where bill.BILL_DATE = " & DateToDB(toDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

                selectcmd = "select sum(PAYMENT.PAYMENT_AMOUNT) from payment where PAYMENT_WRITTEN_OFF_AMOUNT = 0 and payment.PAYMENT_DATE = " & DateToDB(toDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

            Else
                ' For a single doctor, each payment is linked to its bill by BILL_ID and filtered
                ' on BILL_DOCTOR_ID. A payment therefore counts toward the doctor on the bill it
                ' pays.
                selectcmd = "select sum(bill.BILL_TOTAL) from bill where bill.BILL_DOCTOR_ID = " & id & " and bill.BILL_DATE = " & DateToDB(fromDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

                selectcmd = "select sum(PAYMENT.PAYMENT_AMOUNT) from payment payment,BILL where payment.BILL_ID = BILL.BILL_ID and bill.BILL_DOCTOR_ID = " & id & "  and PAYMENT_WRITTEN_OFF_AMOUNT = 0 and payment.PAYMENT_DATE = " & DateToDB(fromDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

                selectcmd = "select sum(bill.BILL_TOTAL) from bill where bill.BILL_DOCTOR_ID = " & id & " and  bill.BILL_DATE = " & DateToDB(toDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While

                selectcmd = "select sum(PAYMENT.PAYMENT_AMOUNT) from payment payment,BILL where payment.BILL_ID = BILL.BILL_ID and bill.BILL_DOCTOR_ID = " & id & "  and PAYMENT_WRITTEN_OFF_AMOUNT = 0 and payment.PAYMENT_DATE = " & DateToDB(toDate)
                reader = dbhandler.executeQry(selectcmd)
                While reader.Read()
                    mCol.Add(DBToNum(reader(0)))
                End While


            End If

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

            Return mCol

        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getFinanceDetails " & exp.Message)
            Throw exp
        End Try

    End Function

    ''' <summary>
    ''' Sums the amounts of bill_pay rows whose payment is dated dt, joining payment on both
    ''' PAYMENT_ID and PAYMENT_SEQUENCE. Without isAdmin, only rows with the given
    ''' BILL_PAY_DOCTOR_ID count. As in getBills, a null sum leaves the collection empty.
    ''' </summary>
    Public Shared Function getReceipts(ByVal id As Integer, ByVal dt As Date, Optional ByVal isAdmin As Boolean = False) As Collection

        Dim mCol As New Collection

        Dim selectcmd As String
        If Not isAdmin Then
            selectcmd = "select sum(bill_pay.BILL_PAY_AMOUNT) from bill_pay,payment where "
            selectcmd = selectcmd & "bill_pay.PAYMENT_ID = payment.PAYMENT_ID and "
            selectcmd = selectcmd & "bill_pay.PAYMENT_SEQUENCE = Payment.PAYMENT_SEQUENCE "
            selectcmd = selectcmd & "and bill_pay.BILL_PAY_DOCTOR_ID = " & id & "  and payment.PAYMENT_DATE = " & DateToDB(dt)
        Else
            selectcmd = "select sum(bill_pay.BILL_PAY_AMOUNT) from bill_pay,payment where "
            selectcmd = selectcmd & "bill_pay.PAYMENT_ID = payment.PAYMENT_ID and "
            selectcmd = selectcmd & "bill_pay.PAYMENT_SEQUENCE = Payment.PAYMENT_SEQUENCE "
            selectcmd = selectcmd & " and payment.PAYMENT_DATE = " & DateToDB(dt)
        End If

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)
            While reader.Read()
                If Not IsDBNull(reader.Item(0)) Then
                    mCol.Add(reader.Item(0))
                End If
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Return mCol

        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getTodaysFinances " & exp.Message)
            Throw exp
        End Try

    End Function

    ''' <summary>
    ''' Returns up to four appointments for anyone in the same family as patient p_id, made on or
    ''' before the server's date, leaving out app_id and putting the newest id first. If p_id's
    ''' FAMILY_ID is null, the IN test never matches, and the result is empty even for the patient's
    ''' own appointments.
    ''' </summary>
    Public Shared Function getPatientAppointmentHistory(ByVal app_id As Integer, ByVal p_id As Integer) As Collection

        Dim mColl As New Collection
        Dim mAppointment As Appointment
        Dim selectcmd As String

        selectcmd = "select first 4 * from appointment where "
        selectcmd &= "appointment.PATIENT_ID in "
        selectcmd &= "(select patient_id from patient where patient.FAMILY_ID in "
        selectcmd &= "(select family_id from patient where patient.PATIENT_ID = " & p_id & " ))"
        selectcmd = selectcmd & " and appointment.APPOINTMENT_MADE_DATE <= " & _
                           "(select cast('today' as date) "
        selectcmd = selectcmd & " from rdb$database) and appointment.appointment_id <> " & app_id
        selectcmd = selectcmd & " order by appointment.APPOINTMENT_ID desc"

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()
                mAppointment = New Appointment(CType(reader.Item("appointment_id"), Integer))
                setAppointmentDetails(reader, mAppointment)
                mAppointment.clearDirty()
                mColl.Add(mAppointment)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: getPatientAppointmentHistory " & exp.Message)
            Throw exp
        End Try

        Return mColl

    End Function


    ''' <summary>
    ''' Copies one reader row onto an Appointment between BeginEdit and EndEdit. Columns are looked
    ''' up by name, so every query feeding this method must return all of them; a missing column
    ''' throws, and the caller's catch handles it. With hasPatDue the four patient billing columns
    ''' are read too, and the only caller passing True reads from appointmentsview; without it,
    ''' clearPatientAmtDue resets them. The row's id is not read here: callers set it through the
    ''' constructor or setID.
    ''' </summary>
    Private Shared Sub setAppointmentDetails(ByVal reader As IDataReader, _
                                             ByVal app As Appointment, Optional ByVal hasPatDue As Boolean = False, Optional ByVal setInv As Boolean = False)
        app.BeginEdit()

        app.MadeDate = DBToDate(reader.Item("appointment_made_date"))
        app.MadeTime = DBToTime(reader.Item("appointment_made_Time").ToString)
        app.ForDate = DBToDate(reader.Item("appointment_for_date"))
        app.ForTime = DBToTime(reader.Item("appointment_for_time_from").ToString)
        app.ToTime = DBToTime(reader.Item("appointment_for_time_to").ToString)

        app.Procedure = DBtoString(reader.Item("appointment_procedure").ToString)
        app.PrefName = DBtoString(Trim(reader.Item("appointment_patient_pref_name").ToString))
        ' sta_staff_id and staff_id go through CInt, so both must be non-null in every row loaded
        ' by this method.
        app.MadeByID = CInt(reader.Item("sta_staff_id"))
        app.StaffID = CInt(reader.Item("staff_id"))
        ' The status is stored upper-cased. The DNA check in deleteAppointment compares it with
        ' CompareMethod.Text, which ignores case either way.
        app.Status = UCase(DBtoString(reader.Item("Appointment_Status").ToString))

        app.Room = DBToInt(reader, "PRACTICE_ROOM_ID")
        app.AppFor = DBtoString(reader.Item("appointment_for").ToString)
        app.ArrivalTime = DBToTime(reader.Item("appointment_arrival_time").ToString)
        app.AppointmentClass = DBtoString(reader.Item("appointment_class").ToString)

        ' A null patient_id becomes -1, the value that saveAppointment writes back as null.
        If Not reader.IsDBNull(reader.GetOrdinal("patient_id")) Then
            app.PatientID = CType(reader.Item("patient_id"), Integer)
        Else
            app.PatientID = -1
        End If
        app.LastName = DBtoString(reader.Item("appointment_patient_Lname").ToString)
        app.FirstName = DBtoString(reader.Item("appointment_patient_fname").ToString)
        app.MiddleInitial = DBtoString(reader.Item("appointment_patient_mi").ToString)
        app.Title = DBtoString(reader.Item("appointment_patient_title").ToString)


        app.DoctorCode = DBtoString(reader.Item("appointment_doctor_code").ToString)
        app.DoctorTitle = DBtoString(reader.Item("appointment_doctor_title").ToString)
        app.DoctorLastName = DBtoString(reader.Item("appointment_doctor_lname").ToString)
        app.DoctorFirstName = DBtoString(reader.Item("appointment_doctor_fname").ToString)
        app.DoctorMI = DBtoString(reader.Item("appointment_doctor_mi").ToString)
        app.AppointmentArchived = DBToBool(reader.Item("appointment_archived").ToString)
        app.AppointmentIsRecall = DBToBool(reader.Item("appointment_is_recall").ToString)
        app.InUse = DBToBool(reader.Item("APPOINTMENT_IN_USE").ToString)
        app.Subject = DBtoString(reader.Item("appointment_subject").ToString)
        app.Importance = DBtoString(reader.Item("appointment_importance").ToString)
        app.Prescribed = DBtoString(reader.Item("appointment_prescribed").ToString)

        Dim oSex As New Sex
        oSex.SetFromDB(reader.Item("appointment_patient_sex").ToString)
        app.PatientSex = oSex.Sex

        ' Val reads the leading number of the text and gives 0 for an empty string, so a null
        ' count column loads as 0. For example, '3' loads as 3.
        app.NumOfBills = CInt(Val(reader.Item("APPOINTMENT_NO_BILLS").ToString()))
        app.NumOfSMS = CInt(Val(reader.Item("APPOINTMENT_NO_SMSS").ToString()))
        app.NotesBlob = DBtoString(reader.Item("Appointment_Notes_Blob").ToString)

        If hasPatDue Then
            app.setPatientAmtDue(DBToSng(reader, "PATIENT_AMOUNT_DUE"))
            app.setPatientIsObstetric(DBToBool(reader("PATIENT_IS_OBSTETRIC")))
            app.PatientBillType = DBtoString(reader.Item("APPOINTMENT_PATIENT_BILL_TYPE"))
            app.PatientAgrencyCode = DBtoString(reader.Item("APPOINTMENT_P_BILL_AG_CODE"))
        Else
            app.clearPatientAmtDue()
        End If

        app.hasInventory = DBtoString(reader.Item("APPOINTMENT_HAS_INVENTORY").ToString)
        app.CanComeEarlier = DBToBool(reader.Item("APPOINTMENT_CAN_COME_EARLIER").ToString)
        app.TypeID = DBToInt(reader.Item("APPOINTMENTTYPE_ID").ToString)
        app.TypeName = DBtoString(reader.Item("APPOINTMENTTYPE_NAME").ToString)
        app.PatientNumber = DBToInt(reader, "APPOINTMENT_PATIENT_NUMBER")

        app.Message = DBtoString(reader("APPOINTMENT_MESSAGE"))

        app.AppointmentShouldBeRecall = DBToBool(reader("APPOINTMENT_SHOULDBERECALL"))
        app.LastUpdated = FBDBFunction.DBToNullTimestamp(reader("APPOINTMENT_UPDATED"))

        ' Loading inventory runs a separate query on its own handler. getAppointmentsbyPatientID
        ' is the only loader in this class that can ask for it.
        If setInv Then
            addInvUsedItems(app)
        End If

        ' setText runs only after every field, including the inventory items, has been assigned,
        ' and EndEdit comes last.
        app.setText()

        app.EndEdit()

    End Sub
    ''' <summary>
    ''' Replaces a.InventoryUsedItems with a fresh collection read from inventory_used. An
    ''' appointment that is Nothing or has an id of 0 or less returns without a query, since it has
    ''' no stored rows. The handler is freed in Finally on both paths, so the catch only traces and
    ''' rethrows.
    ''' </summary>
    Public Shared Sub addInvUsedItems(ByRef a As Appointment)
        Dim selectcmd As String

        If a Is Nothing Then Exit Sub
        If a.ID <= 0 Then Exit Sub

        'find the items used for the appointment
        selectcmd = "select * from inventory_used where "
        selectcmd = selectcmd & "APPOINTMENT_ID =" & DBFunction.IntToDB(a.ID)

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(selectcmd)
            a.InventoryUsedItems = addInvUsedCollection(reader)
            reader.Close()
        Catch exp As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "In AppointmentFactory:addInvUsedItems: " + exp.Message)
            Throw exp
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one InventoryUsedItem per row between BeginEdit and EndEdit. Code and RetailPrice
    ''' come from InventoryDBLayer.getInventoryById, one extra lookup per row, so n used items cost
    ''' n further queries. Errors are traced and rethrown, and the caller closes the reader after a
    ''' successful return.
    ''' </summary>
    Private Shared Function addInvUsedCollection(ByVal reader As IDataReader) As InventoryUsedItems
        Dim invUsed As InventoryUsedItem
        Dim invUsedColl As New InventoryUsedItems(-1, -1)

        Try
            While reader.Read

                invUsed = New InventoryUsedItem

                invUsed.BeginEdit()

                invUsed.InvUsedID = CInt(DBToInt(reader, "INVENTORY_USED_ID"))

                invUsed.setInvID(CInt(DBToInt(reader, "INVENTORY_ID")))
                Dim inv As Inventory = InventoryDBLayer.getInventoryById(invUsed.InvID)
                invUsed.Code = inv.Code
                invUsed.RetailPrice = inv.RetailPrice

                invUsed.setAppID(CInt(DBToInt(reader, "APPOINTMENT_ID")))
                invUsed.QTY = CInt(DBToInt(reader, "INVENTORY_USED_QTY"))
                invUsed.UsedByCode = DBtoString(reader.Item("INVENTORY_USED_BY_CODE").ToString)
                invUsed.Comments = DBtoString(reader.Item("INVENTORY_USED_COMMENTS").ToString)

                invUsed.EndEdit()

                invUsedColl.Add(invUsed)

            End While
        Catch exp As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "In AppointmentFactory:addInvUsedCollection: " + exp.Message)
            Throw exp
        End Try

        Return invUsedColl

    End Function

    Public Shared Function createNewAppointment() As Appointment

        Return New Appointment

    End Function

    ''' <summary>
    ''' Deletes by id on a handler that the caller owns and that is never freed here, and
    ''' AppointmentRules is not consulted. When Status matches the DNA status name, ignoring case,
    ''' UpdateDNACount is then called for PatientId with False. That happens only if the delete
    ''' command did not throw.
    ''' </summary>
    Public Shared Sub deleteAppointment(ByVal ID As Integer, ByVal Status As String, ByVal PatientId As Integer, ByVal hdlr As IDBHandler)

        Dim selectcmd As String
        Try
            selectcmd = "execute procedure appointment_delete(" & ID & ")"
            hdlr.executeCmd(selectcmd)
            If StrComp(Status, AppointmentStatuss.getInstance.DNAPatientStatus.Name, CompareMethod.Text) = 0 Then
                PatientDBLayer.UpdateDNACount(PatientId, False)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Deletes a stored appointment, or cancels it instead when AppointmentRules.Delete refuses
    ''' with a message containing 'Cancel'. An appointment that IsNew is ignored. The rules run
    ''' first on the handler taken here. Refusals starting with 'Sorry' or containing 'earlier than
    ''' today' reload the appointment and throw BILLED or DAYOLD, and other errors are rethrown. A
    ''' successful delete of a DNA appointment also updates the patient's DNA count.
    ''' </summary>
    Public Shared Sub deleteAppointment(ByVal mAppointment As Appointment)
        Dim dbhandler As HWSCommon.IDBHandler
        Dim selectcmd As String
        Dim iscancelled As Boolean
        Dim failed As Boolean
        Dim delok As Boolean
        If Not mAppointment.IsNew Then 'can ony delete one thats in the database
            iscancelled = False
            failed = False   'appointment table not deleted
            delok = False 'appointment table deleted
            Try
                dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

                ' ajust data using business rule
                AppointmentRules.Delete(mAppointment, dbhandler)

            Catch exp As Exception
                failed = True ' at least something failed so dont try to do other deletes

                ' The tests run in this order, so a message that starts with 'Sorry' and also
                ' contains 'Cancel' takes the BILLED path. refreshAppointment always ends in an
                ' exception here because msg is non-empty, so neither the delete step nor the
                ' cancel step is reached on these paths.
                If exp.Message.StartsWith("Sorry") Then
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                    refreshAppointment(mAppointment, "BILLED")
                ElseIf exp.Message.IndexOf("earlier than today") >= 0 Then
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                    refreshAppointment(mAppointment, "DAYOLD")
                ElseIf exp.Message.IndexOf("Cancel") >= 0 Then
                    iscancelled = True
                    failed = False 'something failed but dont prevent cancel

                Else
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                    Throw New Exception(exp.Message)
                End If
            End Try
            ' Errors from the cancel command are not rethrown. The handler is freed and the
            ' method carries on, so even a failed cancel still reloads and raises "MINOLD". A
            ' failed delete command is rethrown.
            Try
                If Not iscancelled Then
                    If Not failed Then
                        selectcmd = "execute procedure appointment_delete(" & mAppointment.ID & ")"
                        dbhandler.executeCmd(selectcmd)
                        delok = True
                    End If
                Else
                    selectcmd = "execute procedure appointment_cancel(" & mAppointment.ID & ")"
                    dbhandler.executeCmd(selectcmd)
                End If
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

                ' The DNA count changes only after appointment_delete has succeeded, and the check
                ' uses the in-memory Status rather than a fresh read.
                If delok Then ' dont change whatever state it was if deletefailed
                    If StrComp(mAppointment.Status, AppointmentStatuss.getInstance.DNAPatientStatus.Name, CompareMethod.Text) = 0 Then
                        PatientDBLayer.UpdateDNACount(mAppointment.PatientID, False)
                    End If
                End If

            Catch exp As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
                If Not iscancelled AndAlso Not delok Then
                    Throw New Exception(exp.Message)
                End If
            End Try

            If iscancelled Then
                ' A cancel that succeeds also ends in an exception: refreshAppointment reloads the
                ' cancelled row and then throws 'MINOLD'. Callers must treat that code as a
                ' completed outcome, not only as an error.
                refreshAppointment(mAppointment, "MINOLD")

            End If
        End If
    End Sub

    Public Shared Sub updateNotes(ByVal mAppointment As Appointment)
        Dim updateCmd As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim insertcmd As String
        Dim mustFreeHandler As Boolean = False

        insertcmd = "execute procedure appointment_notes_update(" & _
                        mAppointment.ID & "," & _
                        StringToDB(mAppointment.Subject, False, True, True) & "," & _
                        StringToDB(mAppointment.Importance, False, True, True) & "," & _
                        StringToDB(mAppointment.Prescribed, False, True, True) & ", @NOTESBLOB," & _
                        BoolToDB(mAppointment.hasNotes) & ")"

        Dim asenc As New System.Text.ASCIIEncoding

        Dim dbhandler As HWSCommon.IDBHandler
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            updateCmd = CType(dbhandler.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)
            updateCmd.CommandText = insertcmd
            updateCmd.CommandType = CommandType.Text

            If Trim(mAppointment.NotesBlob) = "" Then
                updateCmd.Parameters.Add("@NOTESBLOB", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = Nothing
            Else
                updateCmd.Parameters.Add("@NOTESBLOB", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = asenc.GetBytes(mAppointment.NotesBlob)
            End If

            ' executeCmd receives the prepared command object, not a string, so the blob parameter
            ' is sent with it.
            dbhandler.executeCmd(updateCmd)

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: refreshAppointment " & exp.Message)
            Throw exp
        End Try

    End Sub

#Region "ISearchableObject Members"

    ''' <summary>
    ''' Describes the primary key to the search framework as one numeric APPOINTMENT_ID field with
    ''' an empty header. GetMandatoryFields starts from this list.
    ''' </summary>
    Private Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim mFields As Fields = New Fields()
        Dim mField As Field

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_ID"
        mField.DefaultHeaderName = ""
        mField.FieldType = FieldType.Number
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_ID"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        Return mFields

    End Function

    ''' <summary>
    ''' Describes the appointment columns users can search on, with display and header names. When
    ''' getChildren is True, it adds six child relations to other searchable objects. Plain columns
    ''' carry this class's TableName. Child entries leave DBFieldName empty and give the related
    ''' table, the join columns on each side, whether the link is one-to-one or one-to-many, and the
    ''' related searchable object.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSearchableFields
        Dim mFields As Fields = New Fields()
        Dim mField As Field

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_FOR_DATE"
        mField.DefaultHeaderName = "Date"
        mField.DisplayName = "Date"
        mField.FieldType = FieldType.Datetime
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_FOR_DATE"
        mField.XmlTableName = TableName

        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_FOR_TIME_FROM"
        mField.DefaultHeaderName = "From"
        mField.DisplayName = "Time From"
        mField.FieldType = FieldType.Time
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_FOR_TIME_FROM"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_FOR_TIME_TO"
        mField.DefaultHeaderName = "To"
        mField.DisplayName = "To"
        mField.FieldType = FieldType.Time
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_FOR_TIME_TO"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_MADE_DATE"
        mField.DisplayName = "Made Date"
        mField.DefaultHeaderName = "Made Date"
        mField.FieldType = FieldType.Datetime
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_MADE_DATE"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_MADE_TIME"
        mField.DisplayName = "Made Time"
        mField.DefaultHeaderName = "Made Time"
        mField.FieldType = FieldType.Time
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_MADE_TIME"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_PROCEDURE"
        mField.DisplayName = "Procedure"
        mField.DefaultHeaderName = "Procedure"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_PROCEDURE"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_STATUS"
        mField.DisplayName = "Status"
        mField.DefaultHeaderName = "Status"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_STATUS"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_FOR"
        mField.DisplayName = "For"
        mField.DefaultHeaderName = "For"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_FOR"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_PATIENT_NUMBER"
        mField.DisplayName = "Patient Number"
        mField.DefaultHeaderName = "Patient Number"
        mField.FieldType = FieldType.Number
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_PATIENT_NUMBER"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_PATIENT_TITLE"
        mField.DisplayName = "Patient Title"
        mField.DefaultHeaderName = "Patient Title"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_PATIENT_TITLE"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_PATIENT_LNAME"
        mField.DisplayName = "Patient Last Name"
        mField.DefaultHeaderName = "Patient Last Name"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_PATIENT_LNAME"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_PATIENT_FNAME"
        mField.DisplayName = "Patient First Name"
        mField.DefaultHeaderName = "Patient First Name"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_PATIENT_FNAME"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_DOCTOR_CODE"
        mField.DisplayName = "Doctor Code"
        mField.DefaultHeaderName = "Doctor Code"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_DOCTOR_CODE"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_DOCTOR_TITLE"
        mField.DisplayName = "Doctor Title"
        mField.DefaultHeaderName = "Doctor Title"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_DOCTOR_TITLE"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_DOCTOR_LNAME"
        mField.DisplayName = "Doctor Last Name"
        mField.DefaultHeaderName = "Doctor Last Name"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_DOCTOR_LNAME"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_DOCTOR_FNAME"
        mField.DisplayName = "Doctor First Name"
        mField.DefaultHeaderName = "Doctor First Name"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_DOCTOR_FNAME"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_DOCTOR_MI"
        mField.DisplayName = "Doctor MI"
        mField.DefaultHeaderName = "Doctor MI"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_DOCTOR_MI"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_IS_RECALL"
        mField.DisplayName = "Is Recall"
        mField.DefaultHeaderName = "Is Recall"
        mField.FieldType = FieldType.Boolean
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_IS_RECALL"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_MESSAGE"
        mField.DisplayName = "Message"
        mField.DefaultHeaderName = "Message"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_MESSAGE"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENTTYPE_NAME"
        mField.DisplayName = "Type Name"
        mField.DefaultHeaderName = "Type Name"
        mField.FieldType = FieldType.String
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENTTYPE_NAME"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "APPOINTMENT_NO_BILLS"
        mField.DisplayName = "No. Of Bills"
        mField.DefaultHeaderName = "No. Of Bills"
        mField.FieldType = FieldType.Number
        mField.TableName = Me.TableName
        mField.XmlName = "APPOINTMENT_NO_BILLS"
        mField.XmlTableName = TableName
        mFields.Add(mField)

        ' Each child gets its related searchable description by creating an instance of that class
        ' and calling getSearchableObject. Passing getChildren False avoids creating those
        ' objects.
        If getChildren Then
            mField = New Field()
            mField.DBFieldName = ""      'patientname
            mField.DefaultHeaderName = ""
            mField.DisplayName = "Patient"
            mField.FieldType = FieldType.Child
            mField.SubItemType = SubItemType.OneToOne
            mField.TableName = "PATIENT"
            mField.RelationName = "PATIENT"
            mField.XmlName = "PATIENT"
            mField.XmlTableName = Me.TableName
            mField.MyJoinFields = New String() {"patient_id"}
            mField.RelJoinFields = New String() {"patient_id"}
            mField.SearchableObject = (New Patient).getSearchableObject(GetType(Patient))
            mFields.Add(mField)

            mField = New Field()
            mField.DBFieldName = ""
            mField.DefaultHeaderName = ""
            mField.DisplayName = "Bill"
            mField.RelationName = "BILL"
            mField.FieldType = FieldType.Child
            mField.SubItemType = SubItemType.OneToMany
            mField.TableName = "BILL"
            mField.XmlName = "BILL"
            mField.XmlTableName = Me.TableName
            mField.MyJoinFields = New String() {"appointment_id"}
            mField.RelJoinFields = New String() {"appointment_id"}
            mField.SearchableObject = (New Voucher).getSearchableObject(GetType(Voucher))
            mFields.Add(mField)

            mField = New Field()
            mField.DBFieldName = ""
            mField.DefaultHeaderName = ""
            mField.DisplayName = "Doctor"
            mField.RelationName = "Doctor"
            mField.FieldType = FieldType.Child
            mField.SubItemType = SubItemType.OneToOne
            mField.TableName = "STAFF"
            mField.XmlName = "STAFF"
            mField.XmlTableName = Me.TableName
            mField.MyJoinFields = New String() {"staff_id"}
            mField.RelJoinFields = New String() {"staff_id"}
            mField.SearchableObject = (New Staff).getSearchableObject(GetType(Staff))
            mFields.Add(mField)

            ' Two relations point at STAFF, and RelationName and XmlName tell them apart. The
            ' doctor joins on staff_id, while the made-by staff joins the appointment's
            ' sta_staff_id to STAFF.staff_id.
            mField = New Field()
            mField.DBFieldName = ""
            mField.DefaultHeaderName = ""
            mField.DisplayName = "Staff (Made By)"
            mField.RelationName = "STAFFMADEBY"
            mField.FieldType = FieldType.Child
            mField.SubItemType = SubItemType.OneToOne
            mField.TableName = "STAFF"
            mField.XmlName = "STAFFMADEBY"
            mField.XmlTableName = Me.TableName
            mField.MyJoinFields = New String() {"sta_staff_id"}
            mField.RelJoinFields = New String() {"staff_id"}
            mField.SearchableObject = (New Staff).getSearchableObject(GetType(Staff))
            mFields.Add(mField)

            mField = New Field()
            mField.DBFieldName = ""      'appointment is recall?
            mField.DefaultHeaderName = ""
            mField.DisplayName = "Recall"
            mField.RelationName = "APPRECALL"
            mField.FieldType = FieldType.Child
            mField.SubItemType = SubItemType.OneToMany
            mField.TableName = "APPOINTMENT_RECALL"
            mField.XmlName = "APPRECALL"
            mField.XmlTableName = Me.TableName
            mField.MyJoinFields = New String() {"appointment_id"}
            mField.RelJoinFields = New String() {"appointment_id"}
            mField.SearchableObject = (New AppRecall).getSearchableObject(GetType(AppRecall))
            mFields.Add(mField)

            mField = New Field()
            mField.DBFieldName = ""
            mField.DisplayName = "Inventory Used"
            mField.FieldType = FieldType.Child
            mField.RelationName = "APP_INVUSED"
            mField.MyJoinFields = New String() {"APPOINTMENT_ID"}
            mField.RelJoinFields = New String() {"APPOINTMENT_ID"}
            mField.SearchableObject = (New InventoryUsed).getSearchableObject(GetType(InventoryUsed))
            mField.SubItemType = SubItemType.OneToMany
            mField.TableName = "INVENTORY_USED"
            mField.XmlName = "APP_INVUSED"
            mField.XmlTableName = Me.TableName
            mFields.Add(mField)
        End If

        Return mFields

    End Function

    ''' <summary>
    ''' The selectable fields are exactly the searchable ones, so any column added above becomes
    ''' both searchable and selectable.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' DataSetCreator builds the report data from the report definition; nothing here adds to it.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As Report) As DataSet Implements ISearchableObject.GetDataSet
        Dim mDsCreator As DataSetCreator = New DataSetCreator()

        Return mDsCreator.GetDataSet(rpt)

    End Function

    ''' <summary>
    ''' Renders a condition as the field name, the operator text and the value, formatting the value
    ''' by field type. Strings are quoted, dates and times use the database formats, and Number and
    ''' Currency values are appended as they are. For any other type, Boolean or Child for example,
    ''' no case matches and the function returns Nothing.
    ''' </summary>
    Private Function getDbString(ByVal sc As SearchObject.SearchCondition) As Object
        Select Case sc.Field.FieldType
            Case FieldType.String
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString() & " " & StringToDB(sc.Value1)
            Case FieldType.Datetime
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString() & " " & DateToDB(sc.Value1)
            Case FieldType.Time
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString() & " " & TimeToDB(sc.Value1)
            Case FieldType.Number, FieldType.Currency
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString() & " " & sc.Value1
        End Select
    End Function

    ''' <summary>
    ''' Fixed label for this searchable object.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Appointment"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return AppointmentDBTable
        End Get
    End Property

    ''' <summary>
    ''' Starts from the primary key and adds patient_id, staff_id and sta_staff_id. These are the
    ''' columns this table contributes to the Patient, Doctor and made-by joins. The other three
    ''' children join on APPOINTMENT_ID, which is already present as the key.
    ''' </summary>
    Public Function GetMandatoryFields() As Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim mFields As Fields = getPkFields()
        Dim mField As Field

        mField = New Field()
        mField.DBFieldName = "patient_id"
        mField.DisplayName = ""
        mField.FieldType = FieldType.Number
        mField.TableName = Me.TableName
        mField.DefaultHeaderName = ""
        mField.XmlName = "PATIENT_ID"
        mField.TableName = TableName
        mField.XmlTableName = Me.TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "staff_id"
        mField.DisplayName = ""
        mField.FieldType = FieldType.Number
        mField.TableName = Me.TableName
        mField.DefaultHeaderName = ""
        mField.XmlName = "staff_id"
        mField.XmlTableName = Me.TableName
        mFields.Add(mField)

        mField = New Field()
        mField.DBFieldName = "sta_staff_id"
        mField.DisplayName = ""
        mField.FieldType = FieldType.Number
        mField.TableName = Me.TableName
        mField.DefaultHeaderName = ""
        mField.XmlName = "sta_staff_id"
        mField.XmlTableName = Me.TableName
        mFields.Add(mField)


        Return mFields

    End Function


    ''' <summary>
    ''' DataSetCreator also builds the where clause, for this table name.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim mDsCreator As DataSetCreator = New DataSetCreator()
        Return mDsCreator.getWhereCond(rpt, Me.TableName)
    End Function

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Appointment)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads appointments by their APPOINTMENT_IN_USE flag, True by default. Each appointment is
    ''' created empty, filled, and only then given its id through setID; unlike the other loaders,
    ''' clearDirty is not called here. A failure shows 'Could not refresh appointment', is traced,
    ''' and returns whatever was gathered so far.
    ''' </summary>
    Public Shared Function getByUsage(Optional usage As Boolean = True) As Appointments

        Dim mColl As New Appointments
        Dim selectcmd As String

        selectcmd = "SELECT * FROM APPOINTMENT WHERE APPOINTMENT_IN_USE = " & BoolToDB(usage)

        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader

        Try

            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler


            reader = dbhandler.executeQry(selectcmd)

            While reader.Read()

                Dim mAppointment As New Appointment
                setAppointmentDetails(reader, mAppointment)
                mAppointment.setID(reader("APPOINTMENT_ID"))
                mColl.Add(mAppointment)

            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            showExclamation("Could not refresh appointment")
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: refreshAppointment " & exp.Message)
        End Try

        Return mColl

    End Function

    ''' <summary>
    ''' Marks the stored row as a recall by setting APPOINTMENT_IS_RECALL to '1' directly, without
    ''' going through appointment_update. No timestamp is sent, and the in-memory
    ''' AppointmentIsRecall and LastUpdated stay as they were. Nothing or an invalid appointment
    ''' returns without a write, and failures are rethrown as a plain Exception with the original
    ''' message.
    ''' </summary>
    Public Shared Function saveAppointmentRecall(ByRef mAppointment As Appointment)

        Dim insertcmd As String
        Dim dbhandler As HWSCommon.IDBHandler

        If mAppointment Is Nothing Then Exit Function
        If Not mAppointment.IsValid Then Exit Function

        insertcmd = "update appointment set APPOINTMENT_IS_RECALL = '1' where appointment_id = " & mAppointment.ID

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dbhandler.executeCmd(insertcmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: SaveAppointmentRecall " & ex.Message)
            Throw New Exception(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns the appointment_open rows for an appointment id. Errors are swallowed, so a failure
    ''' returns the empty DataTable created up front. The handler is freed in Finally either way.
    ''' </summary>
    Public Shared Function GetAppointmentHist(ByVal id As Integer) As DataTable

        Dim sqlCmd As String = "select * from appointment_open where ao_appt_id = " & id
        Dim dt As New DataTable
        Dim dbHandler As HWSCommon.IDBHandler

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = dbHandler.getDataTable(sqlCmd)
        Catch ex As Exception
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Calls the appt_open selectable procedure with the appointment id and the current staff
    ''' member's ID and Key from mv_staff, with the key in single quotes. Returns the integer in the
    ''' first column of the first row, or 0 when no row comes back. Failures free the handler and
    ''' are rethrown unchanged.
    ''' </summary>
    Public Shared Function OpenAppointment(ByVal id As Integer) As Integer
        Dim sqlCmd As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim dr As IDataReader
        Dim cnt As Integer = 0

        Try
            sqlCmd = "select * from appt_open({0},{1},'{2}')"
            sqlCmd = String.Format(sqlCmd, id, mv_staff.ID, mv_staff.Key)
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dr = dbHandler.executeQry(sqlCmd)
            If (dr.Read()) Then
                cnt = dr.Item(0)
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: OpenAppointment " + ex.Message)
            Throw
        End Try

        Return cnt
    End Function

    ''' <summary>
    ''' Runs appt_close with the appointment id alone, with no staff arguments. The handler is freed
    ''' on both paths and failures are rethrown.
    ''' </summary>
    Public Shared Sub CloseAppointment(ByVal id As Integer)
        Dim sqlCmd As String
        Dim dbHandler As HWSCommon.IDBHandler

        Try
            sqlCmd = "execute procedure appt_close({0})"
            sqlCmd = String.Format(sqlCmd, id)
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dbHandler.executeCmd(sqlCmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: CloseAppointment " + ex.Message)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Clears the in-use state of one appointment through the APPOINTMENT_NOTINUSE procedure.
    ''' </summary>
    Public Shared Sub setNouse(ByVal appid As Integer)

        Dim dbhandler As HWSCommon.IDBHandler
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dbhandler.executeCmd("EXECUTE PROCEDURE APPOINTMENT_NOTINUSE(" & appid & ")")
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: UnsetInUse " & exp.Message)
            Throw (exp)
        End Try

    End Sub

    ''' <summary>
    ''' Sets APPOINTMENT_IN_USE to false for every id in c with a single UPDATE whose WHERE clause
    ''' comes from getAppIDCMD. Returns 0 whenever the update succeeds, and failures are rethrown.
    ''' </summary>
    Public Shared Function setNouse(ByVal c As Collection) As Integer
        Dim dbhandler As HWSCommon.IDBHandler
        Dim cmd As String

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            cmd = "UPDATE APPOINTMENT SET APPOINTMENT_IN_USE = " & BoolToDB(False)
            cmd &= " WHERE " & getAppIDCMD(c)

            dbhandler.executeCmd(cmd)

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch exp As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AppointmentFactory Method: UnsetInUse " & exp.Message)
            Throw (exp)
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Turns a comma-separated list of staff ids into a clean list for an SQL IN clause. Each part
    ''' is trimmed and kept only if it parses as an integer under the invariant culture, then
    ''' written back in invariant form. Example: '12, 7,abc,,3' becomes '12,7,3'. Nothing, or an
    ''' input with no integers, gives an empty string.
    ''' </summary>
    Private Shared Function StaffIdList(ByVal docs As String) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        If docs IsNot Nothing Then
            For Each part As String In docs.Split(","c)
                Dim staffId As Integer
                If Integer.TryParse(part.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, staffId) Then
                    ids.Add(staffId.ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End If
        Return String.Join(",", ids)
    End Function

    ''' <summary>
    ''' Builds an OR chain over the ids in a VB Collection, indexed from 1. Each id appends '
    ''' APPOINTMENT_ID = n OR', and the last two characters are then cut off. Example: ids 5 and 9
    ''' give ' APPOINTMENT_ID = 5 OR APPOINTMENT_ID = 9 ', with a trailing space. c must hold at
    ''' least one item; with none, s stays Nothing and the Substring call throws.
    ''' </summary>
    Private Shared Function getAppIDCMD(ByVal c As Collection) As String
        Dim s As String
        Dim i As Integer

        For i = 1 To c.Count
            s &= " APPOINTMENT_ID = " & c(i).ToString & " OR"
        Next
        Return s.Substring(0, s.Length - 2)
    End Function


End Class
