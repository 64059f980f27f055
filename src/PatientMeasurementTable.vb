''' <summary>
''' Reads a patient's rows from PATIENT_MEASUREMENTS through pooled database handlers and reshapes
''' them into in-memory DataTables for charts and grids. GetDefaultCodes or GetPatientCodes fill a
''' caller's list with measurement enum values, and that list then drives getEmptyTable, which
''' decides which code columns GetMeasurementTable and GetMeasurementTableForChart can fill.
''' GetGrowthChart instead follows a single code over time, using GetMonthAge to put each reading at
''' an age in months. Each method takes its own handler from the pool and hands it back on both the
''' success and exception paths, then rethrows any error after tracing it.
''' </summary>
Public Class PatientMeasurementTable

    ' returns the age of the child in months at the given date
    Private Shared Function GetMonthAge(ByVal dob As Date, ByVal dt As Date)
        Dim year As Integer
        Dim month As Integer
        Dim days As Decimal

        year = dt.Year - dob.Year
        ' Only the months are compared here, not the days, so an anniversary later in the same
        ' month still counts as a full year.
        If dob.AddYears(year).Month > dt.Month Then
            year = year - 1
        End If

        ' This clamps a date that falls before the birth year, so the year count never goes below
        ' zero.
        If year < 0 Then
            year = 0
        End If

        days = year * 12

        ' Add last years to date of birth, so we are now approximately the date of the record
        dob = dob.AddYears(year)
        ' now we get the months to add to the days
        month = dt.Month - dob.Month
        If month < 0 Then
            month = month + 12
        End If

        days = days + month
        ' add on the months to date of birth
        dob = dob.AddMonths(month)
        ' This fraction is negative when the day of dt is earlier than the day of birth, which
        ' pulls the result below the whole-month count.
        days = days + ((dt.Day - dob.Day) / 30)
        Return days
    End Function

    ''' <summary>
    ''' Returns one row per calendar date for one measurement code, holding the age in months, the
    ''' value and the date. The query is ordered by date and then time, so when a date already has a
    ''' row its value is overwritten, and the last reading of that day is the one kept.
    ''' </summary>
    Public Shared Function GetGrowthChart(ByVal pat As Patient, ByVal code As String) As DataTable
        Dim sqlstmt As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim Measurements As DataTable
        Dim months As New DataTable
        months.Columns.Add("month", GetType(Decimal))
        months.Columns.Add("val", GetType(Decimal))
        months.Columns.Add("Date", GetType(Date))
        ' Single quotes in the code are doubled so it stays inside the SQL string literal, and a
        ' Nothing code is matched as an empty string.
        sqlstmt = "select PAT_MEA_RECDATE,PAT_MEA_DATE,PAT_MEA_VALUE1 from PATIENT_MEASUREMENTS where PATIENT_ID=" & pat.ID & " and PAT_MEA_GPCODE = '" & If(code, "").Replace("'", "''") & "' order by PAT_MEA_DATE,PAT_MEA_TIME"
        Dim newRow As Boolean
        Dim aRow As DataRow
        Try

            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Measurements = dbHandler.getDataTable(sqlstmt)
            newRow = False ' new row bool to identify if we create a new row.
            For Each dr As DataRow In Measurements.Rows
                Dim mdob As Date = Nothing
                ' Both variables keep their defaults when the columns are null. Value 0 fails the
                ' check below, and Date.MinValue fails it too unless the date of birth is also the
                ' minimum date.
                Dim measureValue As Decimal = Nothing
                If Not IsDBNull(dr("PAT_MEA_DATE")) Then
                    mdob = dr("PAT_MEA_DATE")
                ElseIf Not IsDBNull(dr("PAT_MEA_RECDATE")) Then
                    mdob = dr("PAT_MEA_RECDATE")
                End If
                If Not IsDBNull(dr("PAT_MEA_VALUE1")) Then
                    ' Val reads only the leading numeric part of the text, so text that does not
                    ' begin with a number yields 0 and the row is skipped.
                    measureValue = Val(dr("PAT_MEA_VALUE1"))
                End If
                ' Readings dated before birth, or with a zero or negative value, are dropped.
                If mdob.Date >= pat.DOB.Date AndAlso measureValue > 0 Then
                    Dim tmpRow() As DataRow
                    aRow = Nothing
                    ' The date is written as yyyy/MM/dd inside the filter expression so the
                    ' DataTable can compare it against its Date column.
                    tmpRow = months.Select("Date ='" & mdob.ToString("yyyy\/MM\/dd") & "'")
                    If Not tmpRow Is Nothing AndAlso tmpRow.Length > 0 Then
                        aRow = tmpRow(0)
                        newRow = False
                    Else
                        aRow = months.NewRow
                        aRow("Date") = mdob
                        aRow("month") = GetMonthAge(pat.DOB, mdob)
                        newRow = True
                    End If
                    aRow("val") = measureValue
                    If newRow Then
                        months.Rows.Add(aRow)
                    End If
                End If

            Next dr
        Catch e As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error reader PatientMeasurementTable method GetMeasurementTable:" & e.Message)
            Throw e
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        End Try

        Return months
    End Function
    ''' <summary>
    ''' Builds a wide table with one row per display date and one column per code in the list. When
    ''' VALUE2 is not blank the cell holds "VALUE1/VALUE2", so 120 and 80 give "120/80". Later rows
    ''' on the same date overwrite earlier ones for the same code.
    ''' </summary>
    Public Shared Function GetMeasurementTableForChart(ByVal patId As Integer, ByVal list As IList) As DataTable
        Dim sqlstmt As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim Measurements As DataTable
        Dim DbAvaliable As Boolean = False
        sqlstmt = "select * from PATIENT_MEASUREMENTS where PATIENT_ID=" & patId & " order by PAT_MEA_DATE"

        Try

            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Measurements = dbHandler.getDataTable(sqlstmt)
            DbAvaliable = True
        Catch e As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error reader PatientMeasurementTable method GetMeasurementTable:" & e.Message)
            Throw e
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        End Try

        Dim data As DataTable = getEmptyTable(list) ' get empty table
        If DbAvaliable Then
            ' Create datetime column to sort by and exclude null dates
            Measurements.Columns.Add(New DataColumn("DispDate", GetType(Date)))

            Dim newRow As Boolean = False
            Dim aRow As DataRow
            Dim measEnum As Hashtable = HWSCommon.MeasurementType.GetGPCodes

            For Each dr As DataRow In Measurements.Rows
                aRow = Nothing
                If IsDBNull(dr("PAT_MEA_DATE")) Then
                    dr("DispDate") = dr("PAT_MEA_RECDATE")
                Else
                    dr("DispDate") = dr("PAT_MEA_DATE")
                End If
                If Not IsDBNull(dr("DispDate")) Then
                    Dim tmpRow() As DataRow
                    tmpRow = data.Select("Date ='" & DirectCast(dr("DispDate"), Date).ToString("yyyy\/MM\/dd") & "'")
                    If Not tmpRow Is Nothing AndAlso tmpRow.Length > 0 Then
                        aRow = tmpRow(0)
                        newRow = False
                    Else
                        aRow = data.NewRow
                        aRow("Date") = dr("DispDate")
                        newRow = True
                    End If
                End If

                ' A new date row is added only when its code has a column. A date whose readings
                ' all use codes outside the list therefore produces no row.
                If Not aRow Is Nothing AndAlso Not IsDBNull(dr("PAT_MEA_GPCODE")) AndAlso data.Columns.Contains(dr("PAT_MEA_GPCODE").ToString) Then
                    If Trim(dr("PAT_MEA_VALUE2").ToString) <> "" Then
                        aRow(dr("PAT_MEA_GPCODE").ToString) = dr("PAT_MEA_VALUE1") & "/" & dr("PAT_MEA_VALUE2")
                    Else
                        aRow(dr("PAT_MEA_GPCODE").ToString) = dr("PAT_MEA_VALUE1")
                    End If

                    If newRow Then
                        data.Rows.Add(aRow)
                    End If

                End If
            Next

        End If

        Return data

    End Function
    ''' <summary>
    ''' This works the same way as GetMeasurementTableForChart, but it also appends PAT_MEA_SUBTYPE
    ''' after a space. A value of "5" with subtype "x" is stored as "5 x".
    ''' </summary>
    Public Shared Function GetMeasurementTable(ByVal patId As Integer, ByVal list As IList) As DataTable
        Dim sqlstmt As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim Measurements As DataTable
        Dim DbAvaliable As Boolean = False
        sqlstmt = "select * from PATIENT_MEASUREMENTS where PATIENT_ID=" & patId & " order by PAT_MEA_DATE"

        Try

            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Measurements = dbHandler.getDataTable(sqlstmt)
            DbAvaliable = True
        Catch e As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error reader PatientMeasurementTable method GetMeasurementTable:" & e.Message)
            Throw e
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        End Try

        Dim data As DataTable = getEmptyTable(list) ' get empty table
        If DbAvaliable Then
            ' Create datetime column to sort by and exclude null dates
            Measurements.Columns.Add(New DataColumn("DispDate", GetType(Date)))

            Dim newRow As Boolean = False
            Dim aRow As DataRow
            Dim measEnum As Hashtable = HWSCommon.MeasurementType.GetGPCodes

            For Each dr As DataRow In Measurements.Rows
                aRow = Nothing
                If IsDBNull(dr("PAT_MEA_DATE")) Then
                    dr("DispDate") = dr("PAT_MEA_RECDATE")
                Else
                    dr("DispDate") = dr("PAT_MEA_DATE")
                End If
                If Not IsDBNull(dr("DispDate")) Then
                    Dim tmpRow() As DataRow
                    tmpRow = data.Select("Date ='" & DirectCast(dr("DispDate"), Date).ToString("yyyy\/MM\/dd") & "'")
                    If Not tmpRow Is Nothing AndAlso tmpRow.Length > 0 Then
                        aRow = tmpRow(0)
                        newRow = False
                    Else
                        aRow = data.NewRow
                        aRow("Date") = dr("DispDate")
                        newRow = True
                    End If
                End If

                If Not aRow Is Nothing AndAlso Not IsDBNull(dr("PAT_MEA_GPCODE")) AndAlso data.Columns.Contains(dr("PAT_MEA_GPCODE").ToString) Then
                    Dim value2Text As String = dr("PAT_MEA_VALUE2").ToString
                    If Trim(value2Text) <> "" Then
                        aRow(dr("PAT_MEA_GPCODE").ToString) = dr("PAT_MEA_VALUE1") & "/" & dr("PAT_MEA_VALUE2")
                    Else
                        aRow(dr("PAT_MEA_GPCODE").ToString) = dr("PAT_MEA_VALUE1")
                    End If

                    If Trim(dr("PAT_MEA_SUBTYPE").ToString) <> "" Then
                        ' The subtype is appended to whatever text the cell holds at this point,
                        ' so it follows the value or value pair written just above.
                        aRow(dr("PAT_MEA_GPCODE").ToString) = aRow(dr("PAT_MEA_GPCODE").ToString).ToString & " " & dr("PAT_MEA_SUBTYPE").ToString
                    End If
                    If newRow Then
                        data.Rows.Add(aRow)
                    End If

                End If
            Next

        End If

        Return data

    End Function
    ''' <summary>
    ''' Creates a typed Date column and then one column per list entry that appears in the
    ''' GetGPCodes map, named by the mapped value. Unmapped and repeated entries are skipped.
    ''' Columns built from a name alone are string columns, so the measurement cells hold text.
    ''' </summary>
    Private Shared Function getEmptyTable(ByVal list As IList) As DataTable
        Dim meas As HWSCommon.MeasurementEnum
        Dim dt As DataTable
        Dim measurementTypes As Hashtable = HWSCommon.MeasurementType.GetGPCodes
        dt = New DataTable
        dt.Columns.Add(New DataColumn("Date", GetType(Date)))
        For Each meas In list
            If measurementTypes.Contains(meas) AndAlso Not dt.Columns.Contains(measurementTypes(meas)) Then
                dt.Columns.Add(New DataColumn(measurementTypes(meas)))
            End If

        Next

        Return dt
    End Function

    ' Sets the list passed to the methods to the codes on the Measurement type
    '  with default on
    Public Shared Sub GetDefaultCodes(ByVal list As IList)
        Dim sqlstmt As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim dr As IDataReader
        Dim gpcode As String
        Dim meaCode As Hashtable
        ' The list is cleared before the query, so if the query fails the caller is left with an
        ' empty list.
        list.Clear()
        sqlstmt = "select distinct MEASURE_TYPE_GPCODE from MEASURE_TYPE where MEASURE_TYPE_DEFAULT_LIST = '1'"
        Try
            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            dr = dbHandler.executeQry(sqlstmt)

            meaCode = HWSCommon.MeasurementType.GetMeaEnumCode
            While dr.Read
                gpcode = CStr(dr.Item(0).ToString)
                ' Blank codes and codes without an entry in GetMeaEnumCode are left out. Only the
                ' mapped enum values are added.
                If Trim(gpcode) <> "" AndAlso meaCode.ContainsKey(gpcode) Then
                    list.Add(meaCode.Item(gpcode))
                End If
            End While
            ' The handler is released here on success and in the catch block on failure, since
            ' there is no Finally block.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        Catch e As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientMeasureTable: Method GetDefaultTable:" & e.Message)
            Throw e
        End Try

    End Sub

    ' loads list with the measurment codes for the patitnet
    Public Shared Sub GetPatientCodes(ByVal list As IList, ByVal patId As Integer, ByVal staff_id As Integer)
        Dim sqlstmt As String
        Dim dbHandler As HWSCommon.IDBHandler
        Dim dr As IDataReader
        Dim gpcode As String
        Dim meaCode As Hashtable
        list.Clear()
        sqlstmt = "select distinct MEASURE_TYPE_GPCODE from MEASURE_TYPE,PATIENT_MEASURE_LIST where PATIENT_MEASURE_LIST.Patient_id = {0} and PATIENT_MEASURE_LIST.MEASURE_GPCODE = MEASURE_TYPE.MEASURE_TYPE_GPCODE and STAFF_ID = {1}"
        ' Both arguments are Integers, so String.Format writes them into the query as plain
        ' numbers.
        sqlstmt = String.Format(sqlstmt, patId, staff_id)
        Try
            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            dr = dbHandler.executeQry(sqlstmt)

            meaCode = HWSCommon.MeasurementType.GetMeaEnumCode
            While dr.Read
                gpcode = CStr(dr.Item(0).ToString)
                If Trim(gpcode) <> "" AndAlso meaCode.ContainsKey(gpcode) Then
                    list.Add(meaCode.Item(gpcode))
                End If
            End While
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        Catch e As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientMeasureTable: Method GetDefaultTable:" & e.Message)
            Throw e
        End Try
    End Sub
End Class
