Imports FirebirdSql.Data.FirebirdClient
Imports Xunit

''' <summary>
''' Appointments through AppointmentFactory and AppointmentRules against the test database:
''' booking and changing, the optimistic and business-rule checks, the book and lists, the
''' in-use lock, consumables and statuses and types.
''' </summary>
<Collection("Database")>
Public Class AppointmentTests

    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    Friend Shared Function Scalar(ByVal db As TestDatabase, ByVal sql As String) As Object
        Using c As New FbConnection(db.ConnectionString)
            c.Open()
            Using cmd As New FbCommand(sql, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Friend Shared Function NewStaff(ByVal db As TestDatabase, ByVal code As String) As Integer
        Return CInt(Scalar(db, "insert into STAFF (STAFF_CODE, STAFF_FNAME, STAFF_LNAME, STAFF_PROVIDER_NO) values ('" & code & "', 'ANN', '" & code & "', '2345671A') returning STAFF_ID"))
    End Function

    Friend Shared Function NewPatient(ByVal db As TestDatabase, ByVal lname As String) As Integer
        Return CInt(Scalar(db, "insert into PATIENT (PATIENT_FNAME, PATIENT_LNAME, PATIENT_MOBILE) values ('BOB', '" & lname & "', '0400000000') returning PATIENT_ID"))
    End Function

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
        Dim staff As Integer = NewStaff(db, "APB1")
        Dim a As Appointment = Book(staff, Today.AddDays(3))
        Assert.False(a.IsNew)
        Assert.Equal(Today, a.MadeDate)

        a.Procedure = "Dressing"
        a.Room = 2
        AppointmentFactory.saveAppointment(a)
        Dim back As Appointment = AppointmentFactory.getAppointmentById(a.ID)
        Assert.Equal("DRESSING", back.Procedure)
        Assert.Equal(2, back.Room)
        Assert.Equal("SMITH", back.LastName)
        Assert.Equal(Today.AddDays(3).AddHours(9).TimeOfDay, back.ForTime.TimeOfDay)

        ' Someone else saved in between: the older copy is refused.
        back.Procedure = "Review"
        AppointmentFactory.saveAppointment(back)
        a.Procedure = "Other"
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.saveAppointment(a))
        Assert.Equal("Appointment modified", ex.Message)
        Assert.Equal("REVIEW", AppointmentFactory.getAppointmentById(a.ID).Procedure)
    End Sub

    <Fact>
    Public Sub RulesRefuseChangesToPastAndBilledAppointments()
        Dim staff As Integer = NewStaff(db, "APB2")
        Dim old As Appointment = Book(staff, Today.AddDays(2))
        Scalar(db, "update APPOINTMENT set APPOINTMENT_FOR_DATE = current_date - 5, APPOINTMENT_MADE_DATE = current_date - 6 where APPOINTMENT_ID = " & old.ID)
        old = AppointmentFactory.getAppointmentById(old.ID)
        old.Procedure = "Late"
        Assert.Equal("DAYOLD", Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.saveAppointment(old)).Message)

        Dim billed As Appointment = Book(staff, Today.AddDays(2))
        Scalar(db, "update APPOINTMENT set APPOINTMENT_STATUS = 'BILLED' where APPOINTMENT_ID = " & billed.ID)
        billed.Procedure = "After billing"
        Assert.Equal("BILLED", Assert.ThrowsAny(Of Exception)(Sub() AppointmentFactory.saveAppointment(billed)).Message)
        Assert.Equal("BILLED", billed.Status)
    End Sub

End Class
