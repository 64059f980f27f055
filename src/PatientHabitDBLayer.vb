' Reads and writes patient smoking, alcohol and substance-use habit records through pooled
' database handlers from HWSCommon. getPatientHabitById selects rows from PATIENT_S_A_HABIT and
' hands the reader to setPatientHabitDetails. That method copies each column onto a PatientHabit
' inside a BeginEdit/EndEdit pair. savePatientHabit passes every property to the
' PATIENT_HABIT_INSERT database function and takes the habit id from the first column of the row
' it returns. Both public methods give the handler back with freeDBHandler, and any database error
' is written to trace and rethrown as a plain Exception with a fixed message.
Option Strict Off
Option Explicit On

Imports HWSCommon

Public Class PatientHabitDBLayer

    Public Shared Function getPatientHabitById(ByVal id As Integer) As PatientHabit
        ' The integer id is appended straight to the SQL text, so an id of 42 gives a WHERE clause
        ' ending in PATIENT_S_A_HABIT_ID =42.
        Dim SQL As String = "select * from PATIENT_S_A_HABIT where PATIENT_S_A_HABIT_ID =" & id
        Dim dbHandler As HWSCommon.IDBHandler
        Dim objPatientHabit As PatientHabit
        Try
            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = dbHandler.executeQry(SQL)

            ' Each row read replaces objPatientHabit, so the last of several matching rows wins;
            ' with no match the loop never runs and the function returns Nothing.
            While dataReader.Read()
                ' The id column goes through ToString and then CInt, so the constructor gets an
                ' Integer whatever numeric type the provider returns.
                objPatientHabit = New PatientHabit(CInt(dataReader("PATIENT_S_A_HABIT_ID").ToString()))
                setPatientHabitDetails(dataReader, objPatientHabit)
            End While

            ' The handler goes back to the pool here on success and in the Catch block on failure.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PatientHabitDbLayer Method: getPatientHabitById " & ex.Message)
            ' Callers see only this fixed message; the original exception text reaches the trace
            ' only when ErrorHandler.TraceBS is enabled.
            Throw New Exception("Could not retrieve patient habit!")
        End Try

        Return objPatientHabit
    End Function

    Private Shared Sub setPatientHabitDetails(ByVal reader As IDataReader, ByVal ph As PatientHabit)
        ' All assignments run between BeginEdit and EndEdit, and clearDirty follows the last one;
        ' an assignment moved below clearDirty would take effect after the reset.
        ph.BeginEdit()
        ph.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID")
        ph.SmokingHabit = DBFunction.DBtoString(reader("PATIENT_SMOKING_HABIT"))
        ph.SmokingFreq = DBFunction.DBtoString(reader("PATIENT_SMOKING_FREQUENCY"))
        ph.SmokingNoInDay = DBFunction.DBToInt(reader, "PATIENT_SMOKING_NO_IN_DAY")
        ph.SmokingYearCommenced = DBFunction.DBtoString(reader("PATIENT_SMOKING_YR_COMMENCED"))
        ph.SmokingQuitDate = DBFunction.DBToDate(reader("PATIENT_SMOKING_QUIT_DATE"))
        ph.SmokingAssessmentStg = DBFunction.DBtoString(reader("PATIENT_SMOKING_ASSESSMENT_STG"))
        ph.SmokingLastQuitAttempt = DBFunction.DBToDate(reader("PATIENT_SMOKING_LASTQUIT_ATMPT"))
        ph.SmokingAbstinence = DBFunction.DBToSng(reader, "PATIENT_SMOKING_ABSTINENCE")
        ph.SmokingAbstinenceUnit = DBFunction.DBtoString(reader("PATIENT_SMOKING_ABSTINENCE_UNIT"))
        ph.SmokingComment = DBFunction.DBtoString(reader("PATIENT_SMOKING_COMMENTS"))
        ph.AlchoholAssessDate = DBFunction.DBToDate(reader("PATIENT_ALCOHOL_ASSESSMENT_DT"))
        ph.AlchoholConcerned = DBFunction.DBtoString(reader("PATIENT_ALCOHOL_CONCERNED"))
        ph.Alcohol6Plus = DBFunction.DBtoString(reader("PATIENT_ALCOHOL_SIXPLUS_CONS"))
        ph.AlcoholConsumption = DBFunction.DBtoString(reader("PATIENT_ALCOHOL_CONSUMPTION"))
        ph.AlcoholStdDrinks = DBFunction.DBToInt(reader, "PATIENT_ALCOHOL_NO_STD_DRINKS")
        ph.AlcoholComment = DBFunction.DBtoString(reader("PATIENT_ALCOHOL_COMMENTS"))
        ph.SubstanceAbuse = DBFunction.DBtoString(reader("PATIENT_SUBSTANCE_ABUSE"))
        ph.clearDirty()
        ph.EndEdit()
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object, and no path assigns a result; callers
    ''' see the outcome through the id and flags set on ph.
    ''' </summary>
    Public Shared Function savePatientHabit(ByVal ph As PatientHabit)
        'Shared save method
        If ph Is Nothing Then
            Exit Function
        End If

        Dim SQL As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim dataReader As IDataReader

        ' Arguments are positional and must match the parameter order of PATIENT_HABIT_INSERT,
        ' which differs from the read order: AlcoholConsumption comes before Alcohol6Plus, and
        ' AlchoholConcerned comes after AlcoholStdDrinks.
        SQL = "select * from PATIENT_HABIT_INSERT("
        ' HabitID is written as it stands, without the IntToDB conversion used for the other
        ' integers.
        SQL = SQL & ph.HabitID & ","
        SQL = SQL & DBFunction.IntToDB(ph.PatientID) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SmokingHabit, , True) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SmokingFreq, , True) & ","
        SQL = SQL & DBFunction.IntToDB(ph.SmokingNoInDay) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SmokingYearCommenced, , True) & ","
        SQL = SQL & DBFunction.DateToDB(ph.SmokingQuitDate) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SmokingAssessmentStg, , True) & ","
        SQL = SQL & DBFunction.DateToDB(ph.SmokingLastQuitAttempt) & ","
        SQL = SQL & DBFunction.SngToDB(ph.SmokingAbstinence) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SmokingAbstinenceUnit, , True) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SmokingComment, , True) & ","
        SQL = SQL & DBFunction.DateToDB(ph.AlchoholAssessDate) & ","
        SQL = SQL & DBFunction.StringToDB(ph.AlcoholConsumption, , True) & ","
        SQL = SQL & DBFunction.StringToDB(ph.Alcohol6Plus, , True) & ","
        SQL = SQL & DBFunction.IntToDB(ph.AlcoholStdDrinks) & ","
        SQL = SQL & DBFunction.StringToDB(ph.AlchoholConcerned, , True) & ","
        SQL = SQL & DBFunction.StringToDB(ph.AlcoholComment, , True) & ","
        SQL = SQL & DBFunction.StringToDB(ph.SubstanceAbuse, , True)
        SQL = SQL & ")"

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            dataReader = dbHandler.executeQry(SQL)
            ' The object is updated only when the function returns a row: column 0 becomes the
            ' habit id, and the new and dirty flags are cleared. With no row, ph is left unchanged
            ' and no error is raised.
            If dataReader.Read Then
                ph.setHabitID(dataReader(0))
                ph.clearNew
                ph.clearDirty
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PatientHabitDbLayer Method: savePatientHabit " & ex.Message)
            Throw New Exception("Patient Habit could not be saved!")
        Finally
            ' Finally returns the handler to the pool whether the insert succeeded or threw.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try
    End Function

End Class
