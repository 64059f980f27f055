''' <summary>
''' Decides whether an encounter can still be edited. It compares the database server's current date
''' and time with the encounter's creation timestamp plus an edit window, set in hours, from
''' system_preferences. Each value comes from its own query through the supplied handler, which
''' reads only the first row.
''' </summary>
Public Class EncounterRules

    Public Function canUpadte(ByVal enc As EncounterNote, _
                              ByVal hdlr As HWSCommon.IDBHandler _
                              ) As Boolean
        Dim qry As String
        Dim curDate As Date, daysToAdd As Integer
        Dim encDate, srvDate As Date
        Dim hrsToAdd As Integer
        Dim rdr As IDataReader

        ' Taking 'today' and 'now' from the database makes the check follow the server clock, not
        ' the client's.
        qry = "select cast('today' as DATE) from rdb$database"
         rdr = hdlr.executeQry( qry)
        rdr.Read()
        curDate = HWSCommon.DBFunction.DBToDate(rdr(0))

        qry = "select cast('now' as TIME) from rdb$database"
         rdr = hdlr.executeQry( qry)
        rdr.Read()
        Dim sTime As Date = HWSCommon.DBFunction.DBToTime(rdr(0))

        qry = "select patient_e_date, patient_e_create_time from patient_encounter where patient_e_id = " & enc.ID
         rdr = hdlr.executeQry( qry)
        rdr.Read()
        encDate = HWSCommon.DBFunction.DBToDate(rdr(0))
        srvDate = HWSCommon.DBFunction.DBToTime(rdr(1))

        qry = "select system_pref_encounter_edit_hr from system_preferences"
         rdr = hdlr.executeQry( qry)
        rdr.Read()
        hrsToAdd = HWSCommon.DBFunction.DBToInt(rdr, 0, False)
        ' Splits the window into days and hours. For example, 50 hours gives daysToAdd 2 and
        ' hrsToAdd 2.
        daysToAdd = CInt(Math.Floor(hrsToAdd / 24))
        hrsToAdd = hrsToAdd Mod 24

        ' Joins each date-only value with its time-only value, keeping whole seconds.
        Dim curTime As New Date(curDate.Date.Year, curDate.Date.Month, curDate.Date.Day, sTime.TimeOfDay.Hours, sTime.TimeOfDay.Minutes, sTime.TimeOfDay.Seconds)
        Dim encCreateDt As New Date(encDate.Date.Year, encDate.Date.Month, encDate.Date.Day, srvDate.TimeOfDay.Hours, srvDate.TimeOfDay.Minutes, srvDate.TimeOfDay.Seconds)


        encCreateDt = encCreateDt.AddDays(daysToAdd)
        encCreateDt = encCreateDt.AddHours(hrsToAdd)

        ' The comparison is strict. For a note created at 10:00 with a 50-hour window, the
        ' deadline is 12:00 two days later, and at exactly 12:00 the result is False.
        Return curTime < encCreateDt
    End Function

End Class
