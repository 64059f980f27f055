' Reads and updates values in the SYSTEM_SETTINGS table and counts staff appointment time,
' exposing each as a shared method with no instance state. Each method takes a handler from
' DBPoolHandlerFactory, runs one SQL statement, and hands the handler back with
' freeDBHandler(objDb, False) in a Finally block, so the handler is released whether or not the
' query fails. Exceptions are caught and discarded, so on a database error callers receive the
' method's initial default value. The read methods target the row with SS_ID = 1 and, when several
' rows come back, the last row read decides the result.
Imports HWSCommon
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX


Public Class SystemSettingDBLayer

    ''' <summary>
    ''' Writes the version string into SS_HIC_VERSION; there is no WHERE clause, so every row of
    ''' SYSTEM_SETTINGS gets the value.
    ''' </summary>
    Public Shared Sub UpdateHICVersion(ByVal ver As String)
        Dim objDb As IDBHandler
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd1 As String

            ' Doubling single quotes keeps the value inside the SQL literal, e.g. O'Neil is sent
            ' as 'O''Neil'.
            cmd1 = "update SYSTEM_SETTINGS set SS_HIC_VERSION ='" & Replace(ver, "'", "''") & "'"
            objDb.executeCmd(cmd1)
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
    End Sub

    ''' <summary>
    ''' Starts at True and only turns False when a row's SS_IS_DEMO_INSERTED is neither "1" nor "2",
    ''' so both no rows and a query error report True.
    ''' </summary>
    Public Shared Function IsDemoDataInserted() As Boolean
        Dim demoDataInserted As Boolean = True
        Dim objDb As IDBHandler
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd1 As String
            Dim trd0 As IDataReader

            cmd1 = "select SS_IS_DEMO_INSERTED from SYSTEM_SETTINGS where SS_ID =1"
            trd0 = objDb.executeQry(cmd1)
            While trd0.Read
                If trd0.Item(0).ToString <> "1" AndAlso trd0.Item(0).ToString <> "2" Then
                    demoDataInserted = False
                End If
            End While
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return demoDataInserted
    End Function

    ''' <summary>
    ''' Returns False only when a row holds "1"; a value of "2", any other value, no rows or an
    ''' error all give True.
    ''' </summary>
    Public Shared Function IsDemoDataDeleted() As Boolean
        Dim demoDataDeleted As Boolean = True
        Dim objDb As IDBHandler
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd1 As String
            Dim trd0 As IDataReader

            cmd1 = "select SS_IS_DEMO_INSERTED from SYSTEM_SETTINGS where SS_ID =1"
            trd0 = objDb.executeQry(cmd1)
            While trd0.Read
                If trd0.Item(0).ToString = "1" Then
                    demoDataDeleted = False
                End If
            End While
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return demoDataDeleted
    End Function


    ''' <summary>
    ''' Converts the last SS_DB_VERSION text read to an Integer with CInt, so text such as "10203"
    ''' returns 10203.
    ''' </summary>
    Public Shared Function GetDBVersion() As Integer
        Dim objDb As IDBHandler
        Dim strDbVersion As String
        Dim dbVersion As Integer = 100
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd1 As String
            Dim trd0 As IDataReader

            cmd1 = "select SS_DB_VERSION from SYSTEM_SETTINGS where SS_ID =1"
            trd0 = objDb.executeQry(cmd1)
            While trd0.Read
                strDbVersion = trd0.Item(0).ToString
            End While
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return CInt(strDbVersion)
    End Function

    ''' <summary>
    ''' Returns the SS_PRACTICE_ID text of the last row read, or Nothing when no row is read or the
    ''' query fails.
    ''' </summary>
    Public Shared Function GetMinorID() As String
        Dim objDb As IDBHandler
        Dim strMinorID As String
        Dim dbVersion As Integer = 100
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd1 As String
            Dim trd0 As IDataReader

            cmd1 = "select SS_PRACTICE_ID from SYSTEM_SETTINGS where SS_ID =1"
            trd0 = objDb.executeQry(cmd1)
            While trd0.Read
                strMinorID = trd0.Item(0).ToString
            End While
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return strMinorID
    End Function

    ''' <summary>
    ''' Counts staff whose summed appointment time over the past week reaches 3600, using the same
    ''' query as GetFullTimeNoOfUsers with a different threshold; the Integer count is converted to
    ''' the String return type.
    ''' </summary>
    Public Shared Function GetActiveNoOfUsers() As String

        Dim objDb As IDBHandler
        Dim cnt As Integer = 0
        Try
            Dim trd As IDataReader
            Dim sSQL As String

            ' Only appointments with a patient, dated strictly after the day seven days ago and
            ' strictly before today, and staff with a provider number other than '1111', are
            ' summed per STAFF_ID.
            sSQL = "select APPOINTMENT.STAFF_ID, sum(APPOINTMENT_FOR_TIME_TO - APPOINTMENT_FOR_TIME_FROM) TOTAL_TIME " & _
            " from appointment, staff where appointment.STaff_ID = STAFF.STAFF_ID and" & _
            " PATIENT_ID is not null and APPOINTMENT_FOR_DATE > {0} and  APPOINTMENT_FOR_DATE < {1}" & _
            " and Staff.STAFF_PROVIDER_NO <> '1111' and Staff.STAFF_PROVIDER_NO is not null " & _
            " group by APPOINTMENT.STAFF_ID"

            ' The {0} and {1} placeholders are filled with DBFunction.DateToDB output, so the date
            ' text goes into the statement exactly as that function formats it.
            sSQL = String.Format(sSQL, DBFunction.DateToDB(Today.AddDays(-7)), DBFunction.DateToDB(Today))
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            trd = objDb.executeQry(sSQL)
            While trd.Read
                ' A row whose TOTAL_TIME cannot be converted by CInt is skipped by this inner
                ' handler and the loop continues with the next staff member.
                Try
                    If CInt(trd.Item("TOTAL_TIME")) >= 3600 Then
                        cnt = cnt + 1
                    End If
                Catch exp As Exception
                End Try
            End While
        Catch ex As Exception
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return cnt
    End Function

    ''' <summary>
    ''' Same query and loop as GetActiveNoOfUsers, but a staff member counts only when the summed
    ''' time is at least 90000.
    ''' </summary>
    Public Shared Function GetFullTimeNoOfUsers() As String

        Dim objDb As IDBHandler
        Dim cnt As Integer = 0
        Try
            Dim trd As IDataReader
            Dim sSQL As String

            sSQL = "select APPOINTMENT.STAFF_ID, sum(APPOINTMENT_FOR_TIME_TO - APPOINTMENT_FOR_TIME_FROM) TOTAL_TIME " & _
            " from appointment, staff where appointment.STaff_ID = STAFF.STAFF_ID and" & _
            " PATIENT_ID is not null and APPOINTMENT_FOR_DATE > {0} and  APPOINTMENT_FOR_DATE < {1}" & _
            " and Staff.STAFF_PROVIDER_NO <> '1111' and Staff.STAFF_PROVIDER_NO is not null " & _
            " group by APPOINTMENT.STAFF_ID"

            sSQL = String.Format(sSQL, DBFunction.DateToDB(Today.AddDays(-7)), DBFunction.DateToDB(Today))
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            trd = objDb.executeQry(sSQL)
            While trd.Read
                Try
                    If CInt(trd.Item("TOTAL_TIME")) >= 90000 Then
                        cnt = cnt + 1
                    End If
                Catch exp As Exception
                End Try
            End While
        Catch ex As Exception
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return cnt
    End Function

    ''' <summary>
    ''' Delegates directly to LicenseManager.GetNoOfUsers, with no database access here.
    ''' </summary>
    Public Shared Function GetNoOfUsers() As String
        Return LicenseManager.GetNoOfUsers
    End Function

    ''' <summary>
    ''' Takes the first three characters of a five-character SS_DB_VERSION, e.g. "10203" gives 102;
    ''' other lengths, no rows or an error leave the default 100.
    ''' </summary>
    Public Shared Function GetDBMajorVersion() As Integer
        Dim objDb As IDBHandler
        Dim rdDbVersion As IDataReader
        Dim dbVersion As Integer = 100
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdDbVersion = objDb.executeQry("select SS_DB_VERSION from SYSTEM_SETTINGS where SS_ID =1")
            While rdDbVersion.Read
                Dim dbStr As String
                dbStr = rdDbVersion.Item(0).ToString
                If Not dbStr Is Nothing AndAlso dbStr.Length = 5 Then
                    ' Val reads the leading numeric characters, so "1a203" yields 1 rather than
                    ' throwing.
                    dbVersion = CInt(Val(dbStr.Substring(0, 3)))
                End If
            End While
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return dbVersion
    End Function

    ''' <summary>
    ''' Takes the last two characters of a five-character SS_DB_VERSION, e.g. "10203" gives 3; other
    ''' lengths, no rows or an error return 0.
    ''' </summary>
    Public Shared Function GetDBMinorVersion() As Integer
        Dim objDb As IDBHandler
        Dim rdDbVersion As IDataReader
        Dim dbVersion As Integer = 0
        Try
            objDb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdDbVersion = objDb.executeQry("select SS_DB_VERSION from SYSTEM_SETTINGS where SS_ID =1")
            While rdDbVersion.Read
                Dim dbStr As String
                dbStr = rdDbVersion.Item(0).ToString
                If Not dbStr Is Nothing AndAlso dbStr.Length = 5 Then
                    dbVersion = CInt(Val(dbStr.Substring(3, 2)))
                End If
            End While
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDb, False)
        End Try
        Return dbVersion
    End Function

End Class
