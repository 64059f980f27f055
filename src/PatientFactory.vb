' Turns rows of the PATIENT table into Patient objects and describes that table to the
' SearchObject report framework. Each lookup builds a SQL string, borrows a handler from
' DBPoolHandlerFactory, runs it with executeQry and passes every row to setPatientDetails, which
' is where column values are copied onto a Patient. The handler is handed back to the pool on both
' the success and the failure path. Queries that start from baseSearchQry select only the columns
' setPatientDetails reads, so the two must be kept in step. The form-driven search builds its
' WHERE clause through makeName, makeMedicareQry and RemoveTrailingAND, while the instance members
' answer ISearchableObject with field lists for PATIENT and its child tables and pass report work
' to DataSetCreator.
Imports CustomControls
Imports HWSCommon
Imports SearchObject
Imports System.Windows.Forms
Imports System.Data

''' <summary>
''' Row loading is done by Shared methods, so callers never need an instance for that. The
''' ISearchableObject members are instance members, and most of them are Private, so the search
''' framework reaches them only through the interface.
''' </summary>
Public Class PatientFactory
    Implements ISearchableObject
    ''' <summary>
    ''' Column list shared by GetPatientsAbove65, GetPatientsByFamily and both search overloads. It
    ''' ends in "where " so each caller appends only a condition. It lists every column
    ''' setPatientDetails reads, and no others. A column added to setPatientDetails without being
    ''' added here makes every reader built from this string fail on that column name. The select *
    ''' queries elsewhere in this class are not affected.
    ''' </summary>
    Private Shared baseSearchQry As String = "select patient_id,patient_lname,patient_fname,patient_mi,patient_title,patient_pref_name,patient_dob,patient_medicare,PATIENT_MEDICARE_EXT,family_id,patient_sex,patient_active,patient_deceased,PATIENT_FILE_NUMBER,PATIENT_FAMILY_HEAD,PATIENT_NUMBER,PATIENT_APP_DNA,PATIENT_APP_COUNT,PATIENT_NEXT_INCOMP_REMIND_DATE,PATIENT_BILLING_TYPE,PATIENT_BILL_AGENCY_CODE, PATIENT_NEXTOFKIN,PATIENT_NEXTOFKIN_PHONE from patient where "

    ''' <summary>
    ''' Builds one Patient from the row the caller's reader is already on. It never calls Read, so
    ''' the caller must advance the reader first and keeps ownership of it and its connection.
    ''' </summary>
    Public Shared Function getPatientByReader(ByVal rec As IDataReader, Optional ByVal details As Boolean = False) As Patient
        Dim ret As Patient
        ' A null PATIENT_ID skips construction entirely, so ret is never assigned and the function
        ' returns Nothing. Callers therefore have to check the result before using it.
        If Not IsDBNull(rec.Item("PATIENT_ID")) Then
            ret = New Patient(rec.Item("patient_id").ToString)
            ' The details flag is passed through unchanged, and the whole row is read by
            ' setPatientDetails, which any lookup in this class also uses.
            setPatientDetails(rec, ret, details)
            ' clearDirty runs after every property has been set from the row. Moving it before
            ' setPatientDetails would leave the loading assignments in place after it.
            ret.clearDirty()
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Loads a patient by primary key with select *, which returns a superset of the columns
    ''' setPatientDetails needs. The id is an Integer, so concatenation gives a plain numeric
    ''' literal, for example "select * from patient where patient_id =42".
    ''' </summary>
    Public Shared Function getPatientById(ByVal id As Integer, Optional ByVal details As Boolean = False) As Patient
        Dim patients As New Collection
        Dim qry As String = "select * from patient where patient_id =" & id
        Dim dbHand As IDBHandler
        Dim retPt As Patient
        Dim reader As IDataReader

        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbHand.executeQry(qry)
            ' Each row read replaces retPt, so the Patient built from the last row is the one
            ' returned. When no row matches, retPt is never assigned and Nothing is returned.
            Do While reader.Read
                retPt = New Patient(reader.Item("patient_id").ToString)
                setPatientDetails(reader, retPt, details)
                retPt.clearDirty()
            Loop
            ' The handler goes back to the pool here on success and in the Catch on failure, so
            ' neither path keeps a pooled connection.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
            Trace.WriteLineIf(TraceBS.Enabled, "PatientFactory: getPatientbyID: " & ex.Message)
            ' Callers get a generic exception with a fixed message. The underlying message reaches
            ' only the trace when TraceBS is enabled, so check the trace output when diagnosing a
            ' failed load.
            Throw New Exception("Patient could not be retrieved!")
        End Try

        Return retPt
    End Function

    ''' <summary>
    ''' Returns a Patients list of everyone whose date of birth lies more than 65 years before the
    ''' database server's current date. It uses baseSearchQry, so only the columns listed there are
    ''' read.
    ''' </summary>
    Public Shared Function GetPatientsAbove65() As Patients
        Dim vPts As New Patients
        Dim dbHand As IDBHandler
        Dim qry As String = baseSearchQry
        ' The subquery against the single-row rdb$database table gives the server's 'today' as a
        ' date, and addyear with -65 moves it back 65 years. The test is a strict less-than, so a
        ' patient born exactly 65 years ago today is not returned; one born a day earlier is.
        qry &= " patient.PATIENT_DOB < addyear((select cast('today' as date) from rdb$database),-65)"

        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = dbHand.executeQry(qry)
            ' Each Patient is added to vPts and then filled from the same row by
            ' setPatientDetails, with the details flag False.
            While reader.Read()
                Dim pt As Patient = New Patient(reader.Item("patient_id").ToString())
                vPts.Add(pt)
                setPatientDetails(reader, pt, False)
            End While
            ' Returning from inside Try still runs the Finally block, so the handler is freed
            ' after every row has been read and before the caller receives the list.
            Return vPts
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:search: " & ex.Message)
            ' The caught exception is rethrown as it stands, after its message is traced. The name
            ' lookups instead replace the exception with a generic one.
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

    ''' <summary>
    ''' Finds patients by last name. The result is a VB Collection ordered by last name then first
    ''' name, which is indexed from 1 rather than from 0.
    ''' </summary>
    Public Shared Function getPatientsByLastName(ByVal lastname As String, Optional ByVal vLike As Boolean = False, Optional ByVal details As Boolean = False) As Collection
        Dim qry As String
        Dim patients As New Collection

        ' With vLike a "%" is appended before quoting, so "Smi" matches "Smith" and "Smithers".
        ' Without it the name must be equal, so "Smi" matches only "Smi". DBFunction.StringToDB
        ' prepares the value for the SQL text in both branches.
        If vLike Then
            qry = "select * from patient where patient_lname like " & DBFunction.StringToDB(lastname & "%", False, True, True) & " order by patient_lname,patient_fname"
        Else
            qry = "select * from patient where patient_lname=" & DBFunction.StringToDB(lastname, False, True, True) & " order by patient_lname,patient_fname"
        End If

        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim retPt As Patient
            Dim reader As IDataReader
            reader = dbHand.executeQry(qry)
            ' Every matching row becomes its own Patient, filled by setPatientDetails and cleared
            ' with clearDirty before being added. An empty result gives an empty Collection rather
            ' than Nothing.
            Do While reader.Read
                retPt = New Patient(reader.Item("patient_id").ToString)
                setPatientDetails(reader, retPt, details)
                retPt.clearDirty()
                patients.Add(retPt)
            Loop
            ' Freed on success here and in the Catch below, so one handler is borrowed and
            ' returned once per call.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
            Trace.WriteLineIf(TraceBS.Enabled, "PatientFactory: getPatientbyLastName: " & ex.Message)
            ' The original error is traced, then replaced by a generic "Could not retrieve
            ' patient!" exception.
            Throw New Exception("Could not retrieve patient!")
        End Try
        Return patients
    End Function

    ''' <summary>
    ''' Same shape as getPatientsByLastName, but the condition is on patient_fname. Results are
    ''' still ordered by last name first, so patients sharing a first name come back grouped by
    ''' family name.
    ''' </summary>
    Public Shared Function getPatientsByFirstName(ByVal firstname As String, Optional ByVal vLike As Boolean = False, Optional ByVal details As Boolean = False) As Collection
        Dim qry As String
        Dim patients As New Collection

        ' vLike turns the first name into a prefix match by appending "%". Otherwise only exact
        ' equality is used.
        If vLike Then
            qry = "select * from patient where patient_fname like " & DBFunction.StringToDB(firstname & "%", False, True, True) & " order by patient_lname,patient_fname"
        Else
            qry = "select * from patient where patient_fname=" & DBFunction.StringToDB(firstname, False, True, True) & " order by patient_lname,patient_fname"
        End If

        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim retPt As Patient
            Dim reader As IDataReader
            reader = dbHand.executeQry(qry)
            Do While reader.Read
                retPt = New Patient(reader.Item("patient_id").ToString)
                setPatientDetails(reader, retPt, details)
                retPt.clearDirty()
                patients.Add(retPt)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
            Trace.WriteLineIf(TraceBS.Enabled, "PatientFactory: getPatientbyFirstName: " & ex.Message)
            Throw New Exception("Could not retrieve patient!")
        End Try
        Return patients
    End Function

    ''' <summary>
    ''' Combines the last-name and first-name conditions with AND, so a row must satisfy both. The
    ''' same vLike choice applies to both names at once; one cannot be a prefix match while the
    ''' other is exact.
    ''' </summary>
    Public Shared Function getPatientsByLastFirstName(ByVal lastname As String, ByVal firstname As String, Optional ByVal vLike As Boolean = False, Optional ByVal details As Boolean = False) As Collection
        Dim qry As String
        Dim patients As New Collection

        ' Example with vLike: "Sm" and "Jo" give a last name like "Sm%" and a first name like
        ' "Jo%", so "Smith, John" matches but "Brown, John" does not.
        If vLike Then
            qry = "select * from patient where patient_lname like " & DBFunction.StringToDB(lastname & "%", False, True, True) & " and patient_fname like " & DBFunction.StringToDB(firstname & "%", False, True, True) & " order by patient_lname,patient_fname"
        Else
            qry = "select * from patient where patient_lname = " & DBFunction.StringToDB(lastname, False, True, True) & " and patient_fname = " & DBFunction.StringToDB(firstname, False, True, True) & " order by patient_lname,patient_fname"
        End If
        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim retPt As Patient
            Dim reader As IDataReader = dbHand.executeQry(qry)
            Do While reader.Read
                retPt = New Patient(reader.Item("patient_id").ToString)
                setPatientDetails(reader, retPt, details)
                retPt.clearDirty()
                patients.Add(retPt)
            Loop

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
            Trace.WriteLineIf(TraceBS.Enabled, "PatientFactory: getPatientbyLastFirstName: " & ex.Message)
            Throw New Exception("Could not retrieve patient!")
        End Try

        Return patients
    End Function

    ''' <summary>
    ''' Builds both name conditions by hand instead of through DBFunction.StringToDB. A blank name
    ''' matches anything, a name containing "*" is used as a pattern, and any other name is a prefix
    ''' match.
    ''' </summary>
    Public Shared Function getPatientsByLastFirstNameMI(ByVal lastname As String, ByVal firstname As String, ByVal middleInitial As String, Optional ByVal vLike As Boolean = False, Optional ByVal details As Boolean = False) As Collection
        Dim qry As String
        Dim patients As New Collection
        qry = "select * from patient where "

        ' Nothing or whitespace gives patient_lname like '%'. In SQL that matches every non-null
        ' last name, so a blank last name puts no limit on the name beyond excluding NULLs.
        If lastname Is Nothing OrElse Trim(lastname) = "" Then
            qry &= "patient_lname like '%'"
        ElseIf lastname.IndexOf("*") >= 0 Then
            lastname = lastname.Replace("*", "%")
            ' Single quotes are doubled so the value stays inside its SQL literal: O'Brien becomes
            ' 'O''Brien'. Trimming happens after the "*" replacement, so outer spaces are removed
            ' in both the pattern branch and the prefix branch.
            qry &= "patient_lname like '" & Trim(lastname).Replace("'", "''") & "' "
        Else
            ' With no "*", a trailing "%" makes the name a prefix match: "Smi" becomes like
            ' 'Smi%'.
            qry &= "patient_lname like '" & Trim(lastname).Replace("'", "''") & "%' "

        End If

        ' First-name handling follows the same three cases and is joined to the last-name
        ' condition with "and". When both names are blank, the query returns every patient whose
        ' names are both non-null.
        If firstname Is Nothing OrElse Trim(firstname) = "" Then
            qry &= "and patient_fname like '%'"
        ElseIf firstname.IndexOf("*") >= 0 Then
            firstname = firstname.Replace("*", "%")
            qry &= "and patient_fname like '" & Trim(firstname).Replace("'", "''") & "' "
        Else
            qry &= "and patient_fname like '" & Trim(firstname).Replace("'", "''") & "%' "
        End If
        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim retPt As Patient
            Dim reader As IDataReader
            ' Each row is loaded with setPatientDetails and clearDirty, the same way as the other
            ' name lookups. The query has no ORDER BY, so the rows come back in the order the
            ' database chooses.
            reader = dbHand.executeQry(qry)
            Do While reader.Read
                retPt = New Patient(reader.Item("patient_id").ToString)
                setPatientDetails(reader, retPt, details)
                retPt.clearDirty()
                patients.Add(retPt)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
            Trace.WriteLineIf(TraceBS.Enabled, "PatientFactory: getPatientbyLastFirstNameMI: " & ex.Message)
            Throw New Exception("Could not retrieve patient!")
        End Try
        Return patients
    End Function

    ''' <summary>
    ''' Lists the patients sharing a family_id. pid defaults to -1, which means no patient is left
    ''' out; any other value removes that patient from the list.
    ''' </summary>
    Public Shared Function GetPatientsByFamily(ByVal familyId As Integer, Optional ByVal pid As Integer = -1) As Patients
        Dim qry As String
        Dim pts As New Patients

        qry = baseSearchQry
        ' familyId is an Integer, so it is concatenated directly as a number after the "where " at
        ' the end of baseSearchQry.
        qry &= " family_id = " & familyId
        ' Example: familyId 12 with pid 40 gives "... where  family_id = 12 AND PATIENT_ID <>"
        ' followed by DBFunction.IntToDB(40). That lists the other members of family 12 without
        ' patient 40.
        If pid <> -1 Then
            qry &= " AND PATIENT_ID <>" & DBFunction.IntToDB(pid)
        End If
        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim p As Patient
            Dim reader As IDataReader = dbHand.executeQry(qry)
            Do While reader.Read
                p = New Patient(reader.Item("patient_id").ToString)
                ' setPatientDetails is called with its default detail value of False.
                setPatientDetails(reader, p)
                p.clearDirty()
                pts.Add(p)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
            Trace.WriteLineIf(TraceBS.Enabled, "PatientFactory: getPatientsbyFamily: " & ex.Message)
            ' The failure is traced, then surfaced as a generic "Could not retrieve patient
            ' families." exception, and the handler has already been freed in this Catch.
            Throw New Exception("Could not retrieve patient families.")
        End Try
        Return pts
    End Function

    ''' <summary>
    ''' Builds a WHERE clause from the search form's controls and returns the matching patients.
    ''' Controls are recognised by name with a case-insensitive StrComp: txtSPName for a name,
    ''' txtSPDOB for a date of birth and txtSPMedicare for a Medicare number.
    ''' </summary>
    Public Shared Function search(ByVal c As CustomControlCollection) As Patients
        Dim i As Integer
        Dim expr As String = ""
        Dim cpt As Integer
        Dim y As String

        ' cpt counts how many recognised controls have added a condition so far. " AND " is
        ' written before an item only once cpt is above zero, so no AND is placed ahead of the
        ' first condition.
        For i = 0 To c.Count - 1
            If cpt > 0 Then
                expr &= " AND "
            End If

            Dim ctlItem As ICustomControl = c.item(i)
            ' The typed text goes through makeName, which splits "last, first" and returns one or
            ' two LIKE conditions already joined with AND.
            If StrComp(ctlItem.Name, "txtSPName", CompareMethod.Text) = 0 Then
                y = makeName(ctlItem.Text)
                cpt += 1
            ElseIf StrComp(ctlItem.Name, "txtSPDOB", CompareMethod.Text) = 0 Then
                ' CType requires the control named txtSPDOB to be a CDateTextBox; any other
                ' control type raises InvalidCastException. The date must match exactly, with no
                ' range.
                y = " PATIENT_DOB=" & DBFunction.DateToDB(CType(ctlItem, CDateTextBox).Value)
                cpt += 1
            ElseIf StrComp(ctlItem.Name, "txtSPMedicare", CompareMethod.Text) = 0 Then
                ' This branch reads the control's val property rather than Text, and
                ' makeMedicareQry turns it into a prefix LIKE condition.
                y = makeMedicareQry(ctlItem.val)
                cpt += 1
            End If
            expr &= y
        Next

        Dim attTypes As New Patients

        Dim qry As String = baseSearchQry
        ' expr is trimmed and any trailing AND is stripped before it follows the "where " of
        ' baseSearchQry.
        qry &= RemoveTrailingAND(Trim(expr))

        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim retPt As Patient
            Dim reader As IDataReader = dbHand.executeQry(qry)
            ' Patients are added and then filled from the same row, as in GetPatientsAbove65. The
            ' handler is freed in Finally on both paths.
            While reader.Read()
                retPt = New Patient(reader.Item("patient_id").ToString())
                attTypes.Add(retPt)
                setPatientDetails(reader, retPt, False)
            End While
            Return attTypes

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:search: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

    ''' <summary>
    ''' Quick search by patient number. A "%" is appended, so "12" matches numbers starting with 12,
    ''' such as 12, 120 and 1234, with no other condition applied.
    ''' </summary>
    Public Shared Function search(ByVal number As String) As Patients
        Dim attTypes As New Patients

        Dim qry As String = baseSearchQry
        qry &= " patient_number like " & DBFunction.StringToDB(number & "%", False, True, True)

        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim retPt As Patient
            Dim reader As IDataReader = dbHand.executeQry(qry)
            While reader.Read()
                retPt = New Patient(reader.Item("patient_id").ToString())
                attTypes.Add(retPt)
                setPatientDetails(reader, retPt, False)
            End While
            Return attTypes

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:search: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

    ''' <summary>
    ''' Turns a Medicare search value into a prefix LIKE condition. Example: " 2123*4 " is trimmed
    ''' to "2123*4", gets "%" appended and has "*" replaced, giving PATIENT_MEDICARE LIKE with the
    ''' pattern "2123%4%".
    ''' </summary>
    Private Shared Function makeMedicareQry(ByVal param As String) As String
        Try
            param = Trim(param)
            ' The "%" is appended before the "*" replacement. A value that already ends in "*"
            ' therefore ends in "%%", which matches the same strings as a single "%".
            Return " PATIENT_MEDICARE " & getOperator(param) & DBFunction.StringToDB((param & "%").Replace("*", "%"), False, True, True)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:makeMedicareQry: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Strips a final "AND" left at the end of the assembled condition. Example: "X=1 AND" becomes
    ''' "X=1 ". EndsWith compares case-sensitively, so a lowercase "and" is left in place.
    ''' </summary>
    Private Shared Function RemoveTrailingAND(ByVal qry As String) As String
        Try
            qry = Trim(qry)
            If Not qry.EndsWith("AND") Then Return qry
            ' Only the three letters are removed, and any space before them stays. The space does
            ' no harm because the caller appends nothing after this text.
            Return qry.Substring(0, qry.Length - 3)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:RemoveTrailingAND: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns free text such as "smith, jo" into SQL conditions on PATIENT_LNAME and PATIENT_FNAME.
    ''' The text is upper-cased first, so both helpers see "SMITH, JO".
    ''' </summary>
    Private Shared Function makeName(ByVal name As String) As String
        Dim retVal As String
        Try
            Dim partsCol As New Collection

            Dim tempVal As String
            'uppercase and trim the name 
            name = UCase(Trim(name))
            'get last name from name string and add to collection if not empty
            tempVal = getLastName(name)
            ' Example: getLastName on "SMITH, JO" gives the last-name condition with pattern
            ' "SMITH%". NameFunctions.isBlank decides whether it is kept.
            If Not NameFunctions.isBlank(tempVal) Then partsCol.Add(tempVal)
            'get firstname from name string and add to collection if not empty
            tempVal = getFirstName(name)
            If Not NameFunctions.isBlank(tempVal) Then
                ' The " AND " separator is added only when a last-name condition is already
                ' present. A first name on its own, as in ", JO", therefore yields a single
                ' condition with no leading AND.
                If partsCol.Count > 0 Then partsCol.Add(" AND ")
                partsCol.Add(tempVal)
            End If
            'compile the name collection into a string, and return
            retVal = NameFunctions.compileCollection(partsCol)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:makeName: " & ex.Message)
            Throw ex
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Returns the last-name condition from "last, first" text, or an empty string when there is no
    ''' last name. Without a "*" in the name, a trailing wildcard is added, so the name always acts
    ''' as a prefix unless it carries its own wildcard.
    ''' </summary>
    Private Shared Function getLastName(ByVal name As String) As String
        Dim tempVal As String, retVal As String
        Dim commaPos As Integer
        Try
            commaPos = name.IndexOf(",")
            ' The test is > 0, not >= 0. A comma in the first position, as in ",JO", means there
            ' is no last name and falls through to the empty result.
            If commaPos > 0 Then
                tempVal = Trim(name.Substring(0, commaPos))
                ' Example: "SMITH" has no "*", becomes "SMITH*" and then "SMITH%". "SM*TH" already
                ' has one, so it stays a pattern and becomes "SM%TH" with no trailing wildcard.
                If Trim(tempVal).IndexOf("*") < 0 Then
                    tempVal &= "*"
                End If
                retVal = "PATIENT_LNAME " & getOperator(tempVal) & DBFunction.StringToDB(tempVal.Replace("*", "%"), False, True, True)
            ElseIf commaPos = -1 AndAlso name.Length > 0 Then
                tempVal = Trim(name.Substring(0, name.Length))
                If Trim(tempVal).IndexOf("*") < 0 Then
                    tempVal &= "*"
                End If
                retVal = "PATIENT_LNAME " & getOperator(tempVal) & DBFunction.StringToDB(tempVal.Replace("*", "%"), False, True, True)
            Else
                retVal = String.Empty
            End If
            Return retVal
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:getLastName: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the first-name condition from the text after the first comma, or an empty string
    ''' when there is no comma or nothing follows it.
    ''' </summary>
    Private Shared Function getFirstName(ByVal name As String) As String
        Dim commaPos As Integer
        Dim tempVal As String
        Dim parts() As String
        Try
            commaPos = name.IndexOf(",")
            If commaPos > -1 Then
                ' Moves past the comma itself, so "SMITH, JO" (comma at 5) takes the substring
                ' from index 6, " JO", which is trimmed to "JO".
                commaPos += 1
                tempVal = name.Substring(commaPos, name.Length - commaPos)
                'tempVal contains everything from first char after comma
                tempVal = Trim(tempVal)
                ' "SMITH," has nothing after the comma, so no first-name condition is made and the
                ' search is on last name only.
                If tempVal = String.Empty Then Return String.Empty
                ' Only the text up to any further comma is used: "SMITH, JO, X" yields "JO" as the
                ' first name and ignores " X".
                parts = tempVal.Split(","c)
                tempVal = parts(0)
                ' The same wildcard rule as getLastName applies: "JO" becomes "JO*" and then the
                ' prefix pattern "JO%".
                If Trim(tempVal).IndexOf("*") < 0 Then tempVal &= "*"
                Return "PATIENT_FNAME " & getOperator(tempVal) & DBFunction.StringToDB(tempVal.Replace("*", "%"), False, True, True)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:getFirstName: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Ignores param and returns " LIKE " for every input, so every name and Medicare criterion
    ''' built by this class is a pattern match.
    ''' </summary>
    Private Shared Function getOperator(ByVal param As String) As String
        Try
            Return " LIKE "
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "PatientDBLayer:getOperator: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns a PatientDetails typed as Patient; PatientDetails must therefore derive from
    ''' Patient.
    ''' </summary>
    Public Shared Function createNewPatient() As Patient
        Return New PatientDetails
    End Function

    ''' <summary>
    ''' Copies one reader row onto p. The reader must be positioned on a row and must expose every
    ''' column read here, which both select * and baseSearchQry do.
    ''' </summary>
    Friend Shared Sub setPatientDetails(ByVal reader As IDataReader, ByVal p As Patient, Optional ByVal detail As Boolean = False)
        ' The string, date and integer columns go through DBFunction helpers, which take care of
        ' DBNull.
        p.name.lastName = DBFunction.DBtoString(reader("patient_lname"))
        p.name.firstName = DBFunction.DBtoString(reader("patient_fname"))
        p.name.middleInitial = DBFunction.DBtoString(reader("patient_mi"))
        p.name.title = DBFunction.DBtoString(reader("patient_title"))
        p.name.prefName = DBFunction.DBtoString(reader("patient_pref_name"))
        p.DOB = DBFunction.DBToDate(reader("patient_dob"))
        p.medicare = DBFunction.DBtoString(reader.Item("patient_medicare"))
        p.medicareExt = DBFunction.DBtoString(reader.Item("PATIENT_MEDICARE_EXT"))
        ' A null family_id is stored as -1 so FamilyID never has to represent a missing value. The
        ' null check uses the column's ordinal from GetOrdinal.
        If Not reader.IsDBNull(reader.GetOrdinal("family_id")) Then
            p.FamilyID = DBFunction.DBToInt(reader, "family_id", False)
        Else
            p.FamilyID = -1
        End If
        p.IsHead = DBFunction.DBToBool(reader("PATIENT_FAMILY_HEAD"))
        ' Sex is converted with ToString directly; a DBNull value's ToString gives an empty
        ' string.
        p.sex = reader.Item("patient_sex").ToString
        ' The column records whether the patient is active, and the object stores the opposite, so
        ' a true PATIENT_ACTIVE gives isInactive False. It is read after Deceased, whose setter
        ' marks a deceased patient inactive, so the stored value stands.
        p.Deceased = DBFunction.DBToBool(reader.Item("PATIENT_DECEASED").ToString)
        p.isInactive = Not (DBFunction.DBToBool(reader.Item("PATIENT_ACTIVE").ToString))
        p.fileNo = DBFunction.DBtoString(reader("PATIENT_FILE_NUMBER"))
        ' PatientNumber, DNACount and APPCount all go through DBFunction.DBToInt with the same
        ' False argument.
        p.PatientNumber = DBFunction.DBToInt(reader, "PATIENT_NUMBER", False)
        p.DNACount = DBFunction.DBToInt(reader, "PATIENT_APP_DNA", False)
        p.APPCount = DBFunction.DBToInt(reader, "PATIENT_APP_COUNT", False)
        p.PatientBillType = DBFunction.DBtoString(reader("PATIENT_BILLING_TYPE"))
        p.PatientAgrencyCode = DBFunction.DBtoString(reader("PATIENT_BILL_AGENCY_CODE"))
        ' The next incomplete-reminder date decides the reminder flag. A date on or before today
        ' sets it: a date of yesterday gives True, tomorrow gives False. A default DateTime from
        ' DBToDate gives False.
        Dim temp As DateTime = DBFunction.DBToDate(reader("PATIENT_NEXT_INCOMP_REMIND_DATE"))
        p.setHasCurrentReminders(temp <> Nothing AndAlso temp.Date <= Today.Date)
        p.NextOfKin = DBFunction.DBtoString(reader("PATIENT_NEXTOFKIN"))
        p.NextOfKinPhone = DBFunction.DBtoString(reader("PATIENT_NEXTOFKIN_PHONE"))
    End Sub

    ''' <summary>
    ''' The mandatory field list is the same as the primary-key list, so PATIENT_ID is the only
    ''' mandatory field.
    ''' </summary>
    Private Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function

    ''' <summary>
    ''' One IntType field for PATIENT_ID on table PATIENT. It has an empty header name and uses the
    ''' same names for the database and the XML output.
    ''' </summary>
    Private Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim ret As New Fields
        Dim fld As Field
        fld = New Field
        fld.DBFieldName = "PATIENT_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.IntType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_ID"
        fld.XmlTableName = TableName
        ret.Add(fld)
        Return ret
    End Function

    ''' <summary>
    ''' Lists the PATIENT columns the search framework may filter on or show, then optionally the
    ''' related tables. Each Field carries its database column, its display and header labels, its
    ''' type, and TableName for both the table and the XML table.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields

        Dim ret As New Fields
        Dim fld As Field

        fld = New Field
        ' PATIENT_NUMBER is IntType here, while the quick search overload matches it as text with
        ' LIKE.
        fld.DBFieldName = "PATIENT_NUMBER"
        fld.DisplayName = "Number"
        fld.DefaultHeaderName = "Number"
        fld.FieldType = FieldType.IntType
        fld.TableName = Me.TableName
        fld.XmlName = "PATIENT_NUMBER"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_TITLE"
        fld.DefaultHeaderName = "Title"
        fld.DisplayName = "Title"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_TITLE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_LNAME"
        fld.DefaultHeaderName = "Last name"
        fld.DisplayName = "Last Name"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_LNAME"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_FNAME"
        fld.DefaultHeaderName = "First Name"
        fld.DisplayName = "First Name"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_FNAME"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_MI"
        fld.DefaultHeaderName = "Middle Name"
        fld.DisplayName = "Middle Name"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MI"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DOB"
        fld.DefaultHeaderName = "DOB"
        fld.DisplayName = "Date Of Birth"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DOB"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_MEDICARE"
        fld.DefaultHeaderName = "Medicare No"
        fld.DisplayName = "Medicare No"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MEDICARE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_MEDICARE_EXT"
        fld.DefaultHeaderName = "Medicare Ext"
        fld.DisplayName = "Medicare No Ext"
        fld.FieldType = FieldType.IntType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MEDICARE_EXT"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        ' PATIENT_MEDICARE_VALIDTO is listed as searchable, but setPatientDetails does not read
        ' it.
        fld.DBFieldName = "PATIENT_MEDICARE_VALIDTO"
        fld.DefaultHeaderName = "Medicare Valid"
        fld.DisplayName = "Medicare Valid To"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MEDICARE_VALIDTO"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_PREF_NAME"
        fld.DefaultHeaderName = "Pref Name"
        fld.DisplayName = "Pref Name"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_PREF_NAME"
        fld.XmlTableName = TableName
        ret.Add(fld)

        ' EnumType with a Sex formatter, which the framework uses to present the stored value. It
        ' is the only field in this list that sets EnumFormatter.
        fld = New Field
        fld.DBFieldName = "PATIENT_SEX"
        fld.DefaultHeaderName = "Sex"
        fld.DisplayName = "Sex"
        fld.FieldType = FieldType.EnumType
        fld.EnumFormatter = New Sex
        fld.TableName = Me.TableName
        fld.XmlName = "PATIENT_SEX"
        fld.XmlTableName = TableName
        ret.Add(fld)

        ' PATIENT_DOB appears a second time as a calculated field with an Age formatter. Its
        ' XmlName, PATIENT_AGE, keeps it apart from the date-of-birth field above, which shares
        ' the same database column.
        fld = New Field
        fld.DBFieldName = "PATIENT_DOB"
        fld.DefaultHeaderName = "Age"
        fld.DisplayName = "Age"
        fld.FieldType = FieldType.CalculatedFieldType
        fld.CalculatedFieldFormatter = New Age
        fld.TableName = Me.TableName
        fld.XmlName = "PATIENT_AGE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_SEXUALITY"
        fld.DisplayName = "Sexuality"
        fld.DefaultHeaderName = "Sexuality"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_SEXUALITY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_PENSION_STATUS"
        fld.DisplayName = "Pension Status"
        fld.DefaultHeaderName = "Pension Status"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_PENSION_STATUS"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_PENSION_NUMBER"
        fld.DisplayName = "Pension Number"
        fld.DefaultHeaderName = "Pension Number"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_PENSION_NUMBER"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_PENSION_NUMBEREXPIRY"
        fld.DisplayName = "Pension Card Expiry"
        fld.DefaultHeaderName = "Pension Card Expiry"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_PENSION_NUMBEREXPIRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DVA_NUMBER"
        fld.DisplayName = "DVA Number"
        fld.DefaultHeaderName = "DVA Number"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DVA_NUMBER"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DVA_NUMBEREXPIRY"
        fld.DisplayName = "DVA Card Expiry"
        fld.DefaultHeaderName = "DVA Card Expiry"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DVA_NUMBEREXPIRY"
        fld.XmlTableName = TableName
        ret.Add(fld)


        fld = New Field
        fld.DBFieldName = "PATIENT_SAFETY_NET_NO"
        fld.DisplayName = "Safety Net No"
        fld.DefaultHeaderName = "Safety Net No"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_SAFETY_NET_NO"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_SAFETY_NET_NOEXPIRY"
        fld.DisplayName = "Safety Net Expiry"
        fld.DefaultHeaderName = "Safety Net Expiry"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_SAFETY_NET_NOEXPIRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_HOSPITAL_UR_NO"
        fld.DisplayName = "Hospital UR No"
        fld.DefaultHeaderName = "Hospital UR No"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_HOSPITAL_UR_NO"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_HOSPITAL_UR_NOEXPIRY"
        fld.DisplayName = "Hospital UR Expiry"
        fld.DefaultHeaderName = "Hospital UR Expiry"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_HOSPITAL_UR_NOEXPIRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_WORK_COVER_NO"
        fld.DisplayName = "WorkCover No"
        fld.DefaultHeaderName = "WorkCover No"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_WORK_COVER_NO"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_WORK_COVER_NOEXPIRY"
        fld.DisplayName = "WorkCover Card Expiry"
        fld.DefaultHeaderName = "WorkCover Card Expiry"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_WORK_COVER_NOEXPIRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_AUST_CARD_NO"
        fld.DisplayName = "Aust Card No"
        fld.DefaultHeaderName = "Aust Card No"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_AUST_CARD_NO"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_AUST_CARD_EXPIRY"
        fld.DisplayName = "Aust Card Expiry"
        fld.DefaultHeaderName = "Aust Card Expiry"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_AUST_CARD_EXPIRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_NEXTOFKIN"
        fld.DisplayName = "Next of Kin"
        fld.DefaultHeaderName = "Next of Kin"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_NEXTOFKIN"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_NEXTOFKIN_PHONE"
        fld.DisplayName = "Next of Kin Phone"
        fld.DefaultHeaderName = "Next of Kin Phone"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_NEXTOFKIN_PHONE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_R_ADDRESS1"
        fld.DefaultHeaderName = "Res. Address1"
        fld.DisplayName = "Res. Address1"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_R_ADDRESS1"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_R_ADDRESS2"
        fld.DefaultHeaderName = "Res. Address2"
        fld.DisplayName = "Res. Address2"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_R_ADDRESS2"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_R_SUBURB"
        fld.DefaultHeaderName = "Res. Suburb"
        fld.DisplayName = "Res. Suburb"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_R_SUBURB"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_R_PCODE"
        fld.DefaultHeaderName = "Res. Postcode"
        fld.DisplayName = "Res. Postcode"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_R_PCODE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_R_STATE"
        fld.DefaultHeaderName = "Res. State"
        fld.DisplayName = "Res. State"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_R_STATE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_R_COUNTRY"
        fld.DefaultHeaderName = "Res. Country"
        fld.DisplayName = "Res. Country"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_R_COUNTRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_P_ADDRESS1"
        fld.DisplayName = "Postal Address1"
        fld.DefaultHeaderName = "Postal Address1"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_P_ADDRESS1"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_P_ADDRESS2"
        fld.DisplayName = "Postal Address2"
        fld.DefaultHeaderName = "Postal Address2"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_P_ADDRESS2"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_P_SUBURB"
        fld.DisplayName = "Postal Suburb"
        fld.DefaultHeaderName = "Postal Suburb"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_P_SUBURB"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_P_PCODE"
        fld.DisplayName = "Postal PostCode"
        fld.DefaultHeaderName = "Postal PostCode"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_P_PCODE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_P_STATE"
        fld.DisplayName = "Postal State"
        fld.DefaultHeaderName = "Postal State"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_P_STATE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_P_COUNTRY"
        fld.DisplayName = "Postal Country"
        fld.DefaultHeaderName = "Postal Country"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_P_COUNTRY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_H_PHONE"
        fld.DisplayName = "Home Ph."
        fld.DefaultHeaderName = "Home Ph."
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_H_PHONE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_W_PHONE"
        fld.DisplayName = "Work Ph."
        fld.DefaultHeaderName = "Work Ph."
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_W_PHONE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_MOBILE"
        fld.DisplayName = "Mobile"
        fld.DefaultHeaderName = "Mobile"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MOBILE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_EMAIL"
        fld.DisplayName = "Email"
        fld.DefaultHeaderName = "Email"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_EMAIL"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_EMERGENCY_CONTACT"
        fld.DisplayName = "Emergency Contact"
        fld.DefaultHeaderName = "Emergency Contact"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_EMERGENCY_CONTACT"
        fld.XmlTableName = TableName
        ret.Add(fld)


        fld = New Field
        fld.DBFieldName = "PATIENT_BLOOD_GROUP"
        fld.DisplayName = "Blood Group"
        fld.DefaultHeaderName = "Blood Group"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_BLOOD_GROUP"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_MARITAL_STATUS"
        fld.DisplayName = "Marital Status"
        fld.DefaultHeaderName = "Marital Status"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MARITAL_STATUS"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_OCCUPATION"
        fld.DisplayName = "Occupation"
        fld.DefaultHeaderName = "Occupation"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_OCCUPATION"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_OCCUPATION_NOTES"
        fld.DisplayName = "Occupation Notes"
        fld.DefaultHeaderName = "Occupation Notes"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_OCCUPATION_NOTES"
        fld.XmlTableName = TableName
        ret.Add(fld)


        fld = New Field
        fld.DBFieldName = "PATIENT_EMPLOYMENT"
        fld.DisplayName = "Employment"
        fld.DefaultHeaderName = "Employment"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_EMPLOYMENT"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_SKILLLEVEL"
        fld.DisplayName = "SkillLevel"
        fld.DefaultHeaderName = "SkillLevel"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_SKILLLEVEL"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_SOCIAL_HISTORY"
        fld.DisplayName = "Social History"
        fld.DefaultHeaderName = "Social History"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_SOCIAL_HISTORY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_HOUSEHOLD"
        fld.DisplayName = "Household"
        fld.DefaultHeaderName = "Household"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_HOUSEHOLD"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DWELLING"
        fld.DisplayName = "Dwelling"
        fld.DefaultHeaderName = "Dwelling"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DWELLING"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_MARITAL"
        fld.DisplayName = "Marital"
        fld.DefaultHeaderName = "Marital"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_MARITAL"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_FAMILY"
        fld.DisplayName = "Family"
        fld.DefaultHeaderName = "Family"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_FAMILY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_ELITE_SPORTSPERSON"
        fld.DisplayName = "Is Sportsperson"
        fld.DefaultHeaderName = "Is Sportsperson"
        ' BitType is used for the yes/no columns such as sportsperson, obstetric, family head,
        ' deceased and active.
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_ELITE_SPORTSPERSON"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_IS_OBSTETRIC"
        fld.DisplayName = "Is Obstetric"
        fld.DefaultHeaderName = "Is Obstetric"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_IS_OBSTETRIC"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_PREG_CODE"
        fld.DisplayName = "Pregnancy Code"
        fld.DefaultHeaderName = "Preg Code"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_PREG_CODE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_RELIGION"
        fld.DisplayName = "Religion"
        fld.DefaultHeaderName = "Religion"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_RELIGION"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_ETHNICITY"
        fld.DisplayName = "Ethnicity"
        fld.DefaultHeaderName = "Ethnicity"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_ETHNICITY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_SMOKING"
        fld.DisplayName = "Smoking"
        fld.DefaultHeaderName = "Smoking"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_SMOKING"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DRINKING"
        fld.DisplayName = "Drinking"
        fld.DefaultHeaderName = "Drinking"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DRINKING"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_FAMILY_HEAD"
        fld.DisplayName = "Is Family Head"
        fld.DefaultHeaderName = "Is Family Head"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_FAMILY_HEAD"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_AMOUNT_DUE"
        fld.DisplayName = "Amount Due"
        fld.DefaultHeaderName = "Amt Due"
        ' PATIENT_AMOUNT_DUE is MoneyType, which getDbString writes into SQL without quotes, the
        ' same as IntType.
        fld.FieldType = FieldType.MoneyType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_AMOUNT_DUE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_CREDIT_HISTORY"
        fld.DisplayName = "Cr. History"
        fld.DefaultHeaderName = "Cr. History"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_CREDIT_HISTORY"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_FILE_NUMBER"
        fld.DisplayName = "File Number"
        fld.DefaultHeaderName = "File Number"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_FILE_NUMBER"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DECEASED"
        fld.DisplayName = "Is Deceased"
        fld.DefaultHeaderName = "Is Deceased"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DECEASED"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_ACTIVE"
        fld.DisplayName = "Is Active"
        fld.DefaultHeaderName = "Is Active"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_ACTIVE"
        fld.XmlTableName = TableName
        ret.Add(fld)


        fld = New Field
        fld.DBFieldName = "PATIENT_IS_ABORIGINAL"
        fld.DisplayName = "Is Aboriginal"
        fld.DefaultHeaderName = "Is Aboriginal"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_IS_ABORIGINAL"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_IS_TSI"
        fld.DisplayName = "Is TSI"
        fld.DefaultHeaderName = "Is TSI"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_IS_TSI"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_REG_DATE"
        fld.DisplayName = "Registered Date"
        fld.DefaultHeaderName = "Registered Date"
        fld.FieldType = FieldType.DateType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_REG_DATE"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_FIRST_VISIT"
        fld.DisplayName = "First Visit"
        fld.DefaultHeaderName = "First Visit"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_FIRST_VISIT"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        ' This column name is not upper-case, unlike the others, and it is used unchanged for both
        ' the database and the XML names.
        fld.DBFieldName = "RegisteredForCTG"
        fld.DisplayName = "CTG"
        fld.DefaultHeaderName = "CTG"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "RegisteredForCTG"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_DISALLOW_SMS"
        fld.DisplayName = "SMS Disallowed"
        fld.DefaultHeaderName = "SMS Disallowed"
        fld.FieldType = FieldType.BitType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_DISALLOW_SMS"
        fld.XmlTableName = TableName
        ret.Add(fld)

        fld = New Field
        fld.DBFieldName = "PATIENT_REFERRAL_BY"
        fld.DisplayName = "Referral Type"
        fld.DefaultHeaderName = "Referral Type"
        fld.FieldType = FieldType.TextBxType
        fld.TableName = TableName
        fld.XmlName = "PATIENT_REFERRAL_BY"
        fld.XmlTableName = TableName
        ret.Add(fld)


        ' Passing getChildren False stops the list at the PATIENT table's own columns. No
        ' sub-object field is added, which keeps the nested child lookups from being built.
        If getChildren Then
            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Appointment"
            fld.RelationName = "APPOINTMENT"
            fld.FieldType = FieldType.SubObjectType
            fld.TableName = "APPOINTMENT"
            fld.XmlName = "APPOINTMENT"
            fld.XmlTableName = TableName
            ' For sub-object fields, RelJoinFields names the related table's column and
            ' MyJoinFields names the PATIENT column it pairs with. Here APPOINTMENT.patient_id is
            ' joined to PATIENT.patient_id.
            fld.RelJoinFields = New String() {"patient_id"}
            fld.MyJoinFields = New String() {"patient_id"}
            fld.SearchableObject = CType(New Appointment(), ISearchableObjectProvider).getSearchableObject(New Appointment().GetType())
            ret.Add(fld)

            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Bill For"
            fld.RelationName = "BILLFOR"
            fld.XmlName = "BILLFOR"
            ' Bills are linked through bill_patient_id on BILL, so the join columns differ by name
            ' on the two sides.
            fld.RelJoinFields = New String() {"bill_patient_id"}
            fld.MyJoinFields = New String() {"patient_id"}
            fld.FieldType = FieldType.SubObjectType
            fld.SubItemType = SubItemType.Voucher
            fld.TableName = "BILL"
            fld.XmlTableName = TableName
            fld.SearchableObject = CType(New Voucher(), ISearchableObjectProvider).getSearchableObject(New Voucher().GetType())
            ret.Add(fld)

            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Registered By"
            fld.RelationName = "REGBY"
            fld.XmlName = "REGBY"
            ' Here the join goes the other way: PATIENT.patient_reg_by_id points at
            ' STAFF.staff_id, giving the staff member who registered the patient.
            fld.RelJoinFields = New String() {"staff_id"}
            fld.MyJoinFields = New String() {"patient_reg_by_id"}
            fld.FieldType = FieldType.SubObjectType
            fld.SubItemType = SubItemType.Staff
            fld.TableName = "STAFF"
            fld.XmlTableName = TableName
            fld.SearchableObject = CType(New Staff(), ISearchableObjectProvider).getSearchableObject(New Staff().GetType())
            ret.Add(fld)

            ' The clinical child tables, from measurements down to radiology requests, are offered
            ' only when the current staff member has a non-blank ProvNo. Other users never see
            ' them in the field list.
            If Trim(CurrStaff.ProvNo) <> "" Then
                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Measurement"
                fld.RelationName = "PAT_PAT_MEASUREMENT"
                fld.XmlName = "PAT_PAT_MEASUREMENT"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "PATIENT_MEASUREMENTS"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New PatientMeasure(), ISearchableObjectProvider).getSearchableObject(GetType(PatientMeasure))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Allergy"
                fld.RelationName = "PAT_ALLERGY"
                fld.XmlName = "PAT_ALLERGY"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "ALLERGY"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New Allergy(), ISearchableObjectProvider).getSearchableObject(GetType(Allergy))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Current Medication"
                fld.RelationName = "CURRMED"
                fld.XmlName = "CURRMED"
                ' The current-medication table joins on MIMS_PATIENT_ID rather than patient_id.
                fld.RelJoinFields = New String() {"MIMS_PATIENT_ID"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "MIMS_CURRENT_MEDICATION"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New CurrentMedication(), ISearchableObjectProvider).getSearchableObject(GetType(CurrentMedication))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Prescription"
                fld.RelationName = "PAT_PRESC"
                fld.XmlName = "PAT_PRESC"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "MIMS_PRESCRIPTION"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New Prescription(), ISearchableObjectProvider).getSearchableObject(GetType(Prescription))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Family History"
                fld.RelationName = "PAT_FAM_HIST"
                fld.XmlName = "PAT_FAM_HIST"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "FAMILY_HISTORY"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New FamilyHistory(), ISearchableObjectProvider).getSearchableObject(GetType(FamilyHistory))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Medical History"
                fld.RelationName = "PAT_MED_HIST"
                fld.XmlName = "PAT_MED_HIST"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "MEDICAL_HISTORY"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New MedicalHistory(), ISearchableObjectProvider).getSearchableObject(GetType(MedicalHistory))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Pathology Request"
                fld.RelationName = "PAT_PATH_REQ"
                fld.XmlName = "PAT_PATH_REQ"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "PD_REQUEST"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New PathologyRequest(), ISearchableObjectProvider).getSearchableObject(GetType(PathologyRequest))
                ret.Add(fld)

                fld = New Field
                fld.DBFieldName = ""
                fld.DefaultHeaderName = ""
                fld.DisplayName = "Radiology Request"
                fld.RelationName = "PAT_RAD_REQ"
                fld.XmlName = "PAT_RAD_REQ"
                fld.RelJoinFields = New String() {"patient_id"}
                fld.MyJoinFields = New String() {"patient_id"}
                fld.FieldType = FieldType.SubObjectType
                fld.SubItemType = SubItemType.Voucher
                fld.TableName = "RD_REQUEST"
                fld.XmlTableName = TableName
                fld.SearchableObject = CType(New RadiologyRequest(), ISearchableObjectProvider).getSearchableObject(GetType(RadiologyRequest))
                ret.Add(fld)

            End If

        End If
        Return ret
    End Function

    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields

        ' The selectable fields are the same list as the searchable fields, child relations
        ' included when asked for.
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Report data comes entirely from a new DataSetCreator given the report.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements ISearchableObject.GetDataSet
        Dim ds As New DataSetCreator
        Return ds.GetDataSet(rpt)
    End Function

    ''' <summary>
    ''' The WHERE text is built by a new DataSetCreator from the report and this object's TableName,
    ''' "PATIENT". The appTables array is not passed to it.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As Report) As String Implements ISearchableObject.GetWhereCond
        Dim appTables() As String = {"APPOINTMENT", "BILLFOR", "BILLTO"}
        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    ''' <summary>
    ''' Writes one search condition as column, operator and value, formatting the value by field
    ''' type. Text goes through StringToDB, dates and times are converted with CDate and formatted,
    ''' and IntType and MoneyType values are inserted as they stand.
    ''' </summary>
    Private Function getDbString(ByVal sc As SearchObject.SearchCondition) As Object
        Select Case sc.Field.FieldType
            Case FieldType.TextBxType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & DBFunction.StringToDB(sc.Value1)
            Case FieldType.DateType
                ' CDate throws when Value1 cannot be read as a date, so a DateType or TimeType
                ' condition needs a convertible value.
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & DBFunction.DateToDB(CDate(sc.Value1))
            Case FieldType.TimeType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & DBFunction.TimeToDB(CDate(sc.Value1))
            ' For field types without a Case, such as BitType or EnumType, no Return runs and the
            ' function gives Nothing.
            Case FieldType.IntType, FieldType.MoneyType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & sc.Value1
        End Select
    End Function

    ''' <summary>
    ''' Label the search framework shows for this object.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Patient"
        End Get
    End Property

    ''' <summary>
    ''' "PATIENT" is the table name used by every own-column Field, as the XmlTableName of the
    ''' sub-object fields, and by GetWhereCond.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements ISearchableObject.TableName
        Get

            Return "PATIENT"
        End Get
    End Property

    ''' <summary>
    ''' The search framework is told the results are Patient objects, even though createNewPatient
    ''' returns a PatientDetails.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Patient)
        End Get
    End Property
End Class
