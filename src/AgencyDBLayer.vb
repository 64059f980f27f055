' Maps agency rows to Agency objects and back through pooled database handlers, and describes the
' agency table to the generic search framework. Every database method takes a handler from
' DBPoolHandlerFactory, builds SQL text by joining values formatted by DBFunction, runs it, and
' hands the handler back in a Finally block. The read paths search, AgencyExists, getAllAgencies
' and getAgencyByCode all pass their reader to makeAgencies, which turns each row into an Agency.
' save chooses insert or update from AgencyID. The ISearchableObject members are instance members
' that list the agency columns, keyed on AGENCY_ID, and pass dataset and WHERE building to
' DataSetCreator.
Imports HWSCommon

Public Class AgencyDBLayer
    Implements SearchObject.ISearchableObject

    ' searches the DB for agencies matching supplied criteria

    Public Shared Function search(ByVal c As CustomControls.CustomControlCollection) As Agencies

        ' Builds one condition for each form control named txtCode, txtName or txtABN, matched
        ' case-insensitively by StrComp's text compare. It joins the conditions with AND after
        ' DBFunction.baseAgQry, runs the query and returns the matching agencies. Database errors
        ' are traced and rethrown to the caller.
        Dim count As Integer = 0
        Dim op As IDBHandler
        Dim conds, cond, expr As String
        Dim i As Integer

        ' each field in the form 
        For i = 0 To c.Count - 1


            Dim f As CustomControls.ICustomControl = c.item(i)

            ' Text without an asterisk gets one appended, which turns every entry into a prefix
            ' match. For example, "AB" becomes "AB*", getOperator returns LIKE, and the asterisk
            ' becomes the SQL % wildcard, giving AGENCY_CODE LIKE with the formatted "AB%". Text
            ' that already holds an asterisk, such as "*AB", keeps it where the user typed it.
            If StrComp(f.Name, "txtCode", CompareMethod.Text) = 0 Then
                expr = f.Text
                If Trim(expr).IndexOf("*") < 0 Then
                    expr = expr & "*"
                End If
                ' By this point expr always contains an asterisk, so getOperator returns LIKE for
                ' all three of these fields.
                cond = "AGENCY_CODE " & getOperator(expr) & DBFunction.StringToDB(expr.Replace("*", "%"), False, True, True)
                count = count + 1
            ElseIf StrComp(f.Name, "txtName", CompareMethod.Text) = 0 Then
                expr = f.Text
                expr = f.Text
                If Trim(expr).IndexOf("*") < 0 Then
                    expr = expr & "*"
                End If
                cond = "AGENCY_NAME " & getOperator(expr) & DBFunction.StringToDB(expr.Replace("*", "%"), False, True, True)
                count = count + 1
            ElseIf StrComp(f.Name, "txtABN", CompareMethod.Text) = 0 Then
                expr = f.Text
                expr = f.Text
                If Trim(expr).IndexOf("*") < 0 Then
                    expr = expr & "*"
                End If
                cond = "AGENCY_ABN " & getOperator(expr) & DBFunction.StringToDB(expr.Replace("*", "%"), False, True, True)
                count = count + 1
            End If

            ' Each pass appends cond and then " AND ", so a non-empty conds always ends in AND,
            ' which RemoveTrailingAND strips before the text is added to the base query.
            conds = conds & cond

            conds = conds & " AND "

        Next

        ' join into single clause
        Dim whereClause As String = DBFunction.baseAgQry

        ' remove the last AND
        whereClause = whereClause & RemoveTrailingAND(Trim(conds))

        Try

            ' The handler is taken inside the Try block so that the Finally block releases it
            ' whether the query succeeds or throws.
            op = DBPoolHandlerFactory.GetInstance.getNewHandler

            ' run the database search
            Dim reader As IDataReader = op.executeQry(whereClause)

            ' convert the IDataReader to our objects
            search = makeAgencies(reader)
        Catch e As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "ServiceDBLayer:search: " & e.Message)
            Throw e
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
        End Try
    End Function

    ''' <summary>
    ''' Either an asterisk or an underscore selects LIKE. In SQL LIKE an underscore is itself a
    ''' one-character wildcard, so an underscore in the text matches any single character rather
    ''' than only itself.
    ''' </summary>
    Private Shared Function getOperator(ByVal param As String) As String
        Try
            ' if using a wildcard operator then use LIKE and % otherwise use equals
            If (param.IndexOf("*") > -1) OrElse (param.IndexOf("_") > -1) Then
                Return " LIKE "
            Else
                Return " = "
            End If

        Catch e As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "ServiceDBLayer:getOperator: " & e.Message)
            Throw e
        End Try
    End Function

    ''' <summary>
    ''' search trims conds first, so "A AND B AND " arrives as "A AND B AND" and comes back as "A
    ''' AND B ", keeping the space before the removed AND. Only an uppercase AND at the very end is
    ''' removed. When there are no controls, conds stays Nothing, VB's Trim gives an empty string,
    ''' and the base query runs alone.
    ''' </summary>
    Private Shared Function RemoveTrailingAND(ByVal qry As String) As String
        Try
            If qry.EndsWith("AND") Then
                Return qry.Substring(0, qry.Length - 3)
            Else
                Return qry
            End If
        Catch e As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "ServiceDBLayer:RemoveTrailingAND: " & e.Message)
            Throw e
        End Try
    End Function

    ''' <summary>
    ''' An AgencyID of 0 or more counts as an existing row and is updated. An AgencyID of -1 or less
    ''' marks a new agency, which is inserted.
    ''' </summary>
    Public Shared Sub save(ByRef obj As Agency)
        If obj.AgencyID > -1 Then
            update(obj)
        Else
            insert(obj)
        End If
    End Sub

    ''' <summary>
    ''' The new ID returned by AGENCY_INSERT is written back into obj. On failure the error goes
    ''' to debug output and is rethrown; AgencyID keeps its old value, so a later save inserts again.
    ''' </summary>
    Public Shared Sub insert(ByRef obj As Agency)

        Dim op As IDBHandler = Nothing
        Dim reader As IDataReader
        Try

            ' Arguments are passed by position, 15 in all: code, name, ABN, contact name, the six
            ' address parts, phone 1, phone 2, email, fax, then CostID. Changing this order
            ' changes what the procedure receives in each slot.
            Dim qry As String = "SELECT * FROM AGENCY_INSERT("

            qry = qry & DBFunction.StringToDB(obj.AgencyCode, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyName, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyABN, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcName, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.addr1, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.addr2, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.suburb, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.state, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.pCode, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.country, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.Phone1, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.Phone2, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.email, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.Fax, False, True, True) & ","
            qry = qry & DBFunction.IntToDB(obj.CostID)

            qry = qry & ")"

            op = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = op.executeQry(qry)

            ' If the procedure returns several rows, the first column of the last row is kept. If
            ' it returns no rows, AgencyID stays as it was.
            While reader.Read
                obj.AgencyID = reader(0).ToString

            End While

        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine(ex.Message)
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
        End Try
    End Sub

    ''' <summary>
    ''' Failures are written to debug output and rethrown to the caller.
    ''' </summary>
    Public Shared Sub update(ByVal obj As Agency)

        Dim op As IDBHandler

        Try
            ' This call takes 16 positional arguments: the ID first, then name through fax as in
            ' insert but with no agency code, then the deleted flag and CostID.
            Dim qry As String = "EXECUTE PROCEDURE AGENCY_UPDATE("

            qry = qry & DBFunction.IntToDB(obj.AgencyID) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyName, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyABN, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcName, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.addr1, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.addr2, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.suburb, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.state, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.pCode, False, True, True) & ","

            qry = qry & DBFunction.StringToDB(obj.AgencyAddr.country, False, True, True) & ","

            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.Phone1, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.Phone2, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.email, False, True, True) & ","
            qry = qry & DBFunction.StringToDB(obj.AgencyCtcDetails.Fax, False, True, True) & ","

            qry = qry & DBFunction.BoolToDB(obj.isDeleted) & ","

            qry = qry & DBFunction.IntToDB(obj.CostID)

            qry = qry & ")"

            op = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' The statement is run as a command, and no result set is read back.
            op.executeCmd(qry)
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine(ex.Message)
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
        End Try
    End Sub

    ''' <summary>
    ''' Looks an agency up by its code alone and returns the first match, or Nothing. Query failures
    ''' go to debug output and are not rethrown, so a database error also returns Nothing, the same
    ''' result as an unknown code.
    ''' </summary>
    Public Shared Function AgencyExists(ByVal s As Agency) As Agency
        ' return an agency with the same code from the DB
        Dim agencies As Agencies

        Dim op As IDBHandler

        Dim reader As IDataReader
        Dim qry As String = "SELECT * FROM AGENCY WHERE AGENCY_CODE = " & DBFunction.StringToDB(s.AgencyCode, False, True, True)

        Try

            op = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' run the database search
            reader = op.executeQry(qry)

            ' convert the IDataReader to our objects
            agencies = makeAgencies(reader)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
            System.Diagnostics.Debug.WriteLine(e.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
        End Try

        If Not agencies Is Nothing AndAlso agencies.Count > 0 Then
            AgencyExists = agencies.item(0)
        Else
            AgencyExists = Nothing
        End If

    End Function

    ' converts an IDataReader into agencies
    Private Shared Function makeAgencies(ByVal reader As IDataReader) As Agencies
        ' Reads the reader to its end, and each row becomes one Agency in reader order. Integer
        ' columns go through DBToInt by column name, text columns through ToString and then
        ' DBtoString, and the deleted flag through DBToBool.
        Dim agencies As New Agencies

        While reader.Read
            Dim a As New Agency

            a.AgencyID = DBFunction.DBToInt(reader, "AGENCY_ID", False)
            a.AgencyABN = DBFunction.DBtoString(reader("AGENCY_ABN").ToString)
            a.AgencyCode = DBFunction.DBtoString(reader("AGENCY_Code").ToString)
            a.AgencyName = DBFunction.DBtoString(reader("AGENCY_Name").ToString)
            a.AgencyCtcName = DBFunction.DBtoString(reader("AGENCY_CONTACT_NAME").ToString)
            a.AgencyCtcDetails.Phone1 = DBFunction.DBtoString(reader("AGENCY_PHONE1").ToString)
            a.AgencyCtcDetails.Phone2 = DBFunction.DBtoString(reader("AGENCY_PHONE2").ToString)
            a.AgencyCtcDetails.email = DBFunction.DBtoString(reader("AGENCY_EMAIL").ToString)
            a.AgencyCtcDetails.Fax = DBFunction.DBtoString(reader("AGENCY_FAX").ToString)
            a.AgencyAddr.addr1 = DBFunction.DBtoString(reader("AGENCY_Address1").ToString)
            a.AgencyAddr.addr2 = DBFunction.DBtoString(reader("AGENCY_Address2").ToString)
            a.AgencyAddr.suburb = DBFunction.DBtoString(reader("AGENCY_suburb").ToString)
            a.AgencyAddr.state = DBFunction.DBtoString(reader("AGENCY_state").ToString)
            a.AgencyAddr.pCode = DBFunction.DBtoString(reader("AGENCY_pcode").ToString)
            a.AgencyAddr.country = DBFunction.DBtoString(reader("AGENCY_country").ToString)
            a.isDeleted = DBFunction.DBToBool(reader("AGENCY_deleted"))
            a.CostID = DBFunction.DBToInt(reader, "AGENCY_COST_ID", False)

            ' SetDirty is set to False only after every field above has been assigned, so none of
            ' those assignments leaves the flag set.
            a.SetDirty = False

            agencies.Add(a)

        End While

        Return agencies
    End Function

    Public Shared Function getAllAgencies() As Agencies

        Dim op As IDBHandler
        Dim reader As IDataReader
        ' Returns only rows whose AGENCY_DELETED is '0', sorted by code. On a query error the
        ' message goes to debug output and the function returns Nothing, not an empty list.
        Dim qry As String = "SELECT * FROM AGENCY WHERE AGENCY_DELETED = '0' ORDER BY AGENCY_Code"

        Try

            op = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' run the database search
            reader = op.executeQry(qry)

            ' convert the IDataReader to our objects
            getAllAgencies = makeAgencies(reader)

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
            System.Diagnostics.Debug.WriteLine(e.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
        End Try
    End Function

    ''' <summary>
    ''' Sums DUE over AGENCYBILLSNEW and adds a staff code filter, an agency code filter, or both,
    ''' when each is given. A blank argument, as judged by NameFunctions.isBlank, drops its filter,
    ''' so two blanks sum every row. For example, scode "S1" with a blank agcode gives "... where
    ''' STAFFCODE = " followed by the formatted "S1".
    ''' </summary>
    Public Shared Function getTotaltoDate(ByVal scode As String, ByVal agcode As String) As Decimal
        Dim op As IDBHandler
        Dim reader As IDataReader
        Dim qry As String
        Dim cont As Boolean = False

        qry = "SELECT SUM(DUE) FROM AGENCYBILLSNEW "
        If Not NameFunctions.isBlank(scode) Then
            qry = qry & " where STAFFCODE = " & DBFunction.StringToDB(scode, False, True, True)
            cont = True
        End If
        If Not NameFunctions.isBlank(agcode) Then
            ' cont records whether a where has already been written, so the agency filter is
            ' joined with "and" instead of starting a second where.
            If cont Then
                qry = qry & " and AGENCYCODE = " & DBFunction.StringToDB(agcode, False, True, True)
            Else
                qry = qry & " where AGENCYCODE = " & DBFunction.StringToDB(agcode, False, True, True)
            End If
        End If

        ' The total stays 0 when no row is read or when the query fails, because errors are logged
        ' here and not rethrown.
        getTotaltoDate = 0

        Try

            op = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' run the database search
            reader = op.executeQry(qry)

            If reader.Read Then
                getTotaltoDate = DBFunction.DBToDecimal(reader(0), False)
            End If

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
            System.Diagnostics.Debug.WriteLine(e.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
        End Try

        ' Decimal.Round to two places uses banker's rounding by default, so 12.345 becomes 12.34
        ' and 12.355 becomes 12.36.
        getTotaltoDate = Decimal.Round(getTotaltoDate, 2)
    End Function

    Public Shared Function getAgencyByCode(ByVal strcode As String) As Agency

        ' A Nothing code returns Nothing without touching the database. Any other value, including
        ' an empty string, is queried.
        If strcode Is Nothing Then
            Return Nothing
        End If
        ' This is the same lookup as AgencyExists but starts from a bare code. Errors are written
        ' to debug output and swallowed, and Nothing is returned.
        Dim agencies As Agencies

        Dim op As IDBHandler
        Dim reader As IDataReader
        Dim qry As String = "SELECT * FROM AGENCY WHERE AGENCY_CODE = " & DBFunction.StringToDB(strcode, False, True, True)

        Try

            op = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' run the database search
            reader = op.executeQry(qry)

            ' convert the IDataReader to our objects
            agencies = makeAgencies(reader)

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)
            System.Diagnostics.Debug.WriteLine(e.Message)

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(op, False)

        End Try

        If Not agencies Is Nothing AndAlso agencies.Count > 0 Then

            Return agencies.item(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' This name is used by every Field built below, as both its TableName and its XmlTableName.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            TableName = "Agency"
        End Get
    End Property

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            DisplayText = "Agency"
        End Get
    End Property

    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        ' Dataset building is handed entirely to DataSetCreator, which is given the report.
        Dim ds As New DataSetCreator
        Return ds.GetDataSet(rpt)
    End Function

    Private Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        ' The mandatory fields are exactly the primary key fields, which here means only the
        ' AGENCY_ID field.
        Return GetPkFields()
    End Function

    Private Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        GetPkFields = New SearchObject.Fields

        Dim f As New SearchObject.Field

        ' The key field gets an empty DefaultHeaderName and no DisplayName, unlike the selectable
        ' fields below.
        f.DBFieldName = "AGENCY_ID"
        f.DefaultHeaderName = ""
        f.FieldType = SearchObject.FieldType.Primary
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_ID"
        f.XmlTableName = Me.TableName

        GetPkFields.Add(f)
    End Function

    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        ' Searchable and selectable fields are the same list, and getChildren is passed through
        ' unchanged.
        Return GetSelectableFields(getChildren)
    End Function

    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        ' Builds 15 agency columns, starting with name and then code. AGENCY_COUNTRY is typed
        ' Lookup, and every other column, including AGENCY_DELETED, is typed String.
        GetSelectableFields = New SearchObject.Fields

        Dim f As New SearchObject.Field

        f.DBFieldName = "AGENCY_NAME"
        f.DefaultHeaderName = "Agency Name"
        f.DisplayName = "Agency Name"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_NAME"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        'AGENCY FIELDS

        f = New SearchObject.Field
        ' A new Field is created before each block because setting properties on the previous
        ' instance would change the entry that was already added.
        f.DBFieldName = "AGENCY_CODE"
        f.DefaultHeaderName = "Agency Code"
        f.DisplayName = "Agency Code"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_CODE"
        f.XmlTableName = Me.TableName


        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_ABN"
        f.DefaultHeaderName = "Agency ABN"
        f.DisplayName = "Agency ABN"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_ABN"
        f.XmlTableName = Me.TableName


        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_CONTACT_NAME "
        f.DefaultHeaderName = "Agency Contact Name"
        f.DisplayName = "Agency Contact Name"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_CONTACT_NAME "
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_ADDRESS1 "
        f.DefaultHeaderName = "Agency Address1"
        f.DisplayName = "Address 1"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_ADDRESS1"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_ADDRESS2 "
        f.DefaultHeaderName = "Agency Address2"
        f.DisplayName = "Address 2"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_ADDRESS2"
        f.XmlTableName = Me.TableName
        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_SUBURB"
        f.DefaultHeaderName = "Agency Suburb"
        f.DisplayName = "Agency Suburb"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_SUBURB"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_STATE"
        f.DefaultHeaderName = "Agency State"
        f.DisplayName = "Agency State"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_STATE"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_PCODE"
        f.DefaultHeaderName = "Agency PCode"
        f.DisplayName = "Agency PCode"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_PCODE"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_COUNTRY"
        f.DefaultHeaderName = "Agency Country"
        f.DisplayName = "Agency Country"
        f.FieldType = SearchObject.FieldType.Lookup
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_COUNTRY"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)


        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_PHONE1"
        f.DefaultHeaderName = "Agency Phone1"
        f.DisplayName = "Agency Phone1"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_PHONE1"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_PHONE2"
        f.DefaultHeaderName = "Agency Phone2"
        f.DisplayName = "Agency Phone2"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_PHONE2"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_EMAIL "
        f.DefaultHeaderName = "Agency Email"
        f.DisplayName = "Agency Email"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_EMAIL"
        f.XmlTableName = Me.TableName
        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_FAX"
        f.DefaultHeaderName = "Agency Fax"
        f.DisplayName = "Agency Fax"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_FAX"
        f.XmlTableName = Me.TableName

        GetSelectableFields.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "AGENCY_DELETED"
        f.DefaultHeaderName = "Agency Deleted"
        f.DisplayName = "Agency Deleted"
        f.FieldType = SearchObject.FieldType.String
        f.TableName = Me.TableName
        f.XmlName = "AGENCY_DELETED"
        f.XmlTableName = Me.TableName
        GetSelectableFields.Add(f)
    End Function

    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond

        Dim tablesToOuterJoin() As String
        tablesToOuterJoin = New String(0) {}
        tablesToOuterJoin(0) = "BillAgency"

        Dim ds As New DataSetCreator

        ' The WHERE text comes from DataSetCreator for the report, scoped to this object's table
        ' name.
        Return ds.getWhereCond(rpt, Me.TableName)

    End Function

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            ' Tells callers of the search interface which entity type the results of this search
            ' describe.
            Return GetType(Agency)
        End Get
    End Property
End Class
