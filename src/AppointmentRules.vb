' Enforces the rules for deleting and updating an appointment: a refusal is raised as an Exception
' whose message gives the reason, and a normal return means the change is allowed. Delete runs the
' date check, then PrefOK, then StatusOK, and Update runs only the date and status checks.
' StatusOK looks up the display names of a fixed set of status IDs and compares them with the
' appointment's stored status. PrefOK reads the delete preferences from SYSTEM_PREFERENCES row 1
' and may call StatusOK itself. The public overloads take plain values instead of an Appointment,
' so callers without one can apply the same rules.
Imports HWSCommon

Public Class AppointmentRules


    Const ERR_STATUS_DEL As String = "Sorry, cannot delete billed or receipted appointments"
    Const ERR_STATUS_UPD As String = "Sorry, cannot update billed or receipted appointments"
    Const ERR_TIME As String = "Appointment cannot be deleted"
    Const ERR_DATE_DEL As String = "Appointments earlier than today cannot be deleted"
    Const ERR_DATE_UPD As String = "Appointments earlier than today cannot be updated"
    ''' <summary>
    ''' Raised by PrefOK when the delete window has passed and deleting is switched off but the
    ''' status check still passes, so the message differs from ERR_STATUS_DEL.
    ''' </summary>
    Const ERR_CANCEL As String = "Cancel"

    ''' <summary>
    ''' Any refusal arrives as an exception from the first check that fails, in the order date,
    ''' preferences, status.
    ''' </summary>
    Public Shared Sub Delete(ByVal app As Appointment, ByVal hdlr As IDBhandler)

        Try
            If Not DateOK(app) Then
                Throw New Exception(ERR_DATE_DEL)
            End If
            'this needs to be before the status check as a deletion may succeed....
            PrefOK(app, hdlr)

            ' Reached only when PrefOK returned normally.
            If Not StatusOK(app, hdlr) Then
                Throw New Exception(ERR_STATUS_DEL)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Without the PrefOK step, the delete window and the allow-delete setting never block an
    ''' update.
    ''' </summary>
    Public Shared Sub Update(ByVal app As Appointment, ByVal hdlr As IDBhandler)

        If Not DateOK(app) Then
            Throw New Exception(ERR_DATE_UPD)
        End If

        If Not StatusOK(app, hdlr) Then
            Throw New Exception(ERR_STATUS_UPD)
        End If

    End Sub

    ''' <summary>
    ''' Refuses only when both the appointment date and the date it was made are before today.
    ''' Example: ForDate yesterday and MadeDate today gives True, so an appointment booked today for
    ''' a past date can still be changed.
    ''' </summary>
    Private Shared Function DateOK(ByVal app As Appointment) As Boolean
        If Today > app.ForDate AndAlso Today > app.MadeDate Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reads the named status rows first, then the appointment's own status, and compares them as
    ''' display names, not IDs. Returns False for the names of IDs 3, 4, 6, 7, 10 and 11 and True
    ''' for any other status. A status ID missing from STATUS leaves its variable Nothing.
    ''' </summary>
    Private Shared Function StatusOK(ByVal app As Appointment, ByVal hdlr As IDBhandler) As Boolean

        Dim strSQL, newStatus, billedStatus, receiptedStatus, cancelledStatus, noShowStatus, doctorCancelledStatus As String
        Dim dr As IDataReader

        'check that the status of the current appointment is changeable
        Try
            strSQL = "SELECT STATUS.STATUS_ID, STATUS_DISPLAY_NAME FROM STATUS WHERE STATUS.STATUS_ID in (3,4,6,7,10,11)"
            dr = hdlr.executeQry(strSQL)

            While dr.Read
                ' The first column is STATUS_ID, and each matching ID fills one of the six name
                ' variables.
                If dr.Item(0) = 3 Then
                    newStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 4 Then
                    billedStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 6 Then
                    receiptedStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 7 Then
                    cancelledStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 10 Then
                    noShowStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 11 Then
                    doctorCancelledStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                End If
            End While

            Dim stdStatus As String

            strSQL = "select APPOINTMENT_STATUS from appointment where appointment.APPOINTMENT_ID = " & app.ID
            dr = hdlr.executeQry(strSQL)

            ' If more than one row comes back, the last one read wins.
            While dr.Read

                stdStatus = DBFunction.DBtoString(dr.Item("APPOINTMENT_STATUS"))

            End While

            ' A status matching the ID 3 name is refused as well, through the outer Else.
            If Not stdStatus = newStatus Then
                If stdStatus = billedStatus Then
                    Return False
                ElseIf stdStatus = receiptedStatus Then
                    Return False
                ElseIf stdStatus = cancelledStatus Then
                    Return False
                ElseIf stdStatus = noShowStatus Then
                    Return False
                ElseIf stdStatus = doctorCancelledStatus Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same lookups and decision as the private overload, which reads only app.ID, so the two
    ''' bodies must change together; the public PrefOK calls this one.
    ''' </summary>
    Public Shared Function StatusOK(ByVal ID As Integer, ByVal hdlr As IDBhandler) As Boolean

        Dim strSQL, newStatus, billedStatus, receiptedStatus, cancelledStatus, noShowStatus, doctorCancelledStatus As String
        Dim dr As IDataReader

        'check that the status of the current appointment is changeable
        Try
            strSQL = "SELECT STATUS.STATUS_ID, STATUS_DISPLAY_NAME FROM STATUS WHERE STATUS.STATUS_ID in (3,4,6,7,10,11)"
            dr = hdlr.executeQry(strSQL)

            While dr.Read
                If dr.Item(0) = 3 Then
                    newStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 4 Then
                    billedStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 6 Then
                    receiptedStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 7 Then
                    cancelledStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 10 Then
                    noShowStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                ElseIf dr.Item(0) = 11 Then
                    doctorCancelledStatus = DBFunction.DBtoString(dr.Item("STATUS_DISPLAY_NAME"))
                End If
            End While

            Dim stdStatus As String

            strSQL = "select APPOINTMENT_STATUS from appointment where appointment.APPOINTMENT_ID = " & ID
            dr = hdlr.executeQry(strSQL)

            While dr.Read

                stdStatus = DBFunction.DBtoString(dr.Item("APPOINTMENT_STATUS"))

            End While

            If Not stdStatus = newStatus Then
                If stdStatus = billedStatus Then
                    Return False
                ElseIf stdStatus = receiptedStatus Then
                    Return False
                ElseIf stdStatus = cancelledStatus Then
                    Return False
                ElseIf stdStatus = noShowStatus Then
                    Return False
                ElseIf stdStatus = doctorCancelledStatus Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads two flags, compared with the string "0", and a number of minutes that is added to the
    ''' made date and time. The rule applies only when PatientID is not -1 or temporary deletes are
    ''' not allowed. In that case, once the window has passed and deleting is switched off, it
    ''' always throws and uses StatusOK to pick the message.
    ''' </summary>
    Private Shared Sub PrefOK(ByVal app As Appointment, ByVal hdlr As IDBhandler)
        Dim strSQL As String
        strSQL = "SELECT SYSTEM_PREF_ALLOW_APPT_DELETE, SYSTEM_PREF_ALLOW_TEMP_APPT_DEL,"
        strSQL &= " SYSTEM_PREF_APP_DEL_TIME FROM SYSTEM_PREFERENCES "
        strSQL &= " WHERE SYSTEM_PREFERENCES.SYSTEM_PREF_ID = 1"
        Dim dr As IDataReader
        Dim time As Integer
        Dim allowDelete, allowTempDelete As String
        Try
            dr = hdlr.executeQry(strSQL)
            ' If no preference row exists, both flags stay Nothing, neither equals "0", time stays
            ' 0, and the method returns without throwing.
            While dr.Read

                allowDelete = DBFunction.DBtoString(dr.Item("SYSTEM_PREF_ALLOW_APPT_DELETE"))
                allowTempDelete = DBFunction.DBtoString(dr.Item("SYSTEM_PREF_ALLOW_TEMP_APPT_DEL"))
                time = DBFunction.DBToInt(dr, "SYSTEM_PREF_APP_DEL_TIME", False)
            End While

            'check time prefs
            '1. compare app datetime to current time
            Dim madeDateTime As Date = DBFunction.CombineDateTime(app.MadeDate, app.MadeTime).AddMinutes(time)

            ' MadeTime holds only the time of day, so the made date is added before comparing with
            ' the current date and time. Example: made 09:00 with time 30 gives 09:30; at 10:00
            ' the same day the window has passed, at 09:15 it has not.
            Dim returnDate As Date = Now

            ' An appointment with PatientID -1 is exempt only while allowTempDelete is not "0".
            If app.PatientID <> -1 OrElse allowTempDelete = "0" Then
                If madeDateTime < returnDate Then
                    ' Any value other than "0" lets the deletion go on to the status check in
                    ' Delete.
                    If allowDelete = "0" Then
                        ' Both branches throw: ERR_STATUS_DEL when the status is locked, and
                        ' ERR_CANCEL when it is still changeable.
                        If Not StatusOK(CType(app, Appointment), hdlr) Then
                            Throw New Exception(ERR_STATUS_DEL)
                        Else
                            Throw New Exception(ERR_CANCEL)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the private PrefOK, with the appointment fields passed separately; keep the
    ''' two in step. madeTime carries the made date as well as the time.
    ''' </summary>
    Public Shared Sub PrefOK(ByVal madeTime As Date, ByVal PatID As Integer, ByVal ID As Integer, ByVal hdlr As IDBhandler)
        Dim strSQL As String
        strSQL = "SELECT SYSTEM_PREF_ALLOW_APPT_DELETE, SYSTEM_PREF_ALLOW_TEMP_APPT_DEL,"
        strSQL &= " SYSTEM_PREF_APP_DEL_TIME FROM SYSTEM_PREFERENCES "
        strSQL &= " WHERE SYSTEM_PREFERENCES.SYSTEM_PREF_ID = 1"
        Dim dr As IDataReader
        Dim time As Integer
        Dim allowDelete, allowTempDelete As String
        Try
            dr = hdlr.executeQry(strSQL)
            While dr.Read

                allowDelete = DBFunction.DBtoString(dr.Item("SYSTEM_PREF_ALLOW_APPT_DELETE"))
                allowTempDelete = DBFunction.DBtoString(dr.Item("SYSTEM_PREF_ALLOW_TEMP_APPT_DEL"))
                time = DBFunction.DBToInt(dr, "SYSTEM_PREF_APP_DEL_TIME", False)
            End While


            'check time prefs
            '1. compare app datetime to current time
            Dim madeDateTime As Date = madeTime.AddMinutes(time)

            Dim returnDate As Date = Now

            ' Mirrors the private overload, with PatID and ID in place of the appointment's
            ' PatientID and ID.
            If PatID <> -1 OrElse allowTempDelete = "0" Then
                If madeDateTime < returnDate Then
                    If allowDelete = "0" Then
                        If Not StatusOK(ID, hdlr) Then
                            Throw New Exception(ERR_STATUS_DEL)
                        Else
                            Throw New Exception(ERR_CANCEL)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
