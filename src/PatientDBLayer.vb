' Reads and writes patient rows for the rest of the program, mostly by building SQL text from
' field values and running it through handlers borrowed from the pooled DBPoolHandlerFactory
' singleton. The search methods turn control values or plain strings into WHERE conditions and
' pass the reader to makePatientCollection, which uses setPatientDetail to turn each row into a
' PatientDetails. save picks one of four stored procedures from IsNew and whether FamilyID holds
' the Integer.MaxValue marker. Smaller updaters, counters, lookups and the health-fund load and
' save sit beside them. The titles cache is the one piece of state kept between calls.
Imports HWSCommon
Imports HWSCommon.DBFunction
Imports SearchObject
Imports FirebirdSql.Data.FirebirdClient
Imports System.Windows.Forms

''' <summary>
''' Every member is Shared, so callers use the class without creating an instance, and state such as
''' the titles cache is shared by all callers in the process.
''' </summary>
Public Class PatientDBLayer

    Private Shared _PoolHdlr As HWSCommon.DBPoolHandlerFactory

    ''' <summary>
    ''' getPatientCount counts only rows whose PATIENT_ID is greater than this value, so IDs from 1
    ''' to 999 are left out of the count.
    ''' </summary>
    Private Const DEMO_PATIENT_MAX As Integer = 999
#Region "Table Attributes"
    ''' <summary>
    ''' GetIsObstetric and GetAmtDue drop this table name and the column name below into their
    ''' "Select {0} from {1} where patient_id={2}" template through String.Format.
    ''' </summary>
    Private Shared PatientTable As String = "PATIENT"
    Private Shared PatientAmtDueAttr As String = "PATIENT_AMOUNT_DUE"
#End Region

    ''' <summary>
    ''' Filled by GetTitles on its first call and then returned unchanged. It is never refreshed, so
    ''' titles added to the database later do not appear until the process restarts. If the first
    ''' load fails, the list read so far, possibly empty, stays cached.
    ''' </summary>
    Private Shared titles As ArrayList

    'Returns a PatientCollection with the details of all the patients, searched!
    Public Shared Function search(ByVal c As CustomControls.CustomControlCollection) As PatientCollection
        ' i counts the controls recognised so far. Once it is positive, each further pass of the
        ' loop starts by adding " AND ", and RemoveTrailingAND later removes any AND left dangling
        ' at the end.
        Dim i As Integer = 0
        Dim qry As String
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim subqry As String
        Dim squry As String

        ' Controls are recognised by name with a case-insensitive comparison (CompareMethod.Text),
        ' so "TXTSPNAME" also matches. Controls with other names add no condition of their own.
        For item As Integer = 0 To c.Count - 1
            If i > 0 Then
                subqry &= " AND "
            End If
            Dim ctrl As CustomControls.ICustomControl = c.item(item)
            'Search for name
            If StrComp(ctrl.Name, "txtSPName", CompareMethod.Text) = 0 Then
                ' makeName turns free text such as "smith, jo*" into a last-name condition and a
                ' first-name condition joined by AND.
                squry = PatientDBLayer.makeName(ctrl.Text)
                i += 1
                'Search for Date of Birth
            ElseIf StrComp(ctrl.Name, "txtSPDOB", CompareMethod.Text) = 0 Then
                ' The control is cast to CDateTextBox, so a control named txtSPDOB of any other
                ' type makes CType throw before any query runs. The date is matched exactly, not
                ' as a range.
                squry = " PATIENT_DOB=" & DateToDB(CType(ctrl, CustomControls.CDateTextBox).Value)
                i += 1
            ElseIf StrComp(ctrl.Name, "txtSPMedicare", CompareMethod.Text) = 0 Then
                ' ctrl.val is used here, not ctrl.Text, so the Medicare condition is built from
                ' the control's value property.
                squry = PatientDBLayer.makeMedicareQry(ctrl.val)
                i += 1
            End If
            subqry &= squry
        Next
        ' The built clause is appended straight after DBFunction.basePatQry, the same way getByID
        ' and the other lookups add their conditions. For example, a subquery of "PATIENT_LNAME =
        ' … AND" is trimmed and loses its final AND before it is appended.
        qry = DBFunction.basePatQry
        qry &= PatientDBLayer.RemoveTrailingAND(Trim(subqry))

        ' The Finally block returns the handler on both success and failure. makePatientCollection
        ' reads the reader to its end before the handler is freed, so the returned collection does
        ' not depend on the connection.
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            Dim a As PatientCollection = PatientDBLayer.makePatientCollection(reader)
            Return a
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:search: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Function
    ''' <summary>
    ''' Only the non-blank fields are written. If both are blank the method returns before building
    ''' any SQL, because an UPDATE with an empty SET list would not run. For example, CardNum "123"
    ''' with a blank RefNum produces " update patient set PATIENT_MEDICARE = &lt;StringToDB of
    ''' 123&gt; where patient_id = &lt;id&gt;".
    ''' </summary>
    Public Shared Sub UpdatePatientMedicare(ByVal id As Integer, ByVal CardNum As String, ByVal RefNum As String)
        If Trim(cardNum) = "" AndAlso trim(refNum) = "" Then
            Exit Sub
        End If

        Dim db As HWSCommon.IDBHandler
        Dim cmd As String = " update patient set"
        If Trim(CardNum) <> "" Then
            cmd &= " PATIENT_MEDICARE = " & StringToDB(CardNum) & ","
        End If
        If Trim(refNum) <> "" Then
            cmd &= " PATIENT_MEDICARE_EXT = " & stringToDB(refnum) & ","
        End If
        ' Each assignment is built with a trailing comma. TrimEnd removes the comma after the last
        ' one, so one or two assignments both end in valid SQL.
        Dim tmp As String = cmd
        cmd = tmp.TrimEnd(",")
        cmd &= " where patient_id = " & id
        Try
            ' On success the handler goes back with the plain freeDBHandler call. The Catch path
            ' calls freeDBHandler(db, True) instead, the same pattern used by the other update
            ' helpers that handle their own failures.
            db = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            db.executeCmd(cmd)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(db)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(db, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:UpdatePatientMedicare: " & ex.Message)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' A blank card number returns at once, so the inner test below is always true when it is
    ''' reached and the SET list always has exactly one assignment.
    ''' </summary>
    Public Shared Sub UpdatePatientDVA(ByVal id As Integer, ByVal CardNum As String)
        If Trim(CardNum) = "" Then
            Exit Sub
        End If
        Dim db As HWSCommon.IDBHandler
        Dim cmd As String = " update patient set"
        If Trim(CardNum) <> "" Then
            cmd &= " PATIENT_DVA_NUMBER = " & StringToDB(CardNum)
        End If
        cmd &= " where patient_id = " & id
        Try
            db = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            db.executeCmd(cmd)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(db)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(db, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:UpdatePatientMedicare: " & ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The "1=1" predicate lets every optional condition start with " and", whichever inputs are
    ''' filled. Names and Medicare number are prefix matches, because a "%" is appended to the input
    ''' before quoting. For example, lname "Smi" becomes "PATIENT_LNAME like" with the quoted
    ''' "Smi%".
    ''' </summary>
    Public Shared Function search(ByVal fname As String, ByVal lname As String, ByVal medicare As String, ByVal number As String, ByVal dob As String) As PatientCollection
        Dim qry As String = "select * from patient where 1=1 "

        ' Each condition goes through MdlCommon.IfString, keyed on the raw input value, which
        ' decides whether the prepared condition text is added.
        qry &= HWSCommon.MdlCommon.IfString(fname, " and PATIENT_FNAME like " & StringToDB(fname & "%"))
        qry &= HWSCommon.MdlCommon.IfString(lname, " and PATIENT_LNAME like " & StringToDB(lname & "%"))
        qry &= HWSCommon.MdlCommon.IfString(medicare, " and PATIENT_MEDICARE like " & StringToDB(medicare & "%"))
        ' The patient number is parsed with Val and then CInt, so "42" gives 42, "42abc" gives 42
        ' and "abc" gives 0. The number is compared for equality, not by pattern.
        qry &= HWSCommon.MdlCommon.IfString(CInt(Val(number)), " and PATIENT_NUMBER = " & CInt(Val(number)))
        ' The date text is parsed with StringToDate and matched exactly through DateToDB.
        qry &= HWSCommon.MdlCommon.IfString(StringToDate(dob), " and PATIENT_DOB = " & DateToDB(StringToDate(dob)))

        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            ' The function result is assigned rather than returned, so the Finally block that
            ' frees the handler still runs before the value leaves the method.
            search = PatientDBLayer.makePatientCollection(reader)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:search: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Function

    ''' <summary>
    ''' The whole clause is upper-cased before the test, including any quoted values inside it, so
    ''' the caller gets upper-case text back whether or not an AND is removed. For example,
    ''' "PATIENT_DOB=x AND" becomes "PATIENT_DOB=X ", losing its last three characters.
    ''' </summary>
    Private Shared Function RemoveTrailingAND(ByVal qry As String) As String
        Try
            qry = UCase(qry)
            If qry.EndsWith("AND") Then
                Return qry.Substring(0, qry.Length - 3)
            Else
                Return qry
            End If
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:RemoveTrailingAND: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The name is trimmed and upper-cased once here, so both helpers work on the same normalised
    ''' text. The last-name part comes first, " AND " is placed between the parts only when both
    ''' exist, and NameFunctions.compileCollection joins the pieces. For example, "smith, jo*"
    ''' yields a PATIENT_LNAME equality on "SMITH" AND a PATIENT_FNAME LIKE on "JO%".
    ''' </summary>
    Private Shared Function makeName(ByVal name As String) As String
        Try
            Dim result As String
            Dim col As New Collection

            name = UCase(Trim(name))
            Dim lnameSection As String = getLastName(name)
            If Not NameFunctions.isBlank(lnameSection) Then
                col.Add(lnameSection)
            End If
            Dim fnameSection As String = getFirstName(name)
            If Not NameFunctions.isBlank(fnameSection) Then
                If col.Count > 0 Then col.Add(" AND ")
                col.Add(fnameSection)
            End If
            result = NameFunctions.compileCollection(col)
            Return result
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:makeName: " & ex.Message)
            Throw ex
        End Try
    End Function

    Private Shared Function getLastName(ByVal name As String) As String
        Try
            Dim i As Integer
            Dim lnameSection As String

            ' A comma after the first character splits off the last name before it. With no comma,
            ' the whole text is the last name. A leading comma (",JO"), or an empty string, gives
            ' no last-name condition, leaving only the first name to search on.
            i = name.IndexOf(",")
            If i > 0 Then
                lnameSection = Trim(name.Substring(0, i))
                ' Asterisks become SQL "%" wildcards after getOperator has seen them. For example,
                ' "SM*" picks LIKE and is sent as "SM%".
                Return "PATIENT_LNAME " & getOperator(lnameSection) & DBFunction.StringToDB(lnameSection.Replace("*", "%"))
            ElseIf i = -1 AndAlso name.Length > 0 Then
                lnameSection = Trim(name.Substring(0, name.Length))
                Return "PATIENT_LNAME " & getOperator(lnameSection) & DBFunction.StringToDB(lnameSection.Replace("*", "%"))
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getLastName: " & ex.Message)
            Throw ex
        End Try
    End Function
    Private Shared Function getFirstName(ByVal name As String) As String
        Try
            Dim i As Integer
            Dim fnameSection As String
            ' Only the text after the first comma counts, trimmed, and anything after a second
            ' comma is dropped. For example, "SMITH, JO, X" gives "JO". With no comma, or nothing
            ' after the comma, no first-name condition is made.
            i = name.IndexOf(",")
            If i > -1 Then
                i = i + 1
                fnameSection = name.Substring(i, name.Length - i)
                fnameSection = Trim(fnameSection)
                If fnameSection <> String.Empty Then
                    fnameSection = fnameSection.Split(",")(0)
                    Return "PATIENT_FNAME " & getOperator(fnameSection) & DBFunction.StringToDB(fnameSection.Replace("*", "%"))
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getFirstName: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The leading space lets the result follow " AND " or the base query directly. For example,
    ''' "123*" yields " PATIENT_MEDICARE  LIKE " plus the quoted "123%", while "123" uses " = ".
    ''' </summary>
    Private Shared Function makeMedicareQry(ByVal param As String) As String
        Try
            param = Trim(param)
            Return " PATIENT_MEDICARE " & getOperator(param) & DBFunction.StringToDB(param.Replace("*", "%"))
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:makeMedicareQry: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Either "*" or "_" in the text selects LIKE, and anything else selects equality. The "_" is
    ''' passed on unchanged, so under LIKE it matches any single character. For example, "J_N"
    ''' matches "JON" and "JAN", while "JON" uses "=".
    ''' </summary>
    Private Shared Function getOperator(ByVal param As String) As String
        Try
            If param.IndexOf("*") > -1 OrElse param.IndexOf("_") > -1 Then
                Return " LIKE "
            Else
                Return " = "
            End If
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getOperator: " & ex.Message)
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' update patient last check from add IHI/Medicare
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetLastCheck(ByVal id As Integer, ByVal dt As Nullable(Of DateTime))
        ' The only method in this class that sends its values as FbParameters instead of building
        ' them into the SQL text. dt may be Nothing, and FBDBFunction.DateNullToDBParam handles
        ' that conversion. The parameters are added in a different order from the SQL text because
        ' the Firebird provider matches them by name.
        Dim command As FbCommand
        Dim sql As String = "update PATIENT set IHI_LASTCHECK = @IHI_LASTCHECK where PATIENT_ID = @PATIENT_ID"
        Dim hand As HWSCommon.IDBHandler
        Try
            hand = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            command = hand.getCommand()
            command.CommandText = sql
            command.Parameters.Add(New FbParameter("@PATIENT_ID", FBDBFunction.IntToDBParam(id)))
            command.Parameters.Add(New FbParameter("@IHI_LASTCHECK", FBDBFunction.DateNullToDBParam(dt)))
            hand.executeCmd(command)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hand)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hand, True)
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' A Nothing argument returns without touching the database. The ten values are positional
    ''' arguments of PATIENT_OCCUPATION_UPDATE, so their order must match the procedure's parameter
    ''' list. Any failure is replaced by a generic exception, and the original message appears only
    ''' in the trace.
    ''' </summary>
    Public Shared Sub savePatientOccDetails(ByVal pd As PatientDetails)
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim cmd As String
        If pd Is Nothing Then
            Exit Sub
        End If
        cmd = "EXECUTE PROCEDURE PATIENT_OCCUPATION_UPDATE("
        cmd &= DBFunction.IntToDB(pd.ID) & ","
        cmd &= DBFunction.StringToDB(pd.occupation) & ","
        cmd &= DBFunction.StringToDB(pd.OccupationNotes) & ","
        cmd &= DBFunction.StringToDB(pd.SocialNotes) & ","
        cmd &= DBFunction.StringToDB(pd.Dwelling) & ","
        cmd &= DBFunction.StringToDB(pd.Employment) & ","
        cmd &= DBFunction.StringToDB(pd.Family) & ","
        cmd &= DBFunction.StringToDB(pd.Household) & ","
        cmd &= DBFunction.StringToDB(pd.Marital) & ","
        cmd &= DBFunction.StringToDB(pd.SkillLevel)
        cmd &= ")"
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(cmd)
            ' Return inside Try still runs the Finally block, so the handler is given back on the
            ' success path too.
            Return
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientDBLayer Method: savePatientOccDetails " & ex.Message)
            Throw New Exception("Could not save patient occupation!")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub
    ''' <summary>
    ''' Negative IDs are ignored, while zero passes through and runs the procedure. The blood group
    ''' string is quoted by StringToDB and passed as the procedure's second argument.
    ''' </summary>
    Public Shared Sub updateBloodGroup(ByVal id As Integer, ByVal bgrp As String)
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim cmd As String
        If id < 0 Then Exit Sub
        cmd = "EXECUTE PROCEDURE PATIENT_BLOOD_GROUP_UPDATE("
        cmd &= DBFunction.IntToDB(id) & ","
        cmd &= DBFunction.StringToDB(bgrp)
        cmd &= ")"
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(cmd)
            Return
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientDBLayer Method: updateBloodGroup " & ex.Message)
            Throw New Exception("Could not save patient blood group!")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub
    ''' <summary>
    ''' IDs of zero or less are skipped. The column stores the opposite of isInactive, so an
    ''' inactive patient is written as PATIENT_ACTIVE false. Errors are traced and not rethrown, so
    ''' the caller is not told when the update fails.
    ''' </summary>
    Public Shared Sub updateInactive(ByVal p As Patient)
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim cmd As String
        If p.ID <= 0 Then
            Exit Sub
        End If
        cmd = "UPDATE PATIENT SET PATIENT_ACTIVE = " & DBFunction.BoolToDB(Not p.isInactive) & " where PATIENT_ID = "
        cmd &= DBFunction.IntToDB(p.ID)
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(cmd)
            Return
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientDBLayer Method: updateInactive " & ex.Message)
            Exit Sub
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub

    ''' <summary>
    ''' The save procured will insert the patient record with a blank family field
    ''' Else The update procedure will be called
    ''' </summary>
    ''' <param name="patDet">Patient object containing the details of the saved record.</param>
    ''' <remarks></remarks>
    Public Shared Sub save(ByVal patDet As PatientDetails)
        ' Routing: a new patient whose FamilyID is the Integer.MaxValue marker goes to
        ' PATIENT_INSERT, which returns both a patient ID and a family ID. A new patient with any
        ' other FamilyID goes to saveWithFamily. An existing patient goes to updatePatient, which
        ' makes the same MaxValue check.
        If patDet.IsNew Then
            If patDet.FamilyID = Integer.MaxValue Then
                Dim dbHdlr As HWSCommon.IDBHandler
                Dim qry As String
                ' Every value is a positional argument of the PATIENT_INSERT procedure. Adding or
                ' moving a field means changing the procedure and this list together, and the
                ' matching lists in saveWithFamily, updatePatient and updatePatientWithFamily.
                qry = "SELECT * FROM PATIENT_INSERT ("
                qry &= DBFunction.StringToDB(patDet.medicare, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.title, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.firstName, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.lastName, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.middleInitial, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.prefName, True) & ","
                qry &= DBFunction.DateToDB(patDet.DOB) & ","
                qry &= DBFunction.StringToDB(patDet.sex, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.addr1, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.addr2, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.suburb, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.pCode, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.state, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.country, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.addr1, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.addr2, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.suburb, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.pCode, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.state, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.country, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.hPhone, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.wPhone, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.mobile, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.email, True, False) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.emgCtc, True) & ","
                qry &= DBFunction.StringToDB(patDet.maritalStatus, True) & ","
                qry &= DBFunction.StringToDB(patDet.occupation, True) & ","
                qry &= DBFunction.StringToDB(patDet.crLt, True) & ","
                qry &= DBFunction.StringToDB(patDet.comment, True) & ","
                qry &= DBFunction.StringToDB(patDet.prefDoc, True) & ","
                qry &= DBFunction.StringToDB(patDet.religion, True) & ","
                qry &= DBFunction.StringToDB(patDet.ethnicity, True) & ","
                qry &= DBFunction.StringToDB(patDet.smoking, True) & ","
                qry &= DBFunction.StringToDB(patDet.drinking, True) & ","
                qry &= DBFunction.StringToDB(patDet.pensionStat, True) & ","
                qry &= DBFunction.StringToDB(patDet.billingStat, True) & ","
                qry &= DBFunction.StringToDB(patDet.crHistory, True) & ","
                qry &= DBFunction.StringToDB(patDet.fileNo, True) & ","
                qry &= DBFunction.BoolToDB(patDet.isAddrEqual) & ","
                qry &= DBFunction.DateToDB(patDet.medicare_ValidTo) & ","
                qry &= DBFunction.StringToDB(patDet.EntitlementId, True) & ","
                qry &= DBFunction.StringToDB(patDet.DVANo, True) & ","
                qry &= DBFunction.StringToDB(patDet.SafetyNetNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.HospitalURNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.WorkCoverNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.AustCardNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.medicareExt, True) & ","
                qry &= DBFunction.IntToDB(patDet.RegisteredByID) & ","
                qry &= DBFunction.StringToDB(patDet.RegisteredByTitle, True) & ","
                qry &= DBFunction.StringToDB(patDet.RegisteredByLName, True) & ","
                qry &= DBFunction.StringToDB(patDet.RegisteredByFName, True) & ","
                qry &= DBFunction.StringToDB(patDet.RegisteredByMName, True) & ","
                qry &= DBFunction.BoolToDB(patDet.NoAllergy) & ","
                qry &= DBFunction.StringToDB(patDet.Sexuality, False) & ","
                qry &= DBFunction.BoolToDB(patDet.EliteSportsPerson) & ","
                qry &= DBFunction.BoolToDB(patDet.NoMedHistory) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.FaxNo, False) & ","
                qry &= DBFunction.BoolToDB(patDet.IsAdopted) & ","
                qry &= DBFunction.StringToDB(patDet.CommunityCode, False) & ","
                qry &= DBFunction.StringToDB(patDet.ProviderChildID, False) & ","
                qry &= DBFunction.StringToDB(patDet.ATSIIndicator, False) & ","
                qry &= DBFunction.DateToDB(patDet.HepBBirthDoseDate) & ","
                qry &= DBFunction.StringToDB(patDet.HepBBIndicator, False) & ","
                qry &= DBFunction.BoolToDB(patDet.NoFamHistory) & ","
                qry &= DBFunction.BoolToDB(patDet.IsAboriginal) & ","
                qry &= DBFunction.BoolToDB(patDet.IsTSI) & ","
                qry &= DBFunction.BoolToDB(patDet.ExcludeFromClinicalSearch) & ","
                qry &= DBFunction.StringToDB(patDet.PatientBillType, False) & ","
                qry &= DBFunction.StringToDB(patDet.PatientAgrencyCode, False) & ","
                qry &= DBFunction.DateToDB(patDet.AustCardNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.WorkCoverNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.HopitalURNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.SafetyNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.DVANoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.PensionNoExpiry) & ","
                qry &= DBFunction.StringToDB(patDet.NextOfKin, False) & ","
                qry &= DBFunction.StringToDB(patDet.NextOfKinPhone, False) & ","
                qry &= DBFunction.BoolToDB(patDet.PatientRegisteredForCTG) & ","
                qry &= DBFunction.BoolToDB(patDet.DisallowSMS) & ","
                qry &= DBFunction.StringToDB(patDet.IHINumber, False) & ","
                qry &= DBFunction.StringToDB(patDet.IHINumberStatus, False) & ","
                qry &= DBFunction.StringToDB(patDet.IHIRecordStatus, False) & ","
                ' IHILastUpdate is passed twice, once as its date part and once as its time part.
                ' This matches the separate LAST_IHI_UPDATE_DATE and LAST_IHI_UPDATE_TIME columns
                ' that setPatientDetail recombines when reading.
                qry &= FBDBFunction.DateNullToDB(patDet.IHILastUpdate) & ","
                qry &= FBDBFunction.TimeNullToDB(patDet.IHILastUpdate) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.IHILastCheck) & ","
                qry &= DBFunction.stringToDB(patDet.PCEHRStatus) & ","
                qry &= DBFunction.StringToDB(patDet.RefferedBy, True) & ","
                qry &= DBFunction.BoolToDB(patDet.NotATSI) & ","
                qry &= DBFunction.IntToDB(patDet.EscriptTokenDefault) & ","
                qry &= DBFunction.BoolToDB(patDet.EscriptNotAllowed) & ","
                qry &= DBFunction.BoolToDB(patDet.EscriptUploadMHR) & ","
                qry &= FBDBFunction.BoolToDB(patDet.CervicalNotReq) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.CervicalTestDate)
                qry &= ")"


                Try
                    dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler

                    Dim reader As IDataReader = dbHdlr.executeQry(qry)
                    ' The procedure returns the new patient ID in column 0 and the family ID in
                    ' column 1, and both are written back into patDet. If several rows come back
                    ' the last one wins. If none come back, patDet keeps its old ID and the
                    ' MaxValue family marker.
                    While reader.Read
                        patDet.ID = HWSCommon.DBFunction.DBToInt(reader, 0)
                        patDet.FamilyID = HWSCommon.DBFunction.DBToInt(reader, 1)
                    End While
                    ' Exit Sub inside Try still runs the Finally block, so the handler is returned
                    ' before leaving.
                    Exit Sub
                Catch ex As Exception
                    Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:save: " & ex.Message)
                    Throw ex
                Finally
                    HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
                End Try
            Else
                saveWithFamily(patDet)
            End If
        Else
            updatePatient(patDet)
        End If
    End Sub
    ''' <summary>
    ''' Builds the same argument list as PATIENT_INSERT, except that the caller's FamilyID is
    ''' inserted after isAddrEqual, and calls PATIENT_INSERT_BLANK. Only the new patient ID is read
    ''' back, and FamilyID keeps the value the caller supplied.
    ''' </summary>
    Public Shared Sub saveWithFamily(ByVal patDet As PatientDetails)
        Dim qry As String
        qry = "SELECT * FROM PATIENT_INSERT_BLANK ("
        qry &= DBFunction.StringToDB(patDet.medicare, True) & ","
        qry &= DBFunction.StringToDB(patDet.name.title, True) & ","
        qry &= DBFunction.StringToDB(patDet.name.firstName, True) & ","
        qry &= DBFunction.StringToDB(patDet.name.lastName, True) & ","
        qry &= DBFunction.StringToDB(patDet.name.middleInitial, True) & ","
        qry &= DBFunction.StringToDB(patDet.name.prefName, True) & ","
        qry &= DBFunction.DateToDB(patDet.DOB) & ","
        qry &= DBFunction.StringToDB(patDet.sex, True) & ","
        qry &= DBFunction.StringToDB(patDet.rAddr.addr1, True) & ","
        qry &= DBFunction.StringToDB(patDet.rAddr.addr2, True) & ","
        qry &= DBFunction.StringToDB(patDet.rAddr.suburb, True) & ","
        qry &= DBFunction.StringToDB(patDet.rAddr.pCode, True) & ","
        qry &= DBFunction.StringToDB(patDet.rAddr.state, True) & ","
        qry &= DBFunction.StringToDB(patDet.rAddr.country, True) & ","
        qry &= DBFunction.StringToDB(patDet.mAddr.addr1, True) & ","
        qry &= DBFunction.StringToDB(patDet.mAddr.addr2, True) & ","
        qry &= DBFunction.StringToDB(patDet.mAddr.suburb, True) & ","
        qry &= DBFunction.StringToDB(patDet.mAddr.pCode, True) & ","
        qry &= DBFunction.StringToDB(patDet.mAddr.state, True) & ","
        qry &= DBFunction.StringToDB(patDet.mAddr.country, True) & ","
        qry &= DBFunction.StringToDB(patDet.ctcDet.hPhone, True) & ","
        qry &= DBFunction.StringToDB(patDet.ctcDet.wPhone, True) & ","
        qry &= DBFunction.StringToDB(patDet.ctcDet.mobile, True) & ","
        qry &= DBFunction.StringToDB(patDet.ctcDet.email, True, False) & ","
        qry &= DBFunction.StringToDB(patDet.ctcDet.emgCtc, True) & ","
        qry &= DBFunction.StringToDB(patDet.maritalStatus, True) & ","
        qry &= DBFunction.StringToDB(patDet.occupation, True) & ","
        qry &= DBFunction.StringToDB(patDet.crLt, True) & ","
        qry &= DBFunction.StringToDB(patDet.comment, True) & ","
        qry &= DBFunction.StringToDB(patDet.prefDoc, True) & ","
        qry &= DBFunction.StringToDB(patDet.religion, True) & ","
        qry &= DBFunction.StringToDB(patDet.ethnicity, True) & ","
        qry &= DBFunction.StringToDB(patDet.smoking, True) & ","
        qry &= DBFunction.StringToDB(patDet.drinking, True) & ","
        qry &= DBFunction.StringToDB(patDet.pensionStat, True) & ","
        qry &= DBFunction.StringToDB(patDet.billingStat, True) & ","
        qry &= DBFunction.StringToDB(patDet.crHistory, True) & ","
        qry &= DBFunction.StringToDB(patDet.fileNo, True) & ","
        qry &= DBFunction.BoolToDB(patDet.isAddrEqual) & ","
        ' This is the one positional difference from the PATIENT_INSERT list: the existing family
        ' ID is passed so the new patient joins that family.
        qry &= IntToDB(patDet.FamilyID) & ","
        qry &= DBFunction.DateToDB(patDet.medicare_ValidTo) & ","
        qry &= DBFunction.StringToDB(patDet.EntitlementId, True) & ","
        qry &= DBFunction.StringToDB(patDet.DVANo, True) & ","
        qry &= DBFunction.StringToDB(patDet.SafetyNetNo, True) & ","
        qry &= DBFunction.StringToDB(patDet.HospitalURNo, True) & ","
        qry &= DBFunction.StringToDB(patDet.WorkCoverNo, True) & ","
        qry &= DBFunction.StringToDB(patDet.AustCardNo, True) & ","
        qry &= DBFunction.StringToDB(patDet.medicareExt, True) & ","
        qry &= DBFunction.IntToDB(patDet.RegisteredByID) & ","
        qry &= DBFunction.StringToDB(patDet.RegisteredByTitle, True) & ","
        qry &= DBFunction.StringToDB(patDet.RegisteredByLName, True) & ","
        qry &= DBFunction.StringToDB(patDet.RegisteredByFName, True) & ","
        qry &= DBFunction.StringToDB(patDet.RegisteredByMName, True) & ","
        qry &= DBFunction.BoolToDB(patDet.NoAllergy) & ","
        qry &= DBFunction.StringToDB(patDet.Sexuality, False) & ","
        qry &= DBFunction.BoolToDB(patDet.EliteSportsPerson) & ","
        qry &= DBFunction.BoolToDB(patDet.NoMedHistory) & ","
        qry &= DBFunction.StringToDB(patDet.ctcDet.FaxNo, False) & ","
        qry &= DBFunction.BoolToDB(patDet.IsAdopted) & ","
        qry &= DBFunction.StringToDB(patDet.CommunityCode, False) & ","
        qry &= DBFunction.StringToDB(patDet.ProviderChildID, False) & ","
        qry &= DBFunction.StringToDB(patDet.ATSIIndicator, False) & ","
        qry &= DBFunction.DateToDB(patDet.HepBBirthDoseDate) & ","
        qry &= DBFunction.StringToDB(patDet.HepBBIndicator, False) & ","
        qry &= DBFunction.BoolToDB(patDet.NoFamHistory) & ","
        qry &= DBFunction.BoolToDB(patDet.IsAboriginal) & ","
        qry &= DBFunction.BoolToDB(patDet.IsTSI) & ","
        qry &= DBFunction.BoolToDB(patDet.ExcludeFromClinicalSearch) & ","
        qry &= DBFunction.StringToDB(patDet.PatientBillType, False) & ","
        qry &= DBFunction.StringToDB(patDet.PatientAgrencyCode, False) & ","
        qry &= DBFunction.DateToDB(patDet.AustCardNoExpiry) & ","
        qry &= DBFunction.DateToDB(patDet.WorkCoverNoExpiry) & ","
        qry &= DBFunction.DateToDB(patDet.HopitalURNoExpiry) & ","
        qry &= DBFunction.DateToDB(patDet.SafetyNoExpiry) & ","
        qry &= DBFunction.DateToDB(patDet.DVANoExpiry) & ","
        qry &= DBFunction.DateToDB(patDet.PensionNoExpiry) & ","
        qry &= DBFunction.StringToDB(patDet.NextOfKin, False) & ","
        qry &= DBFunction.StringToDB(patDet.NextOfKinPhone, False) & ","
        qry &= DBFunction.BoolToDB(patDet.PatientRegisteredForCTG) & ","
        qry &= DBFunction.BoolToDB(patDet.DisallowSMS) & ","
        qry &= DBFunction.StringToDB(patDet.IHINumber, False) & ","
        qry &= DBFunction.StringToDB(patDet.IHINumberStatus, False) & ","
        qry &= DBFunction.StringToDB(patDet.IHIRecordStatus, False) & ","
        qry &= FBDBFunction.DateNullToDB(patDet.IHILastUpdate) & ","
        qry &= FBDBFunction.TimeNullToDB(patDet.IHILastUpdate) & ","
        qry &= FBDBFunction.DateNullToDB(patDet.IHILastCheck) & ","
        qry &= DBFunction.stringToDB(patDet.PCEHRStatus) & ","
        qry &= DBFunction.StringToDB(patDet.RefferedBy, True) & ","
        qry &= DBFunction.BoolToDB(patDet.NotATSI) & ","
        qry &= DBFunction.IntToDB(patDet.EscriptTokenDefault) & ","
        qry &= DBFunction.BoolToDB(patDet.EscriptNotAllowed) & ","
        qry &= DBFunction.BoolToDB(patDet.EscriptUploadMHR) & ","
        qry &= FBDBFunction.BoolToDB(patDet.CervicalNotReq) & ","
        qry &= FBDBFunction.DateNullToDB(patDet.CervicalTestDate)
        qry &= ")"

        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            While reader.Read
                ' Only column 0 is read. If the procedure returns several rows the last ID wins,
                ' and if it returns none the ID is left as it was.
                patDet.ID = HWSCommon.DBFunction.DBToInt(reader, 0)
            End While
            Exit Sub

        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:saveWithFamily: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub
    ''' <summary>
    ''' The MaxValue marker on an existing patient means "give this patient a new family".
    ''' FamilyDBLayer.insertFamily creates the family, ChangeFamily moves the patient into it, and
    ''' PATIENT_UPDATE writes the record with that new ID. All three steps use the same borrowed
    ''' handler, in that order.
    ''' </summary>
    Private Shared Sub updatePatient(ByVal patDet As PatientDetails)
        If patDet.FamilyID = Integer.MaxValue Then
            Dim dbHdlr As HWSCommon.IDBHandler
            Dim newFamilyID As Integer
            Try
                dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
                newFamilyID = FamilyDBLayer.insertFamily(patDet, dbHdlr)
                FamilyDBLayer.ChangeFamily(patDet.ID, newFamilyID, dbHdlr)
                Dim qry As String
                ' PATIENT_UPDATE takes the patient ID first, then the fields in the procedure's
                ' order. Unlike the insert lists, it also carries the active and deceased flags,
                ' the GPMET code and the deceased date.
                qry = "SELECT * FROM PATIENT_UPDATE ("
                qry &= DBFunction.IntToDB(patDet.ID) & ","
                qry &= DBFunction.StringToDB(patDet.medicare, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.title, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.firstName, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.lastName, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.middleInitial, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.prefName, True) & ","
                qry &= DBFunction.DateToDB(patDet.DOB) & ","
                qry &= DBFunction.StringToDB(patDet.sex, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.addr1, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.addr2, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.suburb, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.pCode, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.state, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.country, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.addr1, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.addr2, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.suburb, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.pCode, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.state, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.country, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.hPhone, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.wPhone, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.mobile, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.email, True, False) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.emgCtc, True) & ","
                qry &= DBFunction.StringToDB(patDet.maritalStatus, True) & ","
                qry &= DBFunction.StringToDB(patDet.occupation, True) & ","
                qry &= DBFunction.StringToDB(patDet.crLt, True) & ","
                qry &= DBFunction.StringToDB(patDet.comment, True) & ","
                qry &= DBFunction.StringToDB(patDet.prefDoc, True) & ","
                qry &= DBFunction.StringToDB(patDet.religion, True) & ","
                qry &= DBFunction.StringToDB(patDet.ethnicity, True) & ","
                qry &= DBFunction.StringToDB(patDet.smoking, True) & ","
                qry &= DBFunction.StringToDB(patDet.drinking, True) & ","
                qry &= DBFunction.StringToDB(patDet.pensionStat, True) & ","
                qry &= DBFunction.StringToDB(patDet.billingStat, True) & ","
                qry &= DBFunction.StringToDB(patDet.crHistory, True) & ","
                qry &= DBFunction.StringToDB(patDet.fileNo, True) & ","
                qry &= DBFunction.BoolToDB(patDet.isAddrEqual) & ","
                ' The active column is the inverse of isInactive, the same inversion
                ' updateInactive and setPatientDetail use.
                qry &= DBFunction.BoolToDB(Not patDet.isInactive) & ","
                qry &= DBFunction.BoolToDB(patDet.Deceased) & ","
                qry &= DBFunction.DateToDB(patDet.medicare_ValidTo) & ","
                qry &= DBFunction.StringToDB(patDet.EntitlementId, True) & ","
                qry &= DBFunction.StringToDB(patDet.DVANo, True) & ","
                qry &= DBFunction.StringToDB(patDet.SafetyNetNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.HospitalURNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.WorkCoverNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.AustCardNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.medicareExt, True) & ","
                qry &= DBFunction.BoolToDB(patDet.NoAllergy) & ","
                qry &= DBFunction.StringToDB(patDet.Sexuality, False) & ","
                qry &= DBFunction.BoolToDB(patDet.EliteSportsPerson) & ","
                qry &= DBFunction.BoolToDB(patDet.NoMedHistory) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.FaxNo, False) & ","
                ' newFamilyID takes the family slot because patDet.FamilyID still holds the
                ' MaxValue marker at this point.
                qry &= dbfunction.IntToDB(newFamilyID) & ","
                qry &= DBFunction.BoolToDB(patDet.IsAdopted) & ","
                qry &= DBFunction.StringToDB(patDet.GPMET, False) & ","
                qry &= DBFunction.DateToDB(patDet.DeceasedDate) & ","
                qry &= DBFunction.StringToDB(patDet.CommunityCode, False) & ","
                qry &= DBFunction.StringToDB(patDet.ProviderChildID, False) & ","
                qry &= DBFunction.StringToDB(patDet.ATSIIndicator, False) & ","
                qry &= DBFunction.DateToDB(patDet.HepBBirthDoseDate) & ","
                qry &= DBFunction.StringToDB(patDet.HepBBIndicator, False) & ","
                qry &= DBFunction.BoolToDB(patDet.NoFamHistory) & ","
                qry &= DBFunction.BoolToDB(patDet.IsAboriginal) & ","
                qry &= DBFunction.BoolToDB(patDet.IsTSI) & ","
                qry &= DBFunction.BoolToDB(patDet.ExcludeFromClinicalSearch) & ","
                qry &= DBFunction.StringToDB(patDet.PatientBillType, False) & ","
                qry &= DBFunction.StringToDB(patDet.PatientAgrencyCode, False) & ","
                qry &= DBFunction.DateToDB(patDet.AustCardNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.WorkCoverNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.HopitalURNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.SafetyNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.DVANoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.PensionNoExpiry) & ","
                qry &= DBFunction.StringToDB(patDet.NextOfKin, False) & ","
                qry &= DBFunction.StringToDB(patDet.NextOfKinPhone, False) & ","
                qry &= DBFunction.BoolToDB(patDet.PatientRegisteredForCTG) & ","
                qry &= DBFunction.BoolToDB(patDet.DisallowSMS) & ","
                qry &= DBFunction.StringToDB(patDet.IHINumber, False) & ","
                qry &= DBFunction.StringToDB(patDet.IHINumberStatus, False) & ","
                qry &= DBFunction.StringToDB(patDet.IHIRecordStatus, False) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.IHILastUpdate) & ","
                qry &= FBDBFunction.TimeNullToDB(patDet.IHILastUpdate) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.IHILastCheck) & ","
                qry &= DBFunction.stringToDB(patDet.PCEHRStatus) & ","
                qry &= DBFunction.StringToDB(patDet.RefferedBy, True) & ","
                qry &= DBFunction.BoolToDB(patDet.NotATSI) & ","
                qry &= DBFunction.IntToDB(patDet.EscriptTokenDefault) & ","
                qry &= DBFunction.BoolToDB(patDet.EscriptNotAllowed) & ","
                qry &= DBFunction.BoolToDB(patDet.EscriptUploadMHR) & ","
                qry &= FBDBFunction.BoolToDB(patDet.CervicalNotReq) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.CervicalTestDate)
                qry &= ")"


                Dim reader As IDataReader = dbHdlr.executeQry(qry)
                ' The loop drains the procedure's result set without using any value. Because it
                ' is Do … Loop While, the body runs once before the first Read.
                Do
                Loop While reader.Read
                ' patDet.FamilyID is replaced only after the procedure has returned, so on any
                ' failure the object keeps the MaxValue marker and a later save takes this branch
                ' again.
                patDet.FamilyID = newFamilyID

            Catch ex As Exception
                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:updatePatient: " & ex.Message)
                Throw ex
            Finally
                HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            End Try
        Else
            updatePatientWithFamily(patDet)
        End If
    End Sub

    ''' <summary>
    ''' Reads the patient's stored family ID and head flag before the update. A patient who was head
    ''' of a positive family and is moving to another one goes through FamilyDBLayer.ChangeFamily
    ''' first. The head flag sent to PATIENT_UPDATE_BLANK is the stored flag, but it is cleared
    ''' whenever the family changes.
    ''' </summary>
    Private Shared Sub updatePatientWithFamily(ByVal patDet As PatientDetails)
        Dim qry As String
        Dim wasHead As Boolean
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim currFamilyId As Integer
        Try
            ' The inner Try frees the handler and rethrows, and the outer Try adds a second trace
            ' line under this method's name before rethrowing again.
            Try
                Dim reader As IDataReader
                Dim sql As String = "select family_id,patient_family_head from patient where patient_id = " & patDet.ID
                dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler

                reader = dbHdlr.executeQry(sql)
                ' With no matching row, currFamilyId stays 0 and wasHead stays False, so
                ' ChangeFamily is skipped and the patient is written as not head.
                If reader.Read Then
                    currFamilyId = HWSCommon.DBFunction.DBToInt(reader, 0)
                    wasHead = HWSCommon.DBFunction.DBToBool(reader(1))
                End If
                ' For example, stored family 10 with head true and patDet.FamilyID 12 calls
                ' ChangeFamily(id, 12, handler). Stored family 0, or an unchanged family, skips
                ' it.
                If wasHead AndAlso currFamilyID > 0 AndAlso currFamilyId <> patDet.FamilyID Then
                    FamilyDBLayer.ChangeFamily(patDet.ID, patDet.FamilyID, dbHdlr)
                End If
                ' Continuing the example, moving from family 10 to 12 sends head false. Staying in
                ' family 10 sends the stored head flag back unchanged.
                If currFamilyId <> patDet.FamilyID Then wasHead = False
                qry = "EXECUTE PROCEDURE PATIENT_UPDATE_BLANK ("
                qry &= DBFunction.IntToDB(patDet.ID) & ","
                qry &= DBFunction.StringToDB(patDet.medicare, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.title, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.firstName, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.lastName, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.middleInitial, True) & ","
                qry &= DBFunction.StringToDB(patDet.name.prefName, True) & ","
                qry &= DBFunction.DateToDB(patDet.DOB) & ","
                qry &= DBFunction.StringToDB(patDet.sex, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.addr1, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.addr2, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.suburb, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.pCode, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.state, True) & ","
                qry &= DBFunction.StringToDB(patDet.rAddr.country, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.addr1, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.addr2, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.suburb, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.pCode, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.state, True) & ","
                qry &= DBFunction.StringToDB(patDet.mAddr.country, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.hPhone, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.wPhone, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.mobile, True) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.email, True, False) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.emgCtc, True) & ","
                qry &= DBFunction.StringToDB(patDet.maritalStatus, True) & ","
                qry &= DBFunction.StringToDB(patDet.occupation, True) & ","
                qry &= DBFunction.StringToDB(patDet.crLt, True) & ","
                qry &= DBFunction.StringToDB(patDet.comment, True) & ","
                qry &= DBFunction.StringToDB(patDet.prefDoc, True) & ","
                qry &= DBFunction.StringToDB(patDet.religion, True) & ","
                qry &= DBFunction.StringToDB(patDet.ethnicity, True) & ","
                qry &= DBFunction.StringToDB(patDet.smoking, True) & ","
                qry &= DBFunction.StringToDB(patDet.drinking, True) & ","
                qry &= DBFunction.StringToDB(patDet.pensionStat, True) & ","
                qry &= DBFunction.StringToDB(patDet.billingStat, True) & ","
                qry &= DBFunction.StringToDB(patDet.crHistory, True) & ","
                qry &= DBFunction.StringToDB(patDet.fileNo, True) & ","
                qry &= DBFunction.BoolToDB(patDet.isAddrEqual) & ","
                qry &= DBFunction.BoolToDB(Not patDet.isInactive) & ","
                qry &= DBFunction.BoolToDB(patDet.Deceased) & ","
                qry &= DBFunction.IntToDB(patDet.FamilyID) & ","
                qry &= DBFunction.DateToDB(patDet.medicare_ValidTo) & ","
                qry &= DBFunction.StringToDB(patDet.EntitlementId, True) & ","
                qry &= DBFunction.StringToDB(patDet.DVANo, True) & ","
                qry &= DBFunction.StringToDB(patDet.SafetyNetNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.HospitalURNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.WorkCoverNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.AustCardNo, True) & ","
                qry &= DBFunction.StringToDB(patDet.medicareExt, True) & ","
                qry &= DBFunction.BoolToDB(patDet.NoAllergy) & ","
                qry &= DBFunction.StringToDB(patDet.Sexuality, False) & ","
                qry &= DBFunction.BoolToDB(patDet.EliteSportsPerson) & ","
                qry &= DBFunction.BoolToDB(patDet.NoMedHistory) & ","
                qry &= DBFunction.StringToDB(patDet.ctcDet.FaxNo, False) & ","
                ' This positional slot receives the adjusted head flag worked out above, not a
                ' value from patDet.
                qry &= DBFunction.BoolToDB(wasHead) & ","
                qry &= DBFunction.BoolToDB(patDet.IsAdopted) & ","
                qry &= DBFunction.StringToDB(patDet.GPMET, False) & ","
                qry &= DBFunction.DateToDB(patDet.DeceasedDate) & ","
                qry &= DBFunction.StringToDB(patDet.CommunityCode, False) & ","
                qry &= DBFunction.StringToDB(patDet.ProviderChildID, False) & ","
                qry &= DBFunction.StringToDB(patDet.ATSIIndicator, False) & ","
                qry &= DBFunction.DateToDB(patDet.HepBBirthDoseDate) & ","
                qry &= DBFunction.StringToDB(patDet.HepBBIndicator, False) & ","
                qry &= DBFunction.BoolToDB(patDet.NoFamHistory) & ","
                qry &= DBFunction.BoolToDB(patDet.IsAboriginal) & ","
                qry &= DBFunction.BoolToDB(patDet.IsTSI) & ","
                qry &= DBFunction.BoolToDB(patDet.ExcludeFromClinicalSearch) & ","
                qry &= DBFunction.StringToDB(patDet.PatientBillType, False) & ","
                qry &= DBFunction.StringToDB(patDet.PatientAgrencyCode, False) & ","
                qry &= DBFunction.DateToDB(patDet.AustCardNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.WorkCoverNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.HopitalURNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.SafetyNoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.DVANoExpiry) & ","
                qry &= DBFunction.DateToDB(patDet.PensionNoExpiry) & ","
                qry &= DBFunction.StringToDB(patDet.NextOfKin, False) & ","
                qry &= DBFunction.StringToDB(patDet.NextOfKinPhone, False) & ","
                qry &= DBFunction.BoolToDB(patDet.PatientRegisteredForCTG) & ","
                qry &= DBFunction.BoolToDB(patDet.DisallowSMS) & ","
                qry &= DBFunction.StringToDB(patDet.IHINumber, False) & ","
                qry &= DBFunction.StringToDB(patDet.IHINumberStatus, False) & ","
                qry &= DBFunction.StringToDB(patDet.IHIRecordStatus, False) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.IHILastUpdate) & ","
                qry &= FBDBFunction.TimeNullToDB(patDet.IHILastUpdate) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.IHILastCheck) & ","
                qry &= DBFunction.StringToDB(patDet.PCEHRStatus) & ","
                qry &= DBFunction.StringToDB(patDet.RefferedBy, True) & ","
                qry &= DBFunction.BoolToDB(patDet.NotATSI) & ","
                qry &= DBFunction.IntToDB(patDet.EscriptTokenDefault) & ","
                qry &= DBFunction.BoolToDB(patDet.EscriptNotAllowed) & ","
                qry &= DBFunction.BoolToDB(patDet.EscriptUploadMHR) & ","
                qry &= FBDBFunction.BoolToDB(patDet.CervicalNotReq) & ","
                qry &= FBDBFunction.DateNullToDB(patDet.CervicalTestDate)
                qry &= ")"
                ' The EXECUTE PROCEDURE statement is run through executeQry, and its reader is not
                ' read.
                dbHdlr.executeQry(qry)
            Catch ex As Exception
                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:executeCmd: " & ex.Message)
                HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
                Throw ex
            Finally
                HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            End Try
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:updatePatientWithFamily: " & ex.Message)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Single quotes in the value are doubled before it is placed inside quotes, so "O'K" is sent
    ''' as 'O''K'. The ID is concatenated as a number. On failure the handler is freed with True and
    ''' the exception rethrown with its original stack.
    ''' </summary>
    Public Shared Sub UpdatePCEHRStatus(ByVal id As Integer, ByVal val As String)
        Dim hdlr As HWSCommon.IDBHandler
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr.executeCmd("update patient set PCEHR_STATUS = '" & Replace(val, "'", "''") & "' where PATIENT_ID =" & id)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Consent is stored as the character "1" or "0". GetPCEHRConsent reads only "1" back as True.
    ''' </summary>
    Public Shared Sub UpdatePCEHRConsent(ByVal id As Integer, ByVal consent As Boolean)
        Dim hdlr As HWSCommon.IDBHandler
        Dim vl As String
        If consent Then
            vl = "1"
        Else
            vl = "0"
        End If
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr.executeCmd("update patient set PCEHR_UPLOAD_CONSENT  = '" & vl & "' where PATIENT_ID =" & id)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The result is True only when the row exists, the column is not null, and its text is exactly
    ''' "1". No row, a null, "0" or any other text gives False.
    ''' </summary>
    Public Shared Function GetPCEHRConsent(ByVal id As Integer) As Boolean
        Dim db As HWSCommon.IDBHandler
        Dim res As Boolean = False
        Try
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rdr As IDataReader = db.executeQry("select  PCEHR_UPLOAD_CONSENT from patient where PATIENT_ID =" & id)
            If rdr.Read Then
                If Not rdr.IsDBNull(0) AndAlso rdr(0).ToString = "1" Then
                    res = True
                End If
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Loads distinct PATIENT_TITLE values once, skipping blank and whitespace-only titles, and
    ''' reuses the cached list afterwards. Load errors are swallowed after the handler is freed, so
    ''' callers get whatever was read before the failure.
    ''' </summary>
    Public Shared Function GetTitles() As ArrayList
        If titles Is Nothing Then
            titles = New ArrayList
            Dim sql As String = "select distinct PATIENT_TITLE from patient"
            Dim db As HWSCommon.IDBHandler
            Try
                db = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
                Dim reader As IDataReader = db.executeQry(sql)
                While reader.Read
                    If Trim(reader(0).ToString) <> "" Then
                        titles.Add(reader(0).ToString)
                    End If
                End While
                HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(db)
            Catch ex As Exception
                HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(db)
            End Try
            Return titles
        Else
            Return titles
        End If
    End Function


    ''' <summary>
    ''' Returns -1 when no row has this ID. A null PATIENT_NUMBER makes CInt throw, which is
    ''' reported as the generic "Could not get patient number!" exception.
    ''' </summary>
    Public Shared Function getPatientNumber(ByVal id As Integer) As Integer
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim patientNo As Integer = -1
        Dim sqlCount As String = "select PATIENT_NUMBER from patient where patient_id =" & id
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = dbHdlr.executeQry(sqlCount)
            If rdr.Read Then
                patientNo = IntToDB(CInt(rdr(0)))
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer: getPatientNumber: " & ex.Message)
            Throw New Exception("Could not get patient number!")
        End Try
        Return patientNo
    End Function

    ''' <summary>
    ''' Each name works in one of three ways: blank or Nothing matches everything with '%', text
    ''' containing "*" is used as a pattern with "*" turned into "%", and other text becomes a
    ''' prefix match. For example, "sm*th" is sent as "sm%th" and "smi" as "smi%". Unlike makeName,
    ''' no upper-casing is done here.
    ''' </summary>
    Public Shared Function getCount(ByVal lastname As String, ByVal firstname As String, ByVal middleInitial As String) As Integer
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim count As Integer = 0
        Dim qry As String
        Dim col As New Collection

        qry = "select count(*) from patient where "
        If lastname Is Nothing OrElse Trim(lastname) = "" Then
            qry &= "patient_lname like '%'"
        ElseIf lastname.IndexOf("*") >= 0 Then
            lastname = lastname.Replace("*", "%")
            qry &= "patient_lname like " & StringToDB(Trim(lastname))
        Else
            qry &= "patient_lname like " & StringToDB(Trim(lastname) & "%")
        End If
        If firstname Is Nothing OrElse Trim(firstname) = "" Then
            ' The first-name condition is added directly after the closing quote of the last-name
            ' literal, which the SQL parser still reads as a separate token.
            qry &= "and patient_fname like '%'"
        ElseIf firstname.IndexOf("*") >= 0 Then
            firstname = firstname.Replace("*", "%")
            qry &= "and patient_fname like " & StringToDB(Trim(firstname))
        Else
            qry &= "and patient_fname like " & StringToDB(Trim(firstname) & "%")
        End If

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = dbHdlr.executeQry(qry)
            If rdr.Read Then
                count = CInt(IntToDB(rdr(0)))
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer: getCount: " & ex.Message)
            Throw New Exception("Could not get count of patients!")
        End Try
        Return count
    End Function
    Public Shared Function getPatientCount() As Integer
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim count As Integer = 0
        Dim qry As String
        Dim col As New Collection

        ' Rows with IDs up to DEMO_PATIENT_MAX are not counted. For example, 1,005 rows with IDs 1
        ' to 1005 give a count of 6.
        qry = "select count(*) from patient where patient_id > " & DEMO_PATIENT_MAX

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = dbHdlr.executeQry(qry)
            If rdr.Read Then
                count = CInt(IntToDB(rdr(0)))
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer: getCount: " & ex.Message)
            Throw New Exception("Could not get count of patients!")
        End Try
        Return count
    End Function
    ''' <summary>
    ''' Three alternative matches are joined with OR: the same last name and date of birth, the same
    ''' last and first names, or the same first name with the same last-name initial and date of
    ''' birth. For example, "Jo Smith" finds a "Jo Smythe" with the same birth date through the
    ''' third test. Names are trimmed and upper-cased first.
    ''' </summary>
    Public Shared Function patientExists(ByVal fName As String, ByVal lName As String, ByVal dob As String, ByVal sex As String, Optional checkSex As Boolean = False) As PatientCollection
        Dim qry As String
        Dim reader As IDataReader

        fName = UCase(Trim(fName))
        lName = UCase(Trim(lName))
        ' Substring(0, 1) throws on an empty first or last name, so both must contain at least one
        ' non-blank character. dob must be text that CDate can parse.
        Dim fSmall As String = fName.Substring(0, 1) & "%"
        Dim lSmall As String = Trim(UCase(lName)).Substring(0, 1) & "%"
        qry = DBFunction.basePatQry

        qry &= "(PATIENT_LNAME =" & DBFunction.StringToDB(lName) & " And "
        qry &= "PATIENT_DOB =" & DBFunction.DateToDB(CDate(dob)) & ")"
        qry &= " or (PATIENT_LNAME =" & DBFunction.StringToDB(lName) & " And "
        qry &= " PATIENT_FNAME =" & DBFunction.StringToDB(fName) & ")"
        qry &= " or (PATIENT_FNAME =" & DBFunction.StringToDB(fName) & " And "
        ' lSmall is the upper-cased first letter plus "%". It is quote-escaped by hand here
        ' instead of going through StringToDB.
        qry &= " PATIENT_LNAME like '" & Replace(lSmall, "'", "''") & "' And PATIENT_DOB =" & DBFunction.DateToDB(CDate(dob)) & ")"
        Dim dbHdlr As HWSCommon.IDBHandler

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            reader = dbHdlr.executeQry(qry)
            Return PatientDBLayer.makePatientCollection(reader)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:patientExists: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Function

    ''' <summary>
    ''' Matches the first name with LIKE but adds no wildcard, so the caller's own "%" characters
    ''' decide how loose the match is. Last name and date must match exactly. Returns Nothing, not
    ''' an empty collection, when a name is Nothing or dob is the default DateTime.
    ''' </summary>
    Public Shared Function getSystemPatient(ByVal fName As String, ByVal lName As String, ByVal dob As DateTime) As PatientCollection
        Dim qry As String

        qry = DBFunction.basePatQry
        qry &= "PATIENT_FNAME like " & DBFunction.StringToDB(fName) & " AND "
        qry &= "PATIENT_LNAME =" & DBFunction.StringToDB(lName) & " AND "
        qry &= "PATIENT_DOB =" & DBFunction.DateToDB(dob)

        Dim dbHdlr As HWSCommon.IDBHandler
        If fName Is Nothing OrElse lName Is Nothing OrElse dob = Nothing Then
            Return Nothing
        End If
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            Return PatientDBLayer.makePatientCollection(reader)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:patientExists: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try

    End Function
    ''' <summary>
    ''' True increments the patient's DNA counter through PATIENT_APP_DNA_INC and False decrements
    ''' it through PATIENT_APP_DNA_DEC. The work is done in the stored procedures.
    ''' </summary>
    Public Shared Sub UpdateDNACount(ByVal pid As Integer, Optional ByVal bool As Boolean = True)
        Dim sql As String
        If bool Then
            sql = "execute procedure PATIENT_APP_DNA_INC(" & pid & ")"
        Else
            sql = "execute procedure PATIENT_APP_DNA_DEC(" & pid & ")"
        End If
        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(sql)
            Exit Sub
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:UpdateDNACount: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub

    ''' <summary>
    ''' The mobile number is quoted by StringToDB and the ID formatted by IntToDB, then both are
    ''' placed into the statement with String.Format.
    ''' </summary>
    Public Shared Sub UpdateMobile(ByVal pid As Integer, ByVal mobile As String)
        Dim sql As String = String.Format("update PATIENT set PATIENT_MOBILE = {0} where PATIENT_ID = {1}", DBFunction.StringToDB(mobile), DBFunction.IntToDB(pid))
        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(sql)
            Exit Sub
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:UpdateMobile: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as UpdateDNACount, but for the appointment counter: True increments and False
    ''' decrements.
    ''' </summary>
    Public Shared Sub UpdateAPPCount(ByVal pid As Integer, Optional ByVal bool As Boolean = True)
        Dim sql As String
        If bool Then
            sql = "execute procedure PATIENT_APP_COUNT_INC(" & pid & ")"
        Else
            sql = "execute procedure PATIENT_APP_COUNT_DEC(" & pid & ")"
        End If
        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(sql)
            Exit Sub
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:UpdateAPPCount: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub

    ''' <summary>
    ''' Only a family head with a positive family ID pushes its addresses. PATIENT_UPD_FAM_ADDR
    ''' receives the family ID, both address blocks and the "addresses equal" flag, and applies them
    ''' at family level. Any other patient returns without a database call.
    ''' </summary>
    Public Shared Sub UpdateFamilyAddress(ByVal pat As PatientDetails)
        If pat.IsHead = False OrElse pat.FamilyID <= 0 Then
            Exit Sub
        End If
        Dim qry As String = "execute procedure PATIENT_UPD_FAM_ADDR("
        qry &= DBFunction.IntToDB(pat.FamilyID) & ","
        qry &= DBFunction.StringToDB(pat.rAddr.addr1) & ","
        qry &= DBFunction.StringToDB(pat.rAddr.addr2) & ","
        qry &= DBFunction.StringToDB(pat.rAddr.suburb) & ","
        qry &= DBFunction.StringToDB(pat.rAddr.pCode) & ","
        qry &= DBFunction.StringToDB(pat.rAddr.state) & ","
        qry &= DBFunction.StringToDB(pat.rAddr.country) & ","
        qry &= DBFunction.StringToDB(pat.mAddr.addr1) & ","
        qry &= DBFunction.StringToDB(pat.mAddr.addr2) & ","
        qry &= DBFunction.StringToDB(pat.mAddr.suburb) & ","
        qry &= DBFunction.StringToDB(pat.mAddr.pCode) & ","
        qry &= DBFunction.StringToDB(pat.mAddr.state) & ","
        qry &= DBFunction.StringToDB(pat.mAddr.country) & ","
        qry &= DBFunction.BoolToDB(pat.isAddrEqual)
        qry &= ")"
        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            dbHdlr.executeCmd(qry)
            Exit Sub
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer UpdateFamilyAddress: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub
    ''' <summary>
    ''' When coll is given, rows are added to that existing collection and the same instance is
    ''' returned, so a caller can merge several result sets. The reader is read to its end here, but
    ''' closing it and freeing its handler are left to the caller.
    ''' </summary>
    Public Shared Function makePatientCollection(ByVal reader As IDataReader, Optional ByVal coll As PatientCollection = Nothing) As PatientCollection
        Try
            Dim patColl As PatientCollection

            If coll Is Nothing Then
                patColl = New PatientCollection
            Else
                patColl = coll
            End If

            While reader.Read
                Dim pat As PatientDetails = New PatientDetails
                setPatientDetail(pat, reader)
                patColl.add(pat)
            End While
            makePatientCollection = patColl

        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:makePatientCollection: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Columns are read by name, so the query feeding this method must return every column named
    ''' below. A missing column makes the reader's indexer throw and the whole load fail. IsNew is
    ''' cleared first, so a later save on this object goes to the update path.
    ''' </summary>
    Private Shared Sub setPatientDetail(ByVal patDet As PatientDetails, ByVal reader As IDataReader)
        patDet.IsNew = False
        patDet.ID = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_ID")
        patDet.medicare = HWSCommon.DBFunction.DBtoString(reader("PATIENT_MEDICARE").ToString)
        patDet.FamilyID = HWSCommon.DBFunction.DBToInt(reader, "FAMILY_ID")
        patDet.familyHead = HWSCommon.DBFunction.DBToBool(reader("PATIENT_FAMILY_HEAD"))
        ' IsHead is set from the same stored flag, and UpdateFamilyAddress checks IsHead to decide
        ' whether to push addresses.
        patDet.IsHead = patDet.familyHead
        patDet.DOB = HWSCommon.DBFunction.DBToDate(reader("PATIENT_DOB"))
        patDet.sex = HWSCommon.DBFunction.DBtoString(reader("PATIENT_SEX").ToString)
        patDet.name.title = HWSCommon.DBFunction.DBtoString(reader("PATIENT_TITLE").ToString)
        patDet.name.firstName = HWSCommon.DBFunction.DBtoString(reader("PATIENT_FNAME").ToString)
        patDet.name.middleInitial = HWSCommon.DBFunction.DBtoString(reader("PATIENT_MI").ToString)
        patDet.name.lastName = HWSCommon.DBFunction.DBtoString(reader("PATIENT_LNAME").ToString)
        patDet.name.prefName = HWSCommon.DBFunction.DBtoString(reader("PATIENT_PREF_NAME").ToString)
        patDet.rAddr.addr1 = HWSCommon.DBFunction.DBtoString(reader("PATIENT_R_ADDRESS1").ToString)
        patDet.rAddr.addr2 = HWSCommon.DBFunction.DBtoString(reader("PATIENT_R_ADDRESS2").ToString)
        patDet.rAddr.suburb = HWSCommon.DBFunction.DBtoString(reader("PATIENT_R_SUBURB").ToString)
        patDet.rAddr.state = HWSCommon.DBFunction.DBtoString(reader("PATIENT_R_STATE").ToString)
        patDet.rAddr.pCode = HWSCommon.DBFunction.DBtoString(reader("PATIENT_R_PCODE").ToString)
        patDet.rAddr.country = HWSCommon.DBFunction.DBtoString(reader("PATIENT_R_COUNTRY").ToString)
        patDet.isAddrEqual = HWSCommon.DBFunction.DBToBool(reader("PATIENT_ADDRESS_SAME"))
        patDet.mAddr.addr1 = HWSCommon.DBFunction.DBtoString(reader("PATIENT_P_ADDRESS1").ToString)
        patDet.mAddr.addr2 = HWSCommon.DBFunction.DBtoString(reader("PATIENT_P_ADDRESS2").ToString)
        patDet.mAddr.suburb = HWSCommon.DBFunction.DBtoString(reader("PATIENT_P_SUBURB").ToString)
        patDet.mAddr.state = HWSCommon.DBFunction.DBtoString(reader("PATIENT_P_STATE").ToString)
        patDet.mAddr.pCode = HWSCommon.DBFunction.DBtoString(reader("PATIENT_P_PCODE").ToString)
        patDet.mAddr.country = HWSCommon.DBFunction.DBtoString(reader("PATIENT_P_COUNTRY").ToString)

        patDet.ctcDet.mobile = HWSCommon.DBFunction.DBtoString(reader("PATIENT_MOBILE").ToString)
        patDet.ctcDet.hPhone = HWSCommon.DBFunction.DBtoString(reader("PATIENT_H_PHONE").ToString)
        patDet.ctcDet.wPhone = HWSCommon.DBFunction.DBtoString(reader("PATIENT_W_PHONE").ToString)
        patDet.ctcDet.emgCtc = HWSCommon.DBFunction.DBtoString(reader("PATIENT_EMERGENCY_CONTACT").ToString)
        patDet.ctcDet.email = HWSCommon.DBFunction.DBtoString(reader("PATIENT_EMAIL").ToString)

        patDet.bldGrp = HWSCommon.DBFunction.DBtoString(reader("PATIENT_BLOOD_GROUP").ToString)
        patDet.regDate = HWSCommon.DBFunction.DBToDate(reader("PATIENT_REG_DATE").ToString)
        patDet.prefDoc = HWSCommon.DBFunction.DBtoString(reader("PATIENT_PREF_DOCTOR").ToString)
        patDet.pensionStat = HWSCommon.DBFunction.DBtoString(reader("PATIENT_PENSION_STATUS").ToString)
        patDet.billingStat = HWSCommon.DBFunction.DBtoString(reader("PATIENT_BILLING_STATUS").ToString)
        patDet.crHistory = HWSCommon.DBFunction.DBtoString(reader("PATIENT_CREDIT_HISTORY").ToString)
        patDet.fileNo = HWSCommon.DBFunction.DBtoString(reader("PATIENT_FILE_NUMBER").ToString)
        patDet.maritalStatus = HWSCommon.DBFunction.DBtoString(reader("PATIENT_MARITAL_STATUS").ToString)
        patDet.occupation = HWSCommon.DBFunction.DBtoString(reader("PATIENT_OCCUPATION").ToString)
        patDet.firstVisit = HWSCommon.DBFunction.DBToDate(reader("PATIENT_FIRST_VISIT").ToString)
        patDet.religion = HWSCommon.DBFunction.DBtoString(reader("PATIENT_RELIGION").ToString)
        patDet.ethnicity = HWSCommon.DBFunction.DBtoString(reader("PATIENT_ETHNICITY").ToString)
        patDet.smoking = HWSCommon.DBFunction.DBtoString(reader("PATIENT_SMOKING").ToString)
        patDet.drinking = HWSCommon.DBFunction.DBtoString(reader("PATIENT_DRINKING").ToString)
        patDet.comment = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_COMMENT").ToString))
        patDet.crLt = HWSCommon.DBFunction.DBtoString(reader("PATIENT_CR_LIMIT").ToString)
        patDet.billingStat = HWSCommon.DBFunction.DBtoString(reader("PATIENT_BILLING_STATUS").ToString)
        patDet.Deceased = HWSCommon.DBFunction.DBToBool(reader("PATIENT_DECEASED"))
        ' The stored flag means active, so it is inverted to fill isInactive, mirroring the
        ' writers.
        patDet.isInactive = Not HWSCommon.DBFunction.DBToBool(reader("PATIENT_ACTIVE"))
        patDet.medicare_ValidTo = HWSCommon.DBFunction.DBToDate(reader("PATIENT_MEDICARE_VALIDTO"))

        'Veterans Affair
        patDet.EntitlementId = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_PENSION_NUMBER").ToString))
        patDet.DVANo = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_DVA_NUMBER").ToString))
        patDet.SafetyNetNo = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_SAFETY_NET_NO").ToString))
        patDet.HospitalURNo = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_HOSPITAL_UR_NO").ToString))
        patDet.WorkCoverNo = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_WORK_COVER_NO").ToString))
        patDet.AustCardNo = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_AUST_CARD_NO").ToString))
        patDet.medicareExt = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_MEDICARE_EXT").ToString))

        patDet.RegisteredByID = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_REG_BY_ID")
        patDet.RegisteredByTitle = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_REG_BY_TITLE").ToString))
        patDet.RegisteredByLName = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_REG_BY_LNAME").ToString))
        patDet.RegisteredByFName = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_REG_BY_FNAME").ToString))
        patDet.RegisteredByMName = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_REG_BY_MI").ToString))

        patDet.HabitID = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_S_A_HABIT_ID")
        patDet.OccupationNotes = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_OCCUPATION_NOTES").ToString))
        patDet.SocialNotes = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_SOCIAL_HISTORY").ToString))
        patDet.Dwelling = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_DWELLING").ToString))
        patDet.Employment = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_EMPLOYMENT").ToString))
        patDet.Family = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_FAMILY").ToString))
        patDet.Household = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_HOUSEHOLD").ToString))
        patDet.Marital = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_MARITAL").ToString))
        patDet.SkillLevel = HWSCommon.DBFunction.DBtoString(Trim(reader("PATIENT_SKILLLEVEL").ToString))

        patDet.NoAllergy = HWSCommon.DBFunction.DBToBool(reader("PATIENT_NO_KNOWN_ALLERGY"))
        patDet.Sexuality = HWSCommon.DBFunction.DBtoString(reader("PATIENT_SEXUALITY"))
        patDet.EliteSportsPerson = HWSCommon.DBFunction.DBToBool(reader("PATIENT_ELITE_SPORTSPERSON"))
        patDet.PatientNumber = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_NUMBER")
        patDet.IsPregnant = HWSCommon.DBFunction.DBToBool(reader("PATIENT_IS_OBSTETRIC"))
        patDet.NoMedHistory = HWSCommon.DBFunction.DBToBool(reader("PATIENT_NO_KNOWN_MED_HISTORY"))
        patDet.ctcDet.FaxNo = HWSCommon.DBFunction.DBtoString(reader("PATIENT_FAX_NO"))
        patDet.IsAdopted = HWSCommon.DBFunction.DBToBool(reader("PATIENT_IS_ADOPTED"))
        patDet.GPMET = HWSCommon.DBFunction.DBtoString(reader("PATIENT_PREG_CODE"))
        patDet.DeceasedDate = HWSCommon.DBFunction.DBToDate(reader("PATIENT_DECEASED_DATE"))
        patDet.DNACount = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_APP_DNA")
        patDet.APPCount = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_APP_COUNT")

        patDet.CommunityCode = HWSCommon.DBFunction.DBtoString(reader("PATIENT_COMMUNITY_CODE"))
        patDet.ProviderChildID = HWSCommon.DBFunction.DBtoString(reader("PATIENT_PROV_CHILDID"))
        patDet.IsAboriginal = HWSCommon.DBFunction.DBToBool(reader("PATIENT_IS_ABORIGINAL"))
        patDet.IsTSI = HWSCommon.DBFunction.DBToBool(reader("PATIENT_IS_TSI"))
        patDet.HepBBirthDoseDate = HWSCommon.DBFunction.DBToDate(reader("PATIENT_HEPB_BIRTHDOSE_DT"))
        patDet.HepBBIndicator = HWSCommon.DBFunction.DBtoString(reader("PATIENT_HEPB_BIRTHDOSE_IND"))

        patDet.MedicareUpdateDate = HWSCommon.DBFunction.DBToDate(reader("PATIENT_MEDICARE_UPDATE_DATE"))
        patDet.MedicareStatusDesc = HWSCommon.DBFunction.DBtoString(reader("PATIENT_MEDICARESTATUS_DESC"))
        patDet.MedicareIsSuccessful = HWSCommon.DBFunction.DBToBool(reader("PATIENT_MEDICARE_IS_SUCC"))
        patDet.NoFamHistory = HWSCommon.DBFunction.DBToBool(reader("PATIENT_NO_KNOWN_FAM_HISTORY"))

        ' A date that DBToDate cannot read is left as the default Date (Nothing). The reminder
        ' flag below requires a set date on or before today: today's date gives True, tomorrow's
        ' gives False, and no date gives False.
        Dim pdt As Date = HWSCommon.DBFunction.DBToDate(reader("PATIENT_NEXT_INCOMP_REMIND_DATE"))
        patDet.NextDateReminder = pdt
        patDet.setHasCurrentReminders(pdt <> Nothing AndAlso pdt.Date <= DateAndTime.Today.Date)

        pdt = HWSCommon.DBFunction.DBToDate(reader("PATIENT_NEXT_INCOMP_RECALL_DATE"))
        patDet.NextDateRecall = pdt
        patDet.ExcludeFromClinicalSearch = CStr(HWSCommon.DBFunction.DBToBool(reader("PATIENT_EXCLUDE_CLIN_SEARCH")))
        patDet.PatientBillType = HWSCommon.DBFunction.DBtoString(reader("PATIENT_BILLING_TYPE"))
        patDet.PatientAgrencyCode = HWSCommon.DBFunction.DBtoString(reader("PATIENT_BILL_AGENCY_CODE"))

        patDet.PensionNoExpiry = HWSCommon.DBFunction.DBToDate(reader("PATIENT_PENSION_NUMBEREXPIRY"))
        patDet.DVANoExpiry = HWSCommon.DBFunction.DBToDate(reader("PATIENT_DVA_NUMBEREXPIRY"))
        patDet.SafetyNoExpiry = HWSCommon.DBFunction.DBToDate(reader("PATIENT_SAFETY_NET_NOEXPIRY"))
        patDet.HopitalURNoExpiry = HWSCommon.DBFunction.DBToDate(reader("PATIENT_HOSPITAL_UR_NOEXPIRY"))
        patDet.WorkCoverNoExpiry = HWSCommon.DBFunction.DBToDate(reader("PATIENT_WORK_COVER_NOEXPIRY"))
        patDet.AustCardNoExpiry = HWSCommon.DBFunction.DBToDate(reader("PATIENT_AUST_CARD_EXPIRY"))
        patDet.NextOfKin = HWSCommon.DBFunction.DBtoString(reader("PATIENT_NEXTOFKIN"))
        patDet.NextOfKinPhone = HWSCommon.DBFunction.DBtoString(reader("PATIENT_NEXTOFKIN_PHONE"))
        patDet.PatientRegisteredForCTG = HWSCommon.DBFunction.DBToBool(reader("RegisteredForCTG"))
        patDet.DisallowSMS = HWSCommon.DBFunction.DBToBool(reader("PATIENT_DISALLOW_SMS"))
        patDet.IHINumber = FBDBFunction.DBtoString(reader("IHI_NUMBER"))
        patDet.IHINumberStatus = FBDBFunction.DBtoString(reader("IHI_NUMBER_STATUS"))
        patDet.IHIRecordStatus = FBDBFunction.DBtoString(reader("IHI_RECORD_STATUS"))
        ' The separate date and time columns are combined into one nullable value, which save
        ' splits again with DateNullToDB and TimeNullToDB.
        patDet.IHILastUpdate = FBDBFunction.DBToNullDateTime(reader("LAST_IHI_UPDATE_DATE"), reader("LAST_IHI_UPDATE_TIME"))
        patDet.IHILastCheck = FBDBFunction.DBToNullDate(reader("IHI_LASTCHECK"))
        ' The status text must be an integer string. A value that Integer.Parse cannot read
        ' throws, and the whole row load fails with it.
        patDet.PCEHRStatus = Integer.Parse(FBDBFunction.DBtoString(reader("PCEHR_STATUS")))
        patDet.RefferedBy = FBDBFunction.DBtoString(reader("PATIENT_REFERRAL_BY"))
        patDet.NotATSI = DBFunction.DBToBool(reader("PATIENT_NOT_ATSI"))

        patDet.EscriptNotAllowed = FBDBFunction.DBToBool(reader("PATIENT_ESCRIPT_NOT_ALLOWED"))
        patDet.EscriptUploadMHR = FBDBFunction.DBToBool(reader("PATIENT_ESCRIPT_UPLOAD_MHR"))
        patDet.EscriptTokenDefault = DBFunction.DBToIntForEnums(reader, "PATIENT_ESCRIPT_TOKEN_DEFAULT")
        patDet.CervicalNotReq = FBDBFunction.DBToBool(reader("PATIENT_CERVICAL_NOT_REQ"))
        patDet.CervicalTestDate = FBDBFunction.DBToNullDate(reader("PATIENT_CERVICAL_TEST_DATE"))
    End Sub

    ''' <summary>
    ''' Each fund row is built between BeginEdit and EndEdit, and ClearDirty runs after its fields
    ''' are set, so loaded funds start unchanged and SaveHealthFunds skips them until something is
    ''' edited. A read failure is replaced by a generic exception after the handler is freed.
    ''' </summary>
    Public Shared Function RetrieveHealthFunds(ByVal obj As PatientDetails) As PatientHealthFundCollection
        Dim sqlOrder As String
        Dim pHFCollection As New PatientHealthFundCollection
        Dim pHF As PatientHealthFund

        sqlOrder = "select * from HPATIENT_PVTFUND where PATIENT_ID = " & obj.ID

        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim dbReader As IDataReader = dbHdlr.executeQry(sqlOrder)

            Do While dbReader.Read
                pHF = New PatientHealthFund(dbReader("HPATPVT_ID").ToString)
                pHF.BeginEdit()
                setHealthFundDetails(dbReader, pHF)
                pHF.ClearDirty()
                pHF.EndEdit()
                pHFCollection.add(pHF)
            Loop
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer: RetrieveHealthFunds: " & ex.Message)
            Throw New Exception("Patient health funds could not be retrieved")
        End Try
        RetrieveHealthFunds = pHFCollection
    End Function

    ''' <summary>
    ''' The fund brand is resolved through a separate ParticipantDBLayer lookup for each row, so
    ''' loading N funds makes N extra lookups. The other fields are copied directly from the row.
    ''' </summary>
    Private Shared Sub setHealthFundDetails(ByVal reader As IDataReader, ByVal obj As PatientHealthFund)

        obj.HealthFund = ParticipantDBLayer.GetHealthFundByParticipantID(HWSCommon.DBFunction.DBtoString(reader("HPATPVT_FUNDBRAND_ID")))
        obj.AliasFamilyName = HWSCommon.DBFunction.DBtoString(reader("HPATPVT_PATIENT_ALIASFAMILYNAME"))
        obj.AliasFirstName = HWSCommon.DBFunction.DBtoString(reader("HPATPVT_PATIENT_ALIASFIRSTNAME"))
        obj.DtUpdatedOn = HWSCommon.DBFunction.DBToDate(reader("HPATPVT_DATE_UPDATED"))
        obj.DtExpiry = HWSCommon.DBFunction.DBToDate(reader("HPATPVT_DATE_EXPIRY"))
        obj.FundMembershipNum = HWSCommon.DBFunction.DBtoString(reader("HPATPVT_MEMBERSHIPNO"))
        obj.FundStatusDesc = HWSCommon.DBFunction.DBtoString(reader("HPATPVT_FUNDSTATUS_DESC"))
        obj.FundUPI = HWSCommon.DBFunction.DBtoString(reader("HPATPVT_UPI"))
        obj.IsSuccessful = HWSCommon.DBFunction.DBToBool(reader("HPATPVT_IS_SUCCESSFUL"))
    End Sub

    ''' <summary>
    ''' The reader must already be positioned on a row by the caller. A null PATIENT_ID returns
    ''' Nothing, and otherwise the filled object has its dirty state cleared so it starts
    ''' unmodified.
    ''' </summary>
    Public Shared Function getPatientDetailsByReader(ByVal rec As IDataReader) As PatientDetails
        Dim pd As PatientDetails
        If Not IsDBNull(rec("PATIENT_ID")) Then
            pd = New PatientDetails(rec("patient_id").ToString)
            setPatientDetail(pd, rec)
            pd.clearDirty()
        End If
        Return pd
    End Function

    ''' <summary>
    ''' Only the first matching row is used. Nothing is returned when the ID does not exist.
    ''' </summary>
    Public Shared Function getPatientDetailsByID(ByVal id As Integer) As PatientDetails
        Dim qry As String
        Dim dbHdlr As HWSCommon.IDBHandler
        Dim patDet As PatientDetails
        qry = DBFunction.basePatQry
        qry &= "PATIENT_ID =" & DBFunction.IntToDB(id)

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            If reader.Read Then
                patDet = New PatientDetails
                setPatientDetail(patDet, reader)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getByID: " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
        Return patDet
    End Function
    ''' <summary>
    ''' Returns a collection built from the same query, which is empty when no row matches.
    ''' </summary>
    Public Shared Function getByID(ByVal id As Integer) As PatientCollection
        Dim qry As String
        Dim dbHdlr As HWSCommon.IDBHandler

        qry = DBFunction.basePatQry
        qry &= "PATIENT_ID =" & DBFunction.IntToDB(id)

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            getByID = PatientDBLayer.makePatientCollection(reader)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getByID: " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try


    End Function

    Public Shared Function getSamplePatients() As PatientCollection
        Dim qry As String
        Dim dbHdlr As HWSCommon.IDBHandler

        qry = DBFunction.basePatQry
        ' Returns every patient whose ID is greater than 77.
        qry &= "PATIENT_ID >" & DBFunction.IntToDB(77)

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            getSamplePatients = PatientDBLayer.makePatientCollection(reader)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getByID: " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Function
    Public Shared Function getHeadByFamilyID(ByVal id As Integer) As PatientCollection
        Dim qry As String
        Dim dbHdlr As HWSCommon.IDBHandler

        qry = DBFunction.basePatQry
        qry &= "FAMILY_ID =" & DBFunction.IntToDB(id)
        ' Adds the head flag to the family filter, so the collection normally holds the family's
        ' head, or is empty if the family has no head marked.
        qry &= " AND PATIENT_FAMILY_HEAD =" & DBFunction.BoolToDB(True)

        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim reader As IDataReader = dbHdlr.executeQry(qry)
            getHeadByFamilyID = PatientDBLayer.makePatientCollection(reader)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getByID: " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Function

    ''' <summary>
    ''' Returns False when no row is found, and also on any error, which is traced and not rethrown.
    ''' </summary>
    Public Shared Function GetIsObstetric(ByVal id As Integer) As Boolean
        Dim sql As String
        Dim result As Boolean = False
        sql = "Select {0} from {1} where patient_id={2}"
        sql = String.Format(sql, "PATIENT_IS_OBSTETRIC", PatientTable, id)
        Dim hdl As HWSCommon.IDBHandler
        Try
            hdl = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdl.executeQry(sql)
            If rdr.Read Then
                result = DBFunction.DBToBool(rdr(0))
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class PatientDBLayer: Method GetIsObstetric: exception " & ex.Message)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The stored amount is read as a Single by DBToSng and rounded to two places with
    ''' Decimal.Round, which rounds halves to even. For example, 10.125 gives 10.12. A missing row
    ''' or a read error gives 0.
    ''' </summary>
    Public Shared Function GetAmtDue(ByVal id As Integer) As Decimal
        Dim sql As String
        Dim res As Decimal = 0
        sql = "Select {0} from {1} where patient_id={2}"
        sql = String.Format(sql, PatientAmtDueAttr, PatientTable, id)
        Dim hdl As HWSCommon.IDBHandler
        Try
            hdl = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdl.executeQry(sql)
            If rdr.Read Then
                res = DBFunction.DBToSng(rdr, 0)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class PatientDBLayer: Method GetAmtDue: exception " & ex.Message)
        End Try
        Return Decimal.Round(res, 2)
    End Function

    Public Shared Function getApptStats(ByVal id As Integer) As ApptFinColls
        ' FIRST 5 with the descending date order keeps only the five latest appointments. The left
        ' join means an appointment with no bills still appears, with a null sum.
        Dim sql As String = " SELECT FIRST 5 APPOINTMENT.APPOINTMENT_ID, APPOINTMENT.APPOINTMENT_FOR_DATE, APPOINTMENT.APPOINTMENT_PROCEDURE, APPOINTMENT_DOCTOR_CODE,sum(Bill.bill_total) "
        sql &= " FROM APPOINTMENT left join bill on  Appointment.APPOINTMENT_ID = Bill.APPOINTMENT_ID"
        sql &= " WHERE APPOINTMENT.PATIENT_ID = " & IntToDB(id)
        sql &= " group by appointment.appointment_id, appointment_for_date, appointment_procedure, appointment_doctor_code "
        sql &= " ORDER BY APPOINTMENT.APPOINTMENT_FOR_DATE DESC "

        Dim res As New ApptFinColls
        Dim hdl As HWSCommon.IDBHandler
        Try
            hdl = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdl.executeQry(sql)
            While rdr.Read()
                ' The constructor takes the doctor code (column 3) last, after the bill total
                ' (column 4).
                res.add(New ApptFinSummary(rdr(0), DBToDate(rdr(1)), rdr(2).ToString, DBToSng(rdr, 4, True), CStr(rdr(3))))
            End While
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getApptStats: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Returns 1 when fid is zero or negative, and also when the query fails, because errors are
    ''' swallowed. Otherwise it returns the number of patients sharing the family ID.
    ''' </summary>
    Public Shared Function GetFamilyMemberCount(ByVal fid As Integer) As Integer
        Dim ret As Integer = 1
        If fid <= 0 Then Return ret
        Dim hdl As HWSCommon.IDBHandler
        Try
            hdl = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdl.executeQry("select count(*) from Patient where FAMILY_ID = " & fid)
            If rdr.Read Then
                ret = rdr.GetInt32(0)
            End If
        Catch ex As Exception

        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Every row's first eight columns are appended in order to one flat Collection. With one row,
    ''' the values sit at the 1-based indexes 1 to 8, and a second row would continue at 9 to 16.
    ''' </summary>
    Public Shared Function getFinDetails(ByVal pid As Integer, ByVal fid As Integer) As Collection
        Dim sql As String = "SELECT * FROM PATIENT_FIN_STATS(" & IntToDB(pid) & "," & IntToDB(fid) & ")"
        Dim res As New Collection
        Dim hdl As HWSCommon.IDBHandler
        Try
            hdl = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = hdl.executeQry(sql)
            While rdr.Read
                res.Add(rdr(0))
                res.Add(rdr(1))
                res.Add(rdr(2))
                res.Add(rdr(3))
                res.Add(rdr(4))
                res.Add(rdr(5))
                res.Add(rdr(6))
                res.Add(rdr(7))
            End While
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getFinDetails: " & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdl)
        End Try
        Return res
    End Function
    Public Shared Function getFamilyByPatID(ByVal pid As Integer) As Family
        Try
            ' Delegates directly to FamilyDBLayer. This wrapper only adds a trace line when that
            ' call fails.
            Return FamilyDBLayer.getFamilyByPatId(pid)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:getFamilyByPatID: " & ex.Message)
            Throw ex
        End Try
    End Function
    Private Shared Sub executeCmd(ByVal cmd As String)
        Dim dbh As HWSCommon.IDBHandler
        Try
            dbh = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            ' The command is run through executeQry, and any returned rows are ignored.
            dbh.executeQry(cmd)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "PatientDBLayer:executeCmd: " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh)
        End Try
    End Sub

    ''' <summary>
    ''' The stored procedure is chosen by showFamily: the patient-only procedure or the
    ''' patient-and-family one. The raw rows then get three string columns added. "Days Old" is the
    ''' absolute day difference from now, so a bill dated ten days ago shows "10".
    ''' </summary>
    Public Shared Function showOutstandings(ByVal id As Integer, Optional ByVal showFamily As Boolean = False) As DataTable
        Dim cmd As String
        If showFamily = False Then
            cmd = "SELECT * FROM PR_PAT_OUTSTANDING (" & id & ")"
        Else
            cmd = "SELECT * FROM PR_PATFAM_OUTSTANDING (" & id & ")"
        End If
        Dim result As DataTable = getData(cmd)
        result.Columns.Add("Days Old", System.Type.GetType("System.String"))
        result.Columns.Add("Bill For", System.Type.GetType("System.String"))
        result.Columns.Add("Bill To", System.Type.GetType("System.String"))

        For Each row As DataRow In result.Rows
            Dim diff As Integer = Math.Abs(DateDiff(DateInterval.Day, Now, row("V_BILL_DATE")))
            row("Days Old") = CStr(diff)
            ' Names are built as "LAST, FIRST" with the first character of the middle name added
            ' when present. Trimming and then TrimEnd(",") remove a trailing comma when the first
            ' name is missing, so "SMITH, " becomes "SMITH".
            Dim BillForName As String = row("V_BILL_FOR_LNAME") & ", " & row("V_BILL_FOR_FNAME")
            If Not IsDBNull(row("V_BILL_FOR_MI")) AndAlso Not row("V_BILL_FOR_MI") = "" Then
                BillForName &= ", " & row("V_BILL_FOR_MI").ToString.Substring(0, 1)
            End If
            BillForName = Trim(BillForName).TrimEnd(",")
            BillForName = Trim(BillForName).TrimEnd(",")
            row("Bill For") = BillForName
            Dim BillToName As String = row("V_BILL_TO_LNAME") & ", " & row("V_BILL_TO_FNAME")
            If Not IsDBNull(row("V_BILL_TO_MI")) AndAlso Not row("V_BILL_TO_MI") = "" Then
                BillToName &= ", " & row("V_BILL_TO_MI").ToString.Substring(0, 1)
            End If
            BillToName = Trim(BillToName).TrimEnd(",")
            BillToName = Trim(BillToName).TrimEnd(",")
            row("Bill To") = BillToName
        Next
        Return result
    End Function
    ''' <summary>
    ''' Any failure loses its original message except in the trace, and the caller gets the generic
    ''' "Could not retrieve Reports Data" exception.
    ''' </summary>
    Private Shared Function getData(ByVal cmd As String) As DataTable
        Dim dbh As HWSCommon.IDBHandler
        Dim ds As New DataTable
        Try
            dbh = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            ds = dbh.getDataTable(cmd)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientDbLayer Method: getdata " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh)
            Throw New Exception("Could not retrieve Reports Data")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh)
        End Try
        Return ds
    End Function


    Public Shared Sub SaveHealthFunds(ByVal pat As PatientDetails)
        Dim dbh As HWSCommon.IDBHandler
        Try
            ' One borrowed handler serves every fund in the loop. If a later fund fails, the
            ' earlier ones stay written with their flags cleared, and the caller gets the generic
            ' "Could not save Health Funds" exception.
            dbh = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            ' New memberships are inserted and take the ID the generator gave them; changed ones
            ' are updated by their ID. Unchanged ones are left alone.
            For Each phf As PatientHealthFund In pat.HealthFunds
                ' Funds that are neither new nor dirty are skipped. This relies on
                ' RetrieveHealthFunds having cleared the dirty flag on load.
                If Not phf.IsNew AndAlso Not phf.IsDirty Then Continue For
                Dim cmd As FbCommand = CType(dbh.getCommand, FbCommand)
                If phf.IsNew Then
                    cmd.CommandText = "insert into HPATIENT_PVTFUND (HPATPVT_ID, PATIENT_ID, HPATPVT_FUNDBRAND_ID, HPATPVT_PATIENT_ALIASFAMILYNAME, HPATPVT_PATIENT_ALIASFIRSTNAME, HPATPVT_DATE_UPDATED, HPATPVT_DATE_EXPIRY, HPATPVT_MEMBERSHIPNO, HPATPVT_FUNDSTATUS_DESC, HPATPVT_UPI, HPATPVT_IS_SUCCESSFUL) " &
                        "values (gen_id(GEN_HPATPVT_ID, 1), @PATIENT_ID, @FUND, @ALIASFAMILYNAME, @ALIASFIRSTNAME, @UPDATED, @EXPIRY, @MEMBERSHIPNO, @STATUS, @UPI, @SUCC) returning HPATPVT_ID"
                Else
                    cmd.CommandText = "update HPATIENT_PVTFUND set PATIENT_ID = @PATIENT_ID, HPATPVT_FUNDBRAND_ID = @FUND, HPATPVT_PATIENT_ALIASFAMILYNAME = @ALIASFAMILYNAME, HPATPVT_PATIENT_ALIASFIRSTNAME = @ALIASFIRSTNAME, HPATPVT_DATE_UPDATED = @UPDATED, HPATPVT_DATE_EXPIRY = @EXPIRY, " &
                        "HPATPVT_MEMBERSHIPNO = @MEMBERSHIPNO, HPATPVT_FUNDSTATUS_DESC = @STATUS, HPATPVT_UPI = @UPI, HPATPVT_IS_SUCCESSFUL = @SUCC where HPATPVT_ID = @ID"
                    ' The ID parameter is needed only by the update branch, since the insert gets
                    ' its key from the GEN_HPATPVT_ID generator.
                    cmd.Parameters.Add("@ID", FbDbType.Integer).Value = phf.ID
                End If
                cmd.Parameters.Add("@PATIENT_ID", FbDbType.Integer).Value = pat.ID
                ' A fund with no HealthFund object is stored with a null brand ID instead of
                ' failing.
                cmd.Parameters.Add("@FUND", FbDbType.VarChar).Value = If(phf.HealthFund Is Nothing, CObj(DBNull.Value), phf.HealthFund.ParticipantID)
                cmd.Parameters.Add("@ALIASFAMILYNAME", FbDbType.VarChar).Value = FBDBFunction.StringToDBParam(phf.AliasFamilyName, True)
                cmd.Parameters.Add("@ALIASFIRSTNAME", FbDbType.VarChar).Value = FBDBFunction.StringToDBParam(phf.AliasFirstName, True)
                ' Date.MinValue on either date is treated as "not set" and stored as null.
                cmd.Parameters.Add("@UPDATED", FbDbType.Date).Value = If(phf.DtUpdatedOn = Date.MinValue, CObj(DBNull.Value), phf.DtUpdatedOn)
                cmd.Parameters.Add("@EXPIRY", FbDbType.Date).Value = If(phf.DtExpiry = Date.MinValue, CObj(DBNull.Value), phf.DtExpiry)
                cmd.Parameters.Add("@MEMBERSHIPNO", FbDbType.VarChar).Value = FBDBFunction.StringToDBParam(phf.FundMembershipNum, True)
                cmd.Parameters.Add("@STATUS", FbDbType.VarChar).Value = FBDBFunction.StringToDBParam(phf.FundStatusDesc, True)
                cmd.Parameters.Add("@UPI", FbDbType.VarChar).Value = FBDBFunction.StringToDBParam(phf.FundUPI, True)
                cmd.Parameters.Add("@SUCC", FbDbType.Char).Value = FBDBFunction.BoolToDBParam(phf.IsSuccessful)
                If phf.IsNew Then
                    ' The RETURNING clause makes ExecuteScalar return the generated key. Storing
                    ' it and clearing the new flag means a second save of the same object updates
                    ' the row instead of inserting a duplicate.
                    phf.SetID(CInt(cmd.ExecuteScalar()))
                    phf.ClearNew()
                Else
                    dbh.executeCmd(cmd)
                End If
                phf.ClearDirty()
            Next
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientDbLayer Method: SaveHealthFunds " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh)
            Throw New Exception("Could not save Health Funds")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh)
        End Try
    End Sub

    ''' <summary>
    ''' sqlOrder starts as Nothing, and concatenation treats it as empty, so the statement is just
    ''' the DELETE for this fund's ID.
    ''' </summary>
    Public Shared Sub DeleteHealthFund(ByVal PHF As PatientHealthFund)
        Dim sqlOrder As String
        Dim dbHdlr As HWSCommon.IDBHandler
        Try
            dbHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            sqlOrder = sqlOrder & "delete from HPATIENT_PVTFUND where HPATPVT_ID = " & PHF.ID
            dbHdlr.executeCmd(sqlOrder)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PatientDbLayer Method: DeleteHealthFund " & ex.Message)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
            Throw New Exception("Could not delete health fund")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr)
        End Try
    End Sub
    ''' <summary>
    ''' Opens its own FbConnection instead of a pooled handler, and only when FBDBHandler.DBPath is
    ''' set. Otherwise it returns Nothing at once. It looks up the patient name on the most recently
    ''' sent SMS for the phone number, trying two spellings of the number.
    ''' </summary>
    Public Shared Function GetPateintName(ByVal phone As String) As String
        Dim result As String = Nothing
        If Not String.IsNullOrEmpty(HWSCommon.FBDBHandler.DBPath) Then
            Dim conn As FbConnection
            Try
                ' The same settings as the pool: DBIP/DBPath with the user and password of
                ' FBDBHandler.connStr, or the connection string set there.
                Dim connectionString As String = HWSCommon.FBDBHandler.connStr
                Dim sql = "select first 1 PATIENT_NAME from SMS where SMS_PHONE = @PHONE order by SMS_SENTDATETIME desc"
                Dim phone1 As String
                Dim phone2 As String
                ' A number starting "61" is tried as given and then with "61" replaced by "0", and
                ' a number starting "0" the other way round. For example, "61123" tries "61123"
                ' and then "0123". A number with neither prefix leaves both empty, so no query
                ' runs and Nothing is returned.
                If phone.StartsWith("61") Then
                    phone1 = phone
                    phone2 = "0" + phone.Substring(2)
                ElseIf phone.StartsWith("0") Then
                    phone1 = "61" + phone.Substring(1)
                    phone2 = phone
                End If

                conn = New FbConnection(connectionString)
                conn.Open()
                Dim cmd As New FbCommand
                cmd.Connection = conn
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@PHONE", phone1)
                ' The first query runs only when there is a first spelling. When ExecuteScalar
                ' finds no row, result stays Nothing, which triggers the second try with the other
                ' spelling.
                If Not String.IsNullOrEmpty(phone1) Then
                    result = CStr(cmd.ExecuteScalar)
                End If
                If result Is Nothing AndAlso Not String.IsNullOrEmpty(phone2) Then
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@PHONE", phone2)
                    Dim o As Object = cmd.ExecuteScalar
                    ' A row whose PATIENT_NAME is null returns DBNull, which is checked here so
                    ' the result stays Nothing.
                    If Not IsDBNull(o) Then
                        result = CStr(o)
                    End If
                End If
            Catch ex As Exception
                ' Errors are shown to the user in a message box instead of being thrown, and the
                ' method still returns whatever name was found before the failure, usually
                ' Nothing.
                MessageBox.Show(ex.Message)
            Finally
                ' The connection is closed in Finally whether the lookup succeeded or not, and the
                ' null check covers a failure before the connection was created.
                If conn IsNot Nothing Then
                    conn.Close()
                End If
            End Try
        End If
        Return result
    End Function
End Class
