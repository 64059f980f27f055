Imports System.Data
Imports System.Collections.Generic
Imports FirebirdSql.Data.FirebirdClient

Imports HWSCommon
Imports GPC.SMShared

''' <summary>
''' Database layer - Adressbook table
''' </summary>
''' <remarks></remarks>
Public Class AddBookDbLayer
    Implements ILocalAddressBookDB

    ''' <summary>
    ''' get an address book by id
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getAddressBookById(ByVal id As Integer) As AddBook

        Dim dt As IDataReader
        Dim l_obj_ab As AddBook = Nothing
        Dim StrSQL As String = "select * from ADDRESSBOOK where AB_id = " & id
        Dim l_idb_DBHandler As IDBHandler

        Try
            ' The handler is taken from the shared pool and given back in Finally whether the
            ' query succeeds or throws. On failure the database message goes only to the trace,
            ' and callers see a generic exception.
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = l_idb_DBHandler.executeQry(StrSQL)

            ' If no row has this AB_ID, the result stays Nothing. If several rows match, each pass
            ' of the loop replaces the object, so the last row read is returned.
            While dt.Read
                l_obj_ab = New AddBook(CInt(dt("AB_ID")))
                setAddBook(dt, l_obj_ab)
                ' Clearing the dirty flag after loading means a later saveAddBook treats the
                ' freshly read entry as unchanged and skips its update branch.
                l_obj_ab.clearDirty()
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getAddressBookById " + ex.Message)
            Throw New Exception("Could not retrieve address book by ID!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try

        Return l_obj_ab
    End Function

    ''' <summary>
    ''' Get list of address book entries for a particular Staff.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getAllbyStaffID(ByVal id As Integer) As AddBooks

        Dim dt As IDataReader
        Dim AbItems As New AddBooks
        Dim l_obj_ab As AddBook
        ' The filter returns the staff member's own entries plus every entry not marked private,
        ' where private means AB_PRIVATE is neither '0' nor NULL. For id 7 the filter reads
        ' STAFF_ID =7 or AB_PRIVATE = '0' or AB_PRIVATE is null.
        Dim StrSQL As String = "select * from ADDRESSBOOK where STAFF_ID =" & id & " or AB_PRIVATE = '0' or AB_PRIVATE is null"
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = l_idb_DBHandler.executeQry(StrSQL)

            While dt.Read
                l_obj_ab = New AddBook(CInt(dt("AB_ID")))
                setAddBook(dt, l_obj_ab)
                l_obj_ab.clearDirty()
                ' No ORDER BY is given, so the list keeps whatever order the database returns the
                ' rows in.
                AbItems.Add(l_obj_ab)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getAllbyStaffID " + ex.Message)
            Throw New Exception("Could not retrieve address book!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try

        Return AbItems
    End Function

	Public Shared Function getAllbyStaffIDMessageType(ByVal id As Integer) As AddBooks

		Dim dt As IDataReader
		Dim AbItems As New AddBooks
		Dim l_obj_ab As AddBook
		' The same visibility rule as getAllbyStaffID, but the three OR terms are bracketed so the
		' message-type test below applies to all of them. Without the brackets AND binds tighter,
		' and the staff member's own entries would pass whatever their message type.
		Dim StrSQL As String = "select * from ADDRESSBOOK where (STAFF_ID =" & id & " or AB_PRIVATE = '0' or AB_PRIVATE is null)"
		' Only entries with a message type above zero are kept. Rows holding 0 or NULL in
		' AB_ELECTRONIC_MSG_TYPE are dropped, because NULL > 0 is not true in SQL.
		StrSQL &= " and AB_ELECTRONIC_MSG_TYPE > 0 "
		Dim l_idb_DBHandler As IDBHandler

		Try
			l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
			dt = l_idb_DBHandler.executeQry(StrSQL)

			While dt.Read
				l_obj_ab = New AddBook(CInt(dt("AB_ID")))
				setAddBook(dt, l_obj_ab)
				l_obj_ab.clearDirty()
				AbItems.Add(l_obj_ab)
			End While
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
			Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getAllbyStaffID " + ex.Message)
			Throw New Exception("Could not retrieve address book!")
		Finally
			DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
		End Try

		Return AbItems
	End Function

    ''' <summary>
    ''' This returns the raw row for one AB_ID as a DataTable rather than an AddBook, so no dirty or
    ''' new flags are involved.
    ''' </summary>
    Public Shared Function getAddressBookDTById(ByVal id As Integer) As DataTable
        Dim StrSQL As String = "select * from ADDRESSBOOK where AB_ID =" & id
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' Assigning to the function name sets the return value. If getDataTable throws, the
            ' Catch raises a new exception and nothing is returned.
            getAddressBookDTById = l_idb_DBHandler.getDataTable(StrSQL)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getAllbyStaffID " + ex.Message)
            Throw New Exception("Could not retrieve address book!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try
    End Function

    Public Shared Function getAllbyStaffIDDT(ByVal id As Integer) As DataTable
        ' This is the DataTable counterpart of getAllbyStaffID and uses the identical filter, so
        ' both return the same rows for a given id.
        Dim StrSQL As String = "select * from ADDRESSBOOK where STAFF_ID =" & id & " or AB_PRIVATE = '0' or AB_PRIVATE is null"
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            getAllbyStaffIDDT = l_idb_DBHandler.getDataTable(StrSQL)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getAllbyStaffID " + ex.Message)
            Throw New Exception("Could not retrieve address book!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try
    End Function

    ''' <summary>
    ''' Replace all the categories
    ''' </summary>
    ''' <param name="oldCat"></param>
    ''' <param name="newCat"></param>
    ''' <remarks></remarks>
    Public Shared Sub ReplaceCategory(ByVal oldCat As String, ByVal newCat As String)
        ' Every row whose AB_CATEGORY equals oldCat gets newCat in AB_SPECIALTY and NULL in
        ' AB_CATEGORY. After the call, oldCat no longer appears in getDistinctCategories, and the
        ' moved rows match newCat only through AB_SPECIALTY.
        Dim cmd As FbCommand
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' The handler's command is cast to FbCommand so that FbParameter objects can be added.
            ' Both category values are bound as parameters rather than concatenated into the
            ' statement text.
            cmd = CType(l_idb_DBHandler.getCommand, FbCommand)
            cmd.CommandText = "update ADDRESSBOOK set AB_SPECIALTY = @NEW_CATEGORY, AB_CATEGORY = null where AB_CATEGORY = @OLD_CATEGORY"
            cmd.Parameters.Add(New FbParameter("@NEW_CATEGORY", FBDBFunction.StringToDBParam(newCat, True)))
            cmd.Parameters.Add(New FbParameter("@OLD_CATEGORY", FBDBFunction.StringToDBParam(oldCat, True)))

            l_idb_DBHandler.executeQry(cmd)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: ReplaceCategory " + ex.Message)
            ' Unlike the getters in this class, this rethrows the original exception unchanged
            ' after tracing, so callers see the database error itself.
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try
    End Sub

    ''' <summary>
    ''' get all the practice categories,
    ''' should be changed to get all the specialties
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getDistinctCategories() As Collection

        Dim dt As IDataReader
        Dim StrSQL As String
        Dim l_col_items As New Collection
        ' This lists every distinct category in the whole table, sorted, with no staff or privacy
        ' filter. NULL categories form one distinct row and pass through DBtoString like any other
        ' value.
        StrSQL = "select distinct AB_CATEGORY from ADDRESSBOOK ORDER BY AB_CATEGORY"
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = l_idb_DBHandler.executeQry(StrSQL)

            While dt.Read
                ' This is the VB Collection, so callers indexing the result start at 1, not 0.
                l_col_items.Add(DBFunction.DBtoString(dt("AB_CATEGORY")))
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getDistinctCategories " + ex.Message)
            Throw New Exception("Could not retrieve category values!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try
        Return l_col_items
    End Function

    ''' <summary>
    ''' get all the practice categories,
    ''' should be changed to get all the specialties
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getDistinctCategoriesByStaffID(ByVal id As Integer) As Collection

        Dim dt As IDataReader
        Dim StrSQL As String
        Dim l_col_items As New Collection
        ' Like getDistinctCategories, but limited to the staff member's own entries and the
        ' non-private ones, using the same visibility rule as getAllbyStaffID.
        StrSQL = "select distinct AB_CATEGORY from ADDRESSBOOK where STAFF_ID =" & id & " or (AB_PRIVATE = '0' or AB_PRIVATE is null) ORDER BY AB_CATEGORY"
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = l_idb_DBHandler.executeQry(StrSQL)

            While dt.Read
                l_col_items.Add(DBFunction.DBtoString(dt("AB_CATEGORY")))
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getDistinctCategories " + ex.Message)
            Throw New Exception("Could not retrieve category values!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        End Try
        Return l_col_items
    End Function

    ''' <summary>
    ''' helper sub to set the properties of the object
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="ab"></param>
    ''' <remarks></remarks>
    Private Shared Sub setAddBook(ByVal reader As IDataReader, ByVal ab As AddBook)

        ' This copies the current reader row into the object and never advances the reader, so
        ' callers must already have called Read. Every column is looked up by name, so any query
        ' feeding it, including getSearch's caller-built text, must return all these columns,
        ' staff_code included.
        ab.BeginEdit()


        ' DBToInt is given the reader and column name rather than a value, so it inspects the
        ' column itself instead of receiving a converted string.
        ab.StaffID = DBFunction.DBToInt(reader, "STAFF_ID", False)

        ' Most text columns are turned into strings with ToString first. DBNull.ToString gives an
        ' empty string, so a NULL reaches DBtoString as an empty string, not as DBNull.
        ab.StaffCode = DBFunction.DBtoString(reader("staff_code").ToString)

        ab.Title = DBFunction.DBtoString(reader("AB_TITLE").ToString)
        ab.FirstName = DBFunction.DBtoString(reader("AB_FNAME").ToString)
        ab.LastName = DBFunction.DBtoString(reader("AB_LNAME").ToString)
        ab.MiddleName = DBFunction.DBtoString(reader("AB_MI").ToString)
        ab.PreferredName = DBFunction.DBtoString(reader("AB_PREF_NAME").ToString)

        ab.Company = DBFunction.DBtoString(reader("AB_COMPANY").ToString)
        ab.Category = DBFunction.DBtoString(reader("AB_CATEGORY").ToString)

        ab.Address1 = DBFunction.DBtoString(reader("AB_ADDRESS1").ToString)
        ab.Address2 = DBFunction.DBtoString(reader("AB_ADDRESS2").ToString)
        ab.Suburb = DBFunction.DBtoString(reader("AB_SUBURB").ToString)
        ab.PostCode = DBFunction.DBtoString(reader("AB_PCODE").ToString)
        ab.State = DBFunction.DBtoString(reader("AB_STATE").ToString)
        ab.Country = DBFunction.DBtoString(reader("AB_COUNTRY").ToString)

        ab.HomePhone = DBFunction.DBtoString(reader("AB_H_PHONE").ToString)
        ab.WorkPhone = DBFunction.DBtoString(reader("AB_W_PHONE").ToString)
        ab.Mobile = DBFunction.DBtoString(reader("AB_MOBILE").ToString)
        ab.Pager = DBFunction.DBtoString(reader("AB_PAGER").ToString)
        ab.Email = DBFunction.DBtoString(reader("AB_EMAIL").ToString)
        ab.Fax = DBFunction.DBtoString(reader("AB_FAX").ToString)

        ' Both flags are parsed from the column's string form, so a NULL AB_DELETED or AB_PRIVATE
        ' reaches DBToBool as an empty string.
        ab.isDeleted = DBFunction.DBToBool(reader("AB_DELETED").ToString)
        ab.isPrivate = DBFunction.DBToBool(reader("AB_PRIVATE").ToString)

        ab.ProvNo = DBFunction.DBtoString(reader("AB_PROV_NO").ToString)
        ' AB_AFTER_HOUR is passed as the raw column value without ToString, unlike the text
        ' columns around it.
        ab.AfterHourPhone = DBFunction.DBtoString(reader("AB_AFTER_HOUR"))

        ab.SecondAddress1 = DBFunction.DBtoString(reader("AB_SECOND_ADDRESS1").ToString)
        ab.SecondAddress2 = DBFunction.DBtoString(reader("AB_SECOND_ADDRESS2").ToString)
        ab.SecondSuburb = DBFunction.DBtoString(reader("AB_SECOND_SUBURB").ToString)
        ab.SecondPostCode = DBFunction.DBtoString(reader("AB_SECOND_PCODE").ToString)
        ab.SecondState = DBFunction.DBtoString(reader("AB_SECOND_STATE").ToString)
        ab.SecondCountry = DBFunction.DBtoString(reader("AB_SECOND_COUNTRY").ToString)

        ab.Notes = DBFunction.DBtoString(reader("AB_NOTES").ToString)

        ab.CompanyABN = DBFunction.DBtoString(reader("AB_COMPANY_ABN").ToString)
        ab.Website = DBFunction.DBtoString(reader("AB_WEBSITE").ToString)

        ' From here on, the columns go through FBDBFunction and pass the raw value, so DBNull
        ' handling is left to that helper rather than to ToString.
        ab.HPII = FBDBFunction.DBtoString(reader("AB_HPII"))
        ab.HPIO = FBDBFunction.DBtoString(reader("AB_HPIO"))
        ab.MessageId = FBDBFunction.DBtoString(reader("AB_ELECTRONIC_MSG_ID"))
        ' Stored integers are cast straight to the enums. A number with no matching member still
        ' gives an enum value holding that number rather than an error.
        ab.MessageType = CType(FBDBFunction.DBToIntZero(reader, "AB_ELECTRONIC_MSG_TYPE"), Enums.AddBookMessageType)
        ab.MessageFormat = CType(FBDBFunction.DBToIntZero(reader, "AB_ELECTRONIC_MSG_FORMAT"), Enums.AddBookMessageFormat)
        ab.PracticeName = FBDBFunction.DBtoString(reader("AB_PRACTICE_NAME"))
        ab.Speciality = FBDBFunction.DBtoString(reader("AB_SPECIALTY"))
        ab.ConnectivityType = FBDBFunction.DBtoString(reader("AB_CONNECTIVITY_TYPE"))
        ab.Source = FBDBFunction.DBtoString(reader("AB_SOURCE"))
        ab.SourceID = FBDBFunction.DBtoString(reader("AB_SOURCE_ID"))
        ab.IdentifierListHL7 = FBDBFunction.DBtoString(reader("AB_IDENTIFIER_HL7"))
        ab.EndpointIdentifierHL7 = FBDBFunction.DBtoString(reader("AB_ENDPOINT_HL7"))

        ' AB_SOURCE_TYPE is read with DBToInt rather than the DBToIntZero used for the two message
        ' columns above.
        ab.SourceType = CType(FBDBFunction.DBToInt(reader, "AB_SOURCE_TYPE"), SMSourceType)


        ' Callers clear the dirty and, where needed, new flags only after EndEdit returns, so the
        ' object ends up in the state they choose.
        ab.EndEdit()
    End Sub

    ''' <summary>
    ''' save the address book object
    ''' </summary>
    ''' <param name="ab"></param>
    ''' <remarks></remarks>
    Public Shared Sub saveAddBook(ByVal ab As AddBook)

        ' The method chooses what to run from the object's state. A new object calls
        ' ADDRESSBOOK_INSERT and takes the key it returns. An existing dirty object calls
        ' ADDRESSBOOK_UPDATE. An existing clean object causes no database call at all.
        Dim StrSQL As String
        Dim dt As IDataReader
        Dim l_idb_DBHandler As IDBHandler
        Dim l_iDbCommand As IDbCommand

        ' A Nothing argument is ignored silently rather than raising an error.
        If ab Is Nothing Then
            Exit Sub
        End If

        If ab.isNew Then

            ' The insert procedure is called as a select so that its output, the new key, can be
            ' read back as a row.
            StrSQL = "select * from ADDRESSBOOK_INSERT("

            ' Values are passed by position, so this list must match the procedure's parameter
            ' order exactly. Adding a column means changing this list, the update list below and
            ' both procedures together.
            StrSQL &= DBFunction.IntToDB(ab.StaffID) & ","
            StrSQL &= DBFunction.StringToDB(ab.StaffCode, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.Title, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.FirstName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.LastName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.MiddleName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Company, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.PreferredName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Category, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.Address1, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Address2, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Suburb, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.PostCode, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.State, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Country, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.HomePhone, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.WorkPhone, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Mobile, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Pager, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Email, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Fax, False, True, True) & ","

            ' CStr turns each Boolean into the text True or False before BoolToDB formats it for
            ' the statement.
            StrSQL &= DBFunction.BoolToDB(CStr(ab.isDeleted)) & ","
            StrSQL &= DBFunction.BoolToDB(CStr(ab.isPrivate)) & ","

            StrSQL &= DBFunction.StringToDB(ab.ProvNo, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.AfterHourPhone, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.SecondAddress1, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondAddress2, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondSuburb, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondPostCode, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondState, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondCountry, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.Notes, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.CompanyABN, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Website, False, True, True) & ","

            ' The newer columns are named parameters placed at fixed positions in the argument
            ' list. Their place in this string, not the order of the Parameters.Add calls, decides
            ' which procedure argument each one fills.
            StrSQL &= "@AB_HPII,@AB_HPIO,@AB_ELECTRONIC_MSG_TYPE,@AB_ELECTRONIC_MSG_ID,@AB_ELECTRONIC_MSG_FORMAT,@AB_PRACTICE_NAME,@AB_SPECIALTY,@AB_CONNECTIVITY_TYPE,@AB_SOURCE,@AB_SOURCE_ID,@AB_IDENTIFIER_HL7,@AB_ENDPOINT_HL7,@AB_SOURCE_TYPE"


            StrSQL = StrSQL & ")"

            Try
                l_idb_DBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
                ' The parameters are attached to the handler's own command, and its CommandText is
                ' set only after every parameter is in place.
                l_iDbCommand = l_idb_DBHandler.getCommand()
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_HPII", FBDBFunction.StringToDBParam(ab.HPII, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_HPIO", FBDBFunction.StringToDBParam(ab.HPIO, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ELECTRONIC_MSG_TYPE", FBDBFunction.IntNullToDBParam(ab.MessageType)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ELECTRONIC_MSG_ID", FBDBFunction.StringToDBParam(ab.MessageId, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ELECTRONIC_MSG_FORMAT", FBDBFunction.IntNullToDBParam(ab.MessageFormat)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_PRACTICE_NAME", FBDBFunction.StringToDBParam(ab.PracticeName, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SPECIALTY", FBDBFunction.StringToDBParam(ab.Speciality, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_CONNECTIVITY_TYPE", FBDBFunction.StringToDBParam(ab.ConnectivityType, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_IDENTIFIER_HL7", FBDBFunction.StringToDBParam(ab.IdentifierListHL7, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SOURCE", FBDBFunction.StringToDBParam(ab.Source, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SOURCE_ID", FBDBFunction.StringToDBParam(ab.SourceID, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ENDPOINT_HL7", FBDBFunction.StringToDBParam(ab.EndpointIdentifierHL7, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SOURCE_TYPE", FBDBFunction.IntToDBParam(ab.SourceType)))

                l_iDbCommand.CommandText = StrSQL

                ' The command is executed as a query because the insert procedure returns a row.
                dt = l_idb_DBHandler.executeQry(l_iDbCommand)

                ' The procedure's single row holds the new AB_ID in its first column. Only once it
                ' is read does the object take that id and lose its new and dirty flags. An error
                ' or an empty result leaves the object new, so a later save tries the insert
                ' again.
                If dt.Read Then
                    ab.setId(CInt(dt(0)))
                    ab.clearNew()
                    ab.clearDirty()
                End If
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(l_idb_DBHandler, False)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "AddBookDBLayer:saveAddBook:" & ex.Message)
                Throw New Exception("Error occurred in creating address book record!")
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(l_idb_DBHandler, False)
            End Try

        ElseIf ab.isDirty Then

            ' For an existing entry the key ab.ID comes first, followed by the same fields in the
            ' same order as the insert list.
            StrSQL = "execute procedure ADDRESSBOOK_UPDATE("
            StrSQL &= ab.ID & ","
            StrSQL &= DBFunction.IntToDB(ab.StaffID) & ","
            StrSQL &= DBFunction.StringToDB(ab.StaffCode, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Title, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.FirstName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.LastName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.MiddleName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Company, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.PreferredName, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Category, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.Address1, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Address2, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Suburb, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.PostCode, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.State, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Country, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.HomePhone, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.WorkPhone, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Mobile, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Pager, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Email, False, False, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Fax, False, True, True) & ","

            StrSQL &= DBFunction.BoolToDB(CStr(ab.isDeleted)) & ","
            StrSQL &= DBFunction.BoolToDB(CStr(ab.isPrivate)) & ","

            StrSQL &= DBFunction.StringToDB(ab.ProvNo, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.AfterHourPhone, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.SecondAddress1, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondAddress2, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondSuburb, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondPostCode, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondState, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.SecondCountry, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.Notes, False, True, True) & ","

            StrSQL &= DBFunction.StringToDB(ab.CompanyABN, False, True, True) & ","
            StrSQL &= DBFunction.StringToDB(ab.Website, False, True, True) & ","


            ' The same thirteen named parameters as the insert, so the update procedure must take
            ' them at the same positions after the inline values.
            StrSQL &= "@AB_HPII,@AB_HPIO,@AB_ELECTRONIC_MSG_TYPE,@AB_ELECTRONIC_MSG_ID,@AB_ELECTRONIC_MSG_FORMAT,@AB_PRACTICE_NAME,@AB_SPECIALTY,@AB_CONNECTIVITY_TYPE,@AB_SOURCE,@AB_SOURCE_ID,@AB_IDENTIFIER_HL7,@AB_ENDPOINT_HL7,@AB_SOURCE_TYPE"

            StrSQL = StrSQL & ")"

            Try
                l_idb_DBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
                l_iDbCommand = l_idb_DBHandler.getCommand()
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_HPII", FBDBFunction.StringToDBParam(ab.HPII, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_HPIO", FBDBFunction.StringToDBParam(ab.HPIO, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ELECTRONIC_MSG_TYPE", FBDBFunction.IntNullToDBParam(ab.MessageType)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ELECTRONIC_MSG_ID", FBDBFunction.StringToDBParam(ab.MessageId, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ELECTRONIC_MSG_FORMAT", FBDBFunction.IntNullToDBParam(ab.MessageFormat)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_PRACTICE_NAME", FBDBFunction.StringToDBParam(ab.PracticeName, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SPECIALTY", FBDBFunction.StringToDBParam(ab.Speciality, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_CONNECTIVITY_TYPE", FBDBFunction.StringToDBParam(ab.ConnectivityType, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_IDENTIFIER_HL7", FBDBFunction.StringToDBParam(ab.IdentifierListHL7, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SOURCE", FBDBFunction.StringToDBParam(ab.Source, True)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SOURCE_ID", FBDBFunction.StringToDBParam(ab.SourceID, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_ENDPOINT_HL7", FBDBFunction.StringToDBParam(ab.EndpointIdentifierHL7, False)))
                l_iDbCommand.Parameters.Add(New FbParameter("@AB_SOURCE_TYPE", FBDBFunction.IntToDBParam(ab.SourceType)))

                l_iDbCommand.CommandText = StrSQL
                ' executeCmd is used here because the update procedure returns nothing to read.
                l_idb_DBHandler.executeCmd(l_iDbCommand)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(l_idb_DBHandler, False)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "AddBookDBLayer:saveAddBook:" & ex.Message)
                Throw New Exception("Error occurred in updating address book!")
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(l_idb_DBHandler, False)
            End Try

            ' The dirty flag is cleared only after the update succeeds. On an error the throw
            ' skips this line and the object stays dirty.
            ab.clearDirty()
        End If
    End Sub

    ''' <summary>
    ''' This runs a statement built by the caller exactly as given. Each row it returns must carry
    ''' ab_id and every column setAddBook reads, or loading that row fails.
    ''' </summary>
    Public Shared Function getSearch(ByVal command As String) As AddBooks

        Dim dt As IDataReader
        Dim AbItems As New AddBooks
        Dim l_obj_ab As AddBook
        Dim StrSQL As String = command
        Dim l_idb_DBHandler As IDBHandler

        Try
            l_idb_DBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = l_idb_DBHandler.executeQry(StrSQL)

            While dt.Read
                l_obj_ab = New AddBook(CInt(dt("ab_id")))
                setAddBook(dt, l_obj_ab)
                l_obj_ab.clearDirty()

                ' Filtering happens after loading. Entries whose staff code equals the logged-in
                ' user's are always kept, while other entries are kept only when not private. For
                ' example, a private entry with staff code A is returned when mv_login.StaffCode
                ' is A and dropped for anyone else.
                If l_obj_ab.StaffCode <> mv_login.StaffCode Then
                    If l_obj_ab.isPrivate = False Then AbItems.Add(l_obj_ab)
                Else
                    AbItems.Add(l_obj_ab)
                End If
            End While

            ' On success the handler goes back to the pool here, once every row has been read.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(l_idb_DBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: getsearch " + ex.Message)
            Throw New Exception("Could not retrieve contacts!")
        End Try

        Return AbItems

    End Function

#Region "ILocalAddressBookDB Implementation"
    ''' <summary>
    ''' This lists every entry that has a source id, converted to the shared SM form. Entries whose
    ''' ToSMObject gives Nothing are left out.
    ''' </summary>
    Function GetAllLocalSMObjects() As System.Collections.Generic.List(Of GPC.SMShared.SMObject) Implements GPC.SMShared.ILocalAddressBookDB.GetAllLocalSMObjects
        Dim cmd As New FbCommand("select * from ADDRESSBOOK where AB_SOURCE_ID is not null")
        Dim smObjects As List(Of AddBook) = GetCollection(cmd)
        Dim returnList As New List(Of GPC.SMShared.SMObject)
        Dim sm As GPC.SMShared.SMObject

        For Each p As AddBook In smObjects
            sm = p.ToSMObject()
            ' The empty-string test also drops rows whose AB_SOURCE_ID is an empty string, which
            ' the SQL IS NOT NULL condition lets through.
            If Not sm Is Nothing AndAlso Not String.IsNullOrEmpty(p.SourceID) Then
                returnList.Add(sm)
            End If
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' return list of address book entries based on source id
    ''' </summary>
    ''' <param name="sourceID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetLocalSMObjectsBySourceID(ByVal sourceID As String) As System.Collections.Generic.List(Of GPC.SMShared.SMObject) Implements GPC.SMShared.ILocalAddressBookDB.GetLocalSMObjectsBySourceID
        ' The source id is bound as a parameter. Several rows can share it, and each one that
        ' converts is returned.
        Dim cmd As New FbCommand("select * from ADDRESSBOOK where AB_SOURCE_ID = @AB_SOURCE_ID")
        cmd.Parameters.Add("@AB_SOURCE_ID", sourceID)
        Dim smObjects As List(Of AddBook) = GetCollection(cmd)
        Dim returnList As New List(Of GPC.SMShared.SMObject)
        Dim sm As GPC.SMShared.SMObject

        For Each p As AddBook In smObjects
            sm = p.ToSMObject()
            If Not sm Is Nothing AndAlso Not String.IsNullOrEmpty(p.SourceID) Then
                returnList.Add(sm)
            End If
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' update an addressbook item object.
    ''' note that the updated object does get saved
    ''' </summary>
    ''' <param name="sm"></param>
    ''' <remarks></remarks>
    Sub UpdateSMObject(ByVal sm As GPC.SMShared.SMObject) Implements GPC.SMShared.ILocalAddressBookDB.UpdateSMObject
        ' The method dispatches on the runtime type, testing SMPractice first. Any other SMObject
        ' subtype is ignored without an error.
        If TypeOf (sm) Is GPC.SMShared.SMPractice Then
            UpdateSMPractice(CType(sm, SMPractice))
        ElseIf TypeOf (sm) Is SMPractioner Then
            UpdateSMPractitioner(CType(sm, SMPractioner))
        End If
    End Sub


    ''' <summary>
    ''' update if match is found for practice
    ''' </summary>
    ''' <param name="sm"></param>
    ''' <remarks></remarks>
    Private Sub UpdateSMPractice(ByVal sm As GPC.SMShared.SMPractice)
        ' This updates every local row whose AB_SOURCE_ID equals the practice's source id. If none
        ' match, the statement changes nothing and no error is raised, and no new row is created.
        Dim cmd As New FbCommand
        Dim PhoneW As String
        Dim PhoneM As String
        Dim PhoneF As String

        Dim sql As String = "Update ADDRESSBOOK set " & _
                            "AB_COMPANY=@AB_COMPANY, " & _
                            " AB_CATEGORY=@AB_CATEGORY, " & _
                            "AB_ADDRESS1=@AB_ADDRESS1, " & _
                            "AB_ADDRESS2=@AB_ADDRESS2, " & _
                            "AB_SUBURB=@AB_SUBURB, " & _
                            "AB_PCODE=@AB_PCODE, " & _
                            "AB_STATE=@AB_STATE, " & _
                            "AB_COUNTRY=@AB_COUNTRY"

        ' Phone, mobile, fax and email are added to the SET list only when the shared object has a
        ' value. An empty value therefore keeps the stored number instead of blanking it.
        PhoneW = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.WorkPhone)
        If Not String.IsNullOrEmpty(PhoneW) Then
            sql &= ",AB_W_PHONE=@AB_W_PHONE"
            cmd.Parameters.Add("@AB_W_PHONE", PhoneW)
        End If

        PhoneM = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.CellPhone)
        If Not String.IsNullOrEmpty(PhoneM) Then
            sql &= ",AB_MOBILE=@AB_MOBILE"
            cmd.Parameters.Add("@AB_MOBILE", PhoneM)
        End If

        PhoneF = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.Facsimile)
        If Not String.IsNullOrEmpty(PhoneF) Then
            sql &= ",AB_FAX=@AB_FAX"
            cmd.Parameters.Add("@AB_FAX", PhoneF)
        End If

        Dim Email As String = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.Email)
        If Not String.IsNullOrEmpty(Email) Then
            sql &= ",AB_EMAIL=@AB_EMAIL"
            cmd.Parameters.Add("@AB_EMAIL", Email)
        End If

        ' The WHERE clause is appended last, after the optional columns, so the statement stays
        ' valid whichever of them were added.
        sql &= ",AB_DELETED=@AB_DELETED,AB_HPIO=@AB_HPIO,AB_PRACTICE_NAME=@AB_PRACTICE_NAME,AB_SPECIALTY=@AB_SPECIALTY,AB_CONNECTIVITY_TYPE=@AB_CONNECTIVITY_TYPE,AB_SOURCE=@AB_SOURCE, AB_IDENTIFIER_HL7=@AB_IDENTIFIER_HL7,AB_ENDPOINT_HL7=@AB_ENDPOINT_HL7 where AB_SOURCE_ID=@AB_SOURCE_ID"
        cmd.Parameters.Add("@AB_COMPANY", FBDBFunction.StringToDBParam(sm.Organization, True))
        ' The specialty text is written to both AB_CATEGORY and AB_SPECIALTY, so category searches
        ' and specialty searches both find the row.
        cmd.Parameters.Add("@AB_CATEGORY", FBDBFunction.StringToDBParam(sm.SpecialityText, True))
        cmd.Parameters.Add("@AB_ADDRESS1", FBDBFunction.StringToDBParam(sm.AddressLine1, True))
        cmd.Parameters.Add("@AB_ADDRESS2", FBDBFunction.StringToDBParam(sm.AddressLine2, True))
        cmd.Parameters.Add("@AB_SUBURB", FBDBFunction.StringToDBParam(sm.AddressCity, True))
        cmd.Parameters.Add("@AB_PCODE", FBDBFunction.StringToDBParam(sm.AddressPostCode, True))
        cmd.Parameters.Add("@AB_STATE", FBDBFunction.StringToDBParam(sm.AddressState, True))
        cmd.Parameters.Add("@AB_COUNTRY", FBDBFunction.StringToDBParam(sm.AddressCountry, True))
        ' AB_DELETED stores the inverse of Active. Active True stores deleted False, Active False
        ' stores deleted True, and an unknown Active passes Nothing on.
        cmd.Parameters.Add("@AB_DELETED", FBDBFunction.BoolToDBParam(IIf(sm.Active Is Nothing, Nothing, Not sm.Active)))
        cmd.Parameters.Add("@AB_HPIO", FBDBFunction.StringToDBParam(sm.HPIO, True))
        cmd.Parameters.Add("@AB_PRACTICE_NAME", FBDBFunction.StringToDBParam(sm.PracticeName, True))
        cmd.Parameters.Add("@AB_SPECIALTY", FBDBFunction.StringToDBParam(sm.SpecialityText, True))
        cmd.Parameters.Add("@AB_CONNECTIVITY_TYPE", FBDBFunction.StringToDBParam(sm.ConnectionType, True))
        cmd.Parameters.Add("@AB_SOURCE", FBDBFunction.StringToDBParam(sm.Source, True))
        cmd.Parameters.Add("@AB_IDENTIFIER_HL7", FBDBFunction.StringToDBParam(sm.IdentifierListHL7, True))
        cmd.Parameters.Add("@AB_ENDPOINT_HL7", FBDBFunction.StringToDBParam(sm.EndpointIdentifierHL7, True))
        cmd.Parameters.Add("@AB_SOURCE_ID", FBDBFunction.StringToDBParam(sm.SourceID, False))
        cmd.CommandText = sql
        Dim dbHandler As IDBHandler
        Try
            dbHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            dbHandler.executeCmd(cmd)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: UpdateSMPractice " + ex.Message)
            ' The original exception is rethrown after tracing, as in ReplaceCategory.
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
        End Try

    End Sub

    ''' <summary>
    ''' This is the practitioner version of UpdateSMPractice, matching rows by source id in the same
    ''' way. It also writes title, first and last name, preferred name, provider number and HPII,
    ''' but does not touch HPIO.
    ''' </summary>
    Private Sub UpdateSMPractitioner(ByVal sm As SMPractioner)
        Dim cmd As New FbCommand
        Dim PhoneW As String
        Dim PhoneM As String
        Dim PhoneF As String
        Dim Email As String
        Dim sql As String = "Update ADDRESSBOOK set " & _
                            "AB_TITLE=@AB_TITLE, " & _
                            "AB_FNAME=@AB_FNAME, " & _
                            "AB_LNAME=@AB_LNAME, " & _
                            "AB_COMPANY=@AB_COMPANY, " & _
                            "AB_PREF_NAME=@AB_PREF_NAME, " & _
                            "AB_CATEGORY=@AB_CATEGORY, " & _
                            "AB_ADDRESS1=@AB_ADDRESS1, " & _
                            "AB_ADDRESS2=@AB_ADDRESS2, " & _
                            "AB_SUBURB=@AB_SUBURB, " & _
                            "AB_PCODE=@AB_PCODE, " & _
                            "AB_STATE=@AB_STATE, " & _
                            "AB_COUNTRY=@AB_COUNTRY"

        ' As in the practice update, each contact number and the email are set only when present,
        ' so missing values keep what is stored.
        PhoneW = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.WorkPhone)
        If Not String.IsNullOrEmpty(PhoneW) Then
            sql &= ",AB_W_PHONE=@AB_W_PHONE"
            cmd.Parameters.Add("@AB_W_PHONE", PhoneW)
        End If

        PhoneM = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.CellPhone)
        If Not String.IsNullOrEmpty(PhoneM) Then
            sql &= ",AB_MOBILE=@AB_MOBILE"
            cmd.Parameters.Add("@AB_MOBILE", PhoneM)
        End If

        PhoneF = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.Facsimile)
        If Not String.IsNullOrEmpty(PhoneF) Then
            sql &= ",AB_FAX=@AB_FAX"
            cmd.Parameters.Add("@AB_FAX", PhoneF)
        End If


        Email = GPC.SMShared.Telecom.SelectTelecom(sm.Telecoms, TelecomType.Email)
        If Not String.IsNullOrEmpty(Email) Then
            sql &= ",AB_EMAIL=@AB_EMAIL"
            cmd.Parameters.Add("@AB_EMAIL", Email)
        End If

        ' Fixed columns come first and the WHERE on AB_SOURCE_ID comes last, matching the practice
        ' update's order.
        sql &= ",AB_DELETED=@AB_DELETED,AB_PROV_NO=@AB_PROV_NO,AB_HPII=@AB_HPII,AB_PRACTICE_NAME=@AB_PRACTICE_NAME,AB_SPECIALTY=@AB_SPECIALTY,AB_CONNECTIVITY_TYPE=@AB_CONNECTIVITY_TYPE,AB_SOURCE=@AB_SOURCE, AB_IDENTIFIER_HL7=@AB_IDENTIFIER_HL7,AB_ENDPOINT_HL7=@AB_ENDPOINT_HL7 where AB_SOURCE_ID=@AB_SOURCE_ID"

        cmd.Parameters.Add("@AB_TITLE", FBDBFunction.StringToDBParam(sm.Title, True))
        cmd.Parameters.Add("@AB_FNAME", FBDBFunction.StringToDBParam(sm.FirstName, True))
        cmd.Parameters.Add("@AB_LNAME", FBDBFunction.StringToDBParam(sm.LastName, True))
        cmd.Parameters.Add("@AB_COMPANY", FBDBFunction.StringToDBParam(sm.Organization, True))
        cmd.Parameters.Add("@AB_PREF_NAME", FBDBFunction.StringToDBParam(sm.PrefferedName, True))
        cmd.Parameters.Add("@AB_CATEGORY", FBDBFunction.StringToDBParam(sm.SpecialityText, True))
        cmd.Parameters.Add("@AB_ADDRESS1", FBDBFunction.StringToDBParam(sm.AddressLine1, True))
        cmd.Parameters.Add("@AB_ADDRESS2", FBDBFunction.StringToDBParam(sm.AddressLine2, True))
        cmd.Parameters.Add("@AB_SUBURB", FBDBFunction.StringToDBParam(sm.AddressCity, True))
        cmd.Parameters.Add("@AB_PCODE", FBDBFunction.StringToDBParam(sm.AddressPostCode, True))
        cmd.Parameters.Add("@AB_STATE", FBDBFunction.StringToDBParam(sm.AddressState, True))
        cmd.Parameters.Add("@AB_COUNTRY", FBDBFunction.StringToDBParam(sm.AddressCountry, True))
        ' The same inversion applies: the stored deleted flag is the opposite of Active, and an
        ' unknown Active stays unknown.
        cmd.Parameters.Add("@AB_DELETED", FBDBFunction.BoolToDBParam(IIf(sm.Active Is Nothing, Nothing, Not sm.Active)))
        cmd.Parameters.Add("@AB_PROV_NO", FBDBFunction.StringToDBParam(sm.ProviderNumber, True))
        cmd.Parameters.Add("@AB_HPII", FBDBFunction.StringToDBParam(sm.HPII, True))
        cmd.Parameters.Add("@AB_PRACTICE_NAME", FBDBFunction.StringToDBParam(sm.PracticeName, True))
        cmd.Parameters.Add("@AB_SPECIALTY", FBDBFunction.StringToDBParam(sm.SpecialityText, True))
        cmd.Parameters.Add("@AB_CONNECTIVITY_TYPE", FBDBFunction.StringToDBParam(sm.ConnectionType, True))
        cmd.Parameters.Add("@AB_SOURCE", FBDBFunction.StringToDBParam(sm.Source, True))
        cmd.Parameters.Add("@AB_IDENTIFIER_HL7", FBDBFunction.StringToDBParam(sm.IdentifierListHL7, True))
        cmd.Parameters.Add("@AB_ENDPOINT_HL7", FBDBFunction.StringToDBParam(sm.EndpointIdentifierHL7, True))
        cmd.Parameters.Add("@AB_SOURCE_ID", FBDBFunction.StringToDBParam(sm.SourceID, False))
        cmd.CommandText = sql
        Dim dbHandler As IDBHandler
        Try
            dbHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            dbHandler.executeCmd(cmd)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: UpdateSMPractitioner " + ex.Message)
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
        End Try
    End Sub

#End Region

    Public Shared Function Search(ByVal sc As GPC.SMShared.SMSearchCriteria) As List(Of AddBook)

        ' The query is built from whichever criteria are filled in. The constant 1=1 lets every
        ' condition be appended with a leading and, so with no criteria at all every row is
        ' returned.
        Dim sql As String = "select * from ADDRESSBOOK where 1=1 "
        Dim cmd As New FbCommand

        If sc.ActiveHasValue Then
            sql &= " and AB_DELETED=@AB_DELETED"
            ' Active is mapped to the stored flag by negation, so searching for active entries
            ' looks for AB_DELETED false.
            cmd.Parameters.Add("@AB_DELETED", FBDBFunction.BoolToDBParam(Not sc.Active))
        End If

        If Not String.IsNullOrEmpty(sc.City) Then
            sql &= " and AB_SUBURB=@AB_SUBURB"
            cmd.Parameters.Add("@AB_SUBURB", FBDBFunction.StringToDBParam(sc.City, True))
        End If

        If Not String.IsNullOrEmpty(sc.ConnectionType) Then
            sql &= " and AB_CONNECTIVITY_TYPE=@AB_CONNECTIVITY_TYPE"
            cmd.Parameters.Add("@AB_CONNECTIVITY_TYPE", FBDBFunction.StringToDBParam(sc.ConnectionType, True))
        End If

        If Not String.IsNullOrEmpty(sc.FirstName) Then
            sql &= " and AB_FNAME like @AB_FNAME"
            ' Name criteria match by prefix because a % is appended. A FirstName of Jo matches
            ' John and Joanne.
            cmd.Parameters.Add("@AB_FNAME", FBDBFunction.StringToDBParam(sc.FirstName & "%", True))
        End If

        If Not String.IsNullOrEmpty(sc.LastName) Then
            sql &= " and AB_LNAME like @AB_LNAME"
            cmd.Parameters.Add("@AB_LNAME", FBDBFunction.StringToDBParam(sc.LastName & "%", True))
        End If

        ' The identifier type decides which column the identifier is compared with. An
        ' unrecognised type adds no condition, so the identifier is then ignored and the search
        ' widens.
        If Not String.IsNullOrEmpty(sc.Identifier) Then

            If sc.IdentifierType = "http://ns.electronichealth.net.au/id/hi/hpii/1.0" Then
                sql &= " and AB_HPII=@AB_HPII"
                cmd.Parameters.Add("@AB_HPII", FBDBFunction.StringToDBParam(sc.Identifier, True))
            ElseIf sc.IdentifierType = "http://ns.electronichealth.net.au/id/medicare-provider-number" Then
                sql &= " and AB_PROV_NO=@AB_PROV_NO"
                cmd.Parameters.Add("@AB_PROV_NO", FBDBFunction.StringToDBParam(sc.Identifier, True))
            ElseIf sc.IdentifierType = "http://ns.electronichealth.net.au/id/hi/hpii/1.0" Then
                sql &= " and AB_HPII=@AB_HPII"
                cmd.Parameters.Add("@AB_HPII", FBDBFunction.StringToDBParam(sc.Identifier, True))
            ElseIf sc.IdentifierType = "http://ns.electronichealth.net.au/id/hi/hpio/1.0" Then
                sql &= " and AB_HPIO=@AB_HPIO"
                cmd.Parameters.Add("@AB_HPIO", FBDBFunction.StringToDBParam(sc.Identifier, True))
            ElseIf sc.IdentifierType = "SMD Number" Then
                sql &= " and AB_ELECTRONIC_MSG_ID=@AB_ELECTRONIC_MSG_ID"
                cmd.Parameters.Add("@AB_ELECTRONIC_MSG_ID", FBDBFunction.StringToDBParam(sc.Identifier, True))
            End If

        End If

        If Not String.IsNullOrEmpty(sc.Name) Then
            ' The general Name criterion checks organisation columns for organisation searches and
            ' person name columns otherwise. Both alternatives share the single @NAME prefix
            ' parameter.
            If sc.SearchCriteriaType = GPC.SMShared.Common.Enums.SearchCriteriaType.Organization Then
                sql &= " and (AB_PRACTICE_NAME like @NAME or AB_COMPANY like @NAME)"
            Else ' FIrst Name and Last name
                sql &= " and (AB_FNAME like @NAME or AB_LNAME like @NAME)"
            End If
            cmd.Parameters.Add("@NAME", FBDBFunction.StringToDBParam(sc.Name & "%", True))
        End If
        If Not String.IsNullOrEmpty(sc.OrganizationName) Then
            ' OrganizationName is applied independently of Name, so both can narrow the same
            ' search.
            sql &= " and (AB_PRACTICE_NAME like @ORG_NAME or AB_COMPANY like @ORG_NAME)"
            cmd.Parameters.Add("@ORG_NAME", FBDBFunction.StringToDBParam(sc.OrganizationName & "%", True))
        End If
        If Not String.IsNullOrEmpty(sc.Postcode) Then
            sql &= " and AB_PCODE=@AB_PCODE"
            cmd.Parameters.Add("@AB_PCODE", FBDBFunction.StringToDBParam(sc.Postcode, True))
        End If
        If Not String.IsNullOrEmpty(sc.ServiceType) Then
            ' ServiceType is compared with AB_CATEGORY, while Speciality below is compared with
            ' AB_SPECIALTY.
            sql &= " and AB_CATEGORY=@AB_CATEGORY"
            cmd.Parameters.Add("@AB_CATEGORY", FBDBFunction.StringToDBParam(sc.ServiceType, True))
        End If
        If Not String.IsNullOrEmpty(sc.Speciality) Then
            sql &= " and AB_SPECIALTY=@AB_SPECIALTY"
            cmd.Parameters.Add("@AB_SPECIALTY", FBDBFunction.StringToDBParam(sc.Speciality, True))
        End If
        If Not String.IsNullOrEmpty(sc.State) Then
            sql &= " and AB_STATE=@AB_STATE"
            cmd.Parameters.Add("@AB_STATE", FBDBFunction.StringToDBParam(sc.State, True))
        End If

        cmd.CommandText = sql
        ' Results come back as AddBook objects with new and dirty flags cleared, and without the
        ' privacy filtering done by getSearch.
        Return GetCollection(cmd)
    End Function


    Public Shared Function MatchSMObject(ByVal obj As GPC.SMShared.SMObject) As AddBook
        If TypeOf (obj) Is SMPractice Then
            Return MatchSMPractice(CType(obj, SMPractice))
        ElseIf TypeOf (obj) Is SMPractioner Then
            Return MatchSMPPractitioner(CType(obj, SMPractioner))
        Else
            ' Objects of any other type cannot be matched, so Nothing is returned.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' match local Practice.
    ''' 
    ''' Note that only (1) Practice is returned,
    ''' if more than (1) match is found only (1) random record is returned
    ''' </summary>
    ''' <param name="p"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MatchSMPractice(ByVal p As GPC.SMShared.SMPractice) As AddBook
        Dim p1 As AddBook

        ' A source id match takes priority. The practice name is tried only when the source id is
        ' missing or finds no row.
        p1 = MatchByID(p)
        If p1 Is Nothing Then p1 = MatchByPracticeName(p)

        Return p1
    End Function

    ''' <summary>
    ''' match local Practitioner.
    ''' 
    ''' Note that only (1) Practitioner is returned,
    ''' if more than (1) match is found only (1) random record is returned
    ''' </summary>
    ''' <param name="p"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MatchSMPPractitioner(ByVal p As GPC.SMShared.SMPractioner) As AddBook
        Dim p1 As AddBook

        p1 = MatchByID(p)
        ' A source id match takes priority. The provider number is tried only when the source id
        ' is missing or finds no row.
        If p1 Is Nothing Then p1 = MatchByProviderNo(p)

        Return p1
    End Function


    ''' <summary>
    ''' Only the first row is read, so when several rows match, the result is whichever one the
    ''' database returns first. No row gives Nothing. Unlike getAddressBookById, this also clears
    ''' the new flag.
    ''' </summary>
    Private Shared Function GetSingle(ByVal cmd As FbCommand) As AddBook
        Dim drDataReader As IDataReader
        Dim l_obj_ab As AddBook = Nothing
        Dim dbHandler As IDBHandler

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            drDataReader = dbHandler.executeQry(cmd)

            If drDataReader.Read Then
                l_obj_ab = New AddBook(CInt(drDataReader("AB_ID")))
                setAddBook(drDataReader, l_obj_ab)
                l_obj_ab.clearDirty()
                l_obj_ab.clearNew()
            End If
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: GetSingle " + ex.Message)
            Throw New Exception("Could not retrieve address book!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        End Try
        Return l_obj_ab
    End Function
    ''' <summary>
    ''' Shared loader for the parameterised queries. Each row becomes an AddBook that is neither new
    ''' nor dirty, so saving an unchanged result does nothing.
    ''' </summary>
    Private Shared Function GetCollection(ByVal cmd As FbCommand) As List(Of AddBook)
        Dim l_obj_ab As AddBook
        Dim colAddBook As New List(Of AddBook)
        Dim reader As IDataReader
        Dim dbHandler As IDBHandler

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbHandler.executeQry(cmd)

            While reader.Read
                l_obj_ab = New AddBook(CInt(reader("AB_ID")))
                setAddBook(reader, l_obj_ab)
                l_obj_ab.clearDirty()
                l_obj_ab.clearNew()
                colAddBook.Add(l_obj_ab)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AddBookDbLayer Method: GetCollection " + ex.Message)
            Throw New Exception("Could not retrieve address book!")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
        End Try
        Return colAddBook
    End Function

    Public Shared Function MatchByID(ByVal p As GPC.SMShared.SMObject) As AddBook
        ' Without a source id there is nothing to match on, so Nothing is returned before any
        ' query runs.
        If p Is Nothing OrElse String.IsNullOrEmpty(p.SourceID) Then Return Nothing

        Dim cmd As New FbCommand("select * from ADDRESSBOOK where AB_SOURCE_ID = @AB_SOURCE_ID")
        cmd.Parameters.Add("@AB_SOURCE_ID", p.SourceID)

        Return GetSingle(cmd)
    End Function

    Public Shared Function MatchByPracticeName(ByVal p As SMPractice) As AddBook
        If p Is Nothing OrElse String.IsNullOrEmpty(p.PracticeName) Then Return Nothing

        Dim cmd As New FbCommand("select * from ADDRESSBOOK where AB_PRACTICE_NAME = @AB_PRACTICE_NAME")
        ' The name is upper-cased before an exact comparison, so only rows whose stored
        ' AB_PRACTICE_NAME is entirely upper case can match.
        cmd.Parameters.Add("@AB_PRACTICE_NAME", UCase(p.PracticeName))
        Return GetSingle(cmd)
    End Function

    Public Shared Function MatchByProviderNo(ByVal p As SMPractioner) As AddBook
        If p Is Nothing OrElse String.IsNullOrEmpty(p.ProviderNumber) Then Return Nothing

        Dim cmd As New FbCommand("select * from ADDRESSBOOK where AB_PROV_NO = @AB_PROV_NO")
        ' The provider number is upper-cased before an exact comparison, so a stored value
        ' containing lower-case letters is never found.
        cmd.Parameters.Add("@AB_PROV_NO", UCase(p.ProviderNumber))

        Return GetSingle(cmd)
    End Function

End Class
