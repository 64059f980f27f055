' Loads, saves and deletes rows of the PRACTICE table through pooled database handlers, and
' describes that table's columns to the search and report layer. Each shared read method builds a
' SQL string, takes a handler from DBPoolHandlerFactory and reads rows. Each row goes to
' setPractice, which copies the columns into a Practice whose id the caller has already set, and
' clearDirty then marks the freshly loaded object as unchanged. On failure, the original message
' goes only to the trace output, a new exception with a fixed message is thrown, and the Finally
' block returns the handler to the pool. The default practice comes from a Practice2.xml file
' instead of the database whenever that file exists, and the instance members implement
' ISearchableObject without being used by the loading code.
Imports HWSCommon.ErrorHandler
Imports HWSCommon
Imports System.Xml
Imports System.Xml.Serialization
Imports SearchObject

''' <summary>
''' Data access happens only through the Shared methods. An instance is needed only where a caller
''' wants the ISearchableObject description of PRACTICE.
''' </summary>
Public Class PracticeFactory
    Implements ISearchableObject

    ''' <summary>
    ''' Get default practice
    ''' </summary>
    ''' <returns>Practice object</returns>
    Public Shared Function getDefaultPractice() As Practice


        ' When the file is present it takes precedence: the default practice is whatever
        ' Practice2.xml holds, and the practice_default flag in the table is not consulted at all.
        If IO.File.Exists(MdlCommon.GetPath(MdlCommon.Paths.ERPath) & "\Practice2.xml") Then
            ' Create an instance of the XmlSerializer class   and specify the type of object to be deserialized.
            Dim oXmlSerializer As New XmlSerializer(GetType(Practice))

            '' To read the file, create a FileStream.
            Dim oFileStream As IO.FileStream = MdlCommon.GetFilestream(MdlCommon.GetPath(MdlCommon.Paths.ERPath) + "\Practice2.xml", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 0, 0, False, False)
            '' Call the Deserialize method and cast to the object type.
            Dim oObject As Object
            ' A Deserialize failure is not caught here, so it reaches the caller as the
            ' serializer's own exception rather than the fixed "Could not get default practice"
            ' message used by the database branch.
            Try
                oObject = oXmlSerializer.Deserialize(oFileStream)
            Finally
                ' Finally closes the stream even when Deserialize throws, so a malformed file does
                ' not leave the file handle open.
                oFileStream.Close()
            End Try

            Return CType(oObject, Practice)
        Else

            ' The flag is compared with the quoted literal '1', the same test getDefaultPracticeDT
            ' and getDefPracticeProfile use.
            Dim sql As String = "select * from practice where practice_default = '1'"
            Dim reader As IDataReader
            Dim dbhandle As IDBHandler
            Dim prac As Practice
            Try

                dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
                reader = dbhandle.executeQry(sql)

                ' Each row replaces prac, so with several rows flagged default the last one read
                ' is returned. With no rows, prac stays Nothing and Nothing is returned.
                While reader.Read()
                    prac = New Practice
                    ' setPractice never sets the id, so it is taken from practice_id here before
                    ' the remaining columns are copied.
                    prac.setId(CType(reader.Item("practice_id"), Int32))
                    setPractice(reader, prac)
                    ' Clearing the dirty flag after loading means savePractice, which only updates
                    ' dirty objects, will skip this practice until one of its values is changed.
                    prac.clearDirty()
                End While

            Catch eX As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
                ' eX.Message is written to the trace only when the TraceBS switch is enabled; the
                ' caller sees only the fixed message below and not the original exception.
                Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getDefaultPractice " & eX.Message)
                Throw New Exception("Could not get default practice! (PracticeFactory)")
            Finally
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            End Try

            Return prac
        End If

    End Function

    ''' <summary>
    ''' Runs the same default-practice query as getDefaultPractice but returns every matching row as
    ''' a DataTable, never reading Practice2.xml and never building Practice objects.
    ''' </summary>
    Public Shared Function getDefaultPracticeDT() As DataTable

        Dim sql As String = "select * from practice where practice_default = '1'"
        Dim data As DataTable
        Dim dbhandle As IDBHandler

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            data = dbhandle.getDataTable(sql)

            ' Returning inside Try still runs Finally, so the handler is released before the
            ' caller receives the table.
            Return data


        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getDefaultPractice " & eX.Message)
            Throw New Exception("Could not get default practice! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

    End Function

    ''' <summary>
    ''' Finds the practice of the staff member whose STAFF_PROVIDER_NO equals num. It joins PRACTICE
    ''' to STAFF on STAFF_PRACTICE_ID and keeps only practices whose PRACTICE_MINOR_ID is not null.
    ''' </summary>
    Public Shared Function GetPracticeByProviderNum(ByVal num As String) As Practice
        ' Single quotes in num are doubled before it is embedded, so an input of 12'3 becomes the
        ' literal '12''3' and cannot end the string early.
        Dim sql As String = "select PRACTICE.* from PRACTICE, STAFF where PRACTICE.PRACTICE_ID = STAFF.STAFF_PRACTICE_ID and STAFF.STAFF_PROVIDER_NO = '" & Replace(num, "'", "''") & "' and PRACTICE_MINOR_ID is not null"
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim prac As Practice = Nothing
        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)


            ' If several staff rows share the number, the practice read last wins. No match
            ' returns Nothing because prac starts as Nothing.
            While reader.Read()
                prac = New Practice
                prac.setId(CType(reader.Item("PRACTICE_ID"), Int32))
                setPractice(reader, prac)
                prac.clearDirty()
            End While


        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getPracticebyid " & eX.Message)
            Throw New Exception("Could not get practice by ID! (PracticeFactory)")

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return prac
    End Function
    ''' <summary>
    ''' Returns the practice with this id, or Nothing when no row matches.
    ''' </summary>
    Public Shared Function getPracticeById(ByVal id As Int32) As Practice


        ' id is an Int32, so the concatenated text can only be digits with an optional minus sign;
        ' for example, 42 gives "practice_id =42".
        Dim sql As String = "select * from practice where practice_id =" & id
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim prac As Practice
        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            While reader.Read()
                prac = New Practice
                ' The id is taken from the argument rather than the column; the WHERE clause
                ' guarantees the two are equal.
                prac.setId(id)
                setPractice(reader, prac)
                prac.clearDirty()
            End While

        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getPracticebyid " & eX.Message)
            Throw New Exception("Could not get practice by ID! (PracticeFactory)")

        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return prac
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object, which is Nothing on success. Unlike
    ''' the read methods, its Catch writes nothing to the trace.
    ''' </summary>
    Public Shared Function deletePracticeById(ByVal id As Int32)


        Dim sql As String = "delete from practice where practice_id =" & id
        Dim dbhandle As IDBHandler

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' executeCmd is used because a delete returns no rows; whether any row matched the id
            ' is not reported to the caller.
            dbhandle.executeCmd(sql)

            Return Nothing
        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Throw New Exception("Could not get delete practice! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

    End Function

    ''' <summary>
    ''' Returns a Collection of every practice whose name matches, which is empty when none match.
    ''' </summary>
    Public Shared Function getPracticeByName(ByVal name As String, Optional ByVal vLike As Boolean = False) As Collection

        Dim sql As String
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim p As Practice

        Dim practcoll As New Collection

        ' The vLike argument is overwritten: the search uses LIKE whenever name contains "%". So
        ' "Smi%" gives a LIKE query and "Smith" an equality query, whatever the caller passed, and
        ' a Nothing name throws here before the Try.
        vLike = Not (name.IndexOf("%") = -1)

        If vLike Then
            sql = "select * from practice where practice_name like " & DBFunction.StringToDB(name, False, True, True)
        Else
            sql = "select * from practice where practice_name=" & DBFunction.StringToDB(name, False, True, True)
        End If

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            While reader.Read()
                p = New Practice
                p.setId(CType(reader.Item("practice_id"), Int32))
                setPractice(reader, p)
                p.clearDirty()
                ' A Visual Basic Collection is one-based, so the first practice found is
                ' practcoll(1), unlike the zero-based ArrayList methods below.
                practcoll.Add(p)
            End While

        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getPracticebyname " & eX.Message)
            Throw New Exception("Could not get practice by name! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return practcoll

    End Function

    ''' <summary>
    ''' Loads every row of PRACTICE with no WHERE clause, so rows whose PRACTICE_IS_DELETED is set
    ''' are included too.
    ''' </summary>
    Public Shared Function getAllPractice() As Collection

        Dim sql As String
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim p As Practice

        Dim practcoll As New Collection


        sql = "select * from practice"

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            While reader.Read()
                p = New Practice
                p.setId(CType(reader.Item("practice_id"), Int32))
                setPractice(reader, p)
                p.clearDirty()
                practcoll.Add(p)
            End While


        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getallpractice " & eX.Message)
            Throw New Exception("Could not get all practice profiles! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return practcoll

    End Function
    ''' <summary>
    ''' Returns the default practice plus every practice referenced by the StaffFactory staff query,
    ''' ordered by PRACTICE_NAME, as a zero-based ArrayList.
    ''' </summary>
    Public Shared Function getAllPracticeWithDoctor() As ArrayList
        Dim sql As String
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim p As Practice
        Dim practIDs As String = StaffFactory.getAllBillableNotDeletedStaffDetailCollSql
        Dim practcoll As New ArrayList
        ' Every "*" in the staff query text is replaced by staff_practice_id, so a query that
        ' selects * becomes a one-column subquery usable inside the IN list below.
        practIDs = practIDs.Replace("*", "staff_practice_id")

        ' The OR keeps the default practice in the result even when no listed staff member belongs
        ' to it. A practice meeting both conditions still appears once, since this is a single
        ' select over PRACTICE.
        sql = "select * from practice where PRACTICE_ID in (" & practIDs & ") or PRACTICE_DEFAULT = '1' order by PRACTICE_NAME"

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            While reader.Read()
                p = New Practice
                p.setId(CType(reader.Item("practice_id"), Int32))
                setPractice(reader, p)
                p.clearDirty()
                practcoll.Add(p)
            End While


        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getallpractice " & eX.Message)
            Throw New Exception("Could not get all practice profiles! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return practcoll

    End Function
    ''' <summary>
    ''' Returns practices that have a PRACTICE_MINOR_ID or the default flag, in whatever order the
    ''' database gives, since there is no ORDER BY.
    ''' </summary>
    Public Shared Function getAllPracticeWithMinorId() As ArrayList

        Dim sql As String
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim p As Practice

        Dim practcoll As New ArrayList


        sql = "select * from practice where PRACTICE_MINOR_ID is not null or PRACTICE_DEFAULT = '1' "

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            While reader.Read()
                p = New Practice
                p.setId(CType(reader.Item("practice_id"), Int32))
                setPractice(reader, p)
                p.clearDirty()
                practcoll.Add(p)
            End While


        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getallpractice " & eX.Message)
            Throw New Exception("Could not get all practice profiles! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return practcoll

    End Function

    ''' <summary>
    ''' Matches on practice_ABN in the same way getPracticeByName matches on the name. A "%"
    ''' anywhere in ABN switches the query to LIKE regardless of vLike, and a Nothing ABN throws
    ''' before the Try.
    ''' </summary>
    Public Shared Function getPracticeByABN(ByVal ABN As String, Optional ByVal vLike As Boolean = False) As Collection

        Dim sql As String
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim p As Practice

        Dim practcoll As New Collection

        vLike = Not (ABN.IndexOf("%") = -1)

        If vLike Then
            sql = "select * from practice where practice_ABN like " & DBFunction.StringToDB(ABN, False, True, True)
        Else
            sql = "select * from practice where practice_ABN=" & DBFunction.StringToDB(ABN, False, True, True)
        End If

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            While reader.Read()
                p = New Practice
                p.setId(CType(reader.Item("practice_id"), Int32))
                setPractice(reader, p)
                p.clearDirty()
                practcoll.Add(p)
            End While

        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getpracticeabn " & eX.Message)
            Throw New Exception("Could not get practice by ABN! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return practcoll

    End Function


    ''' <summary>
    ''' Inserts a new practice or updates a dirty one. A Nothing argument, or an existing practice
    ''' that is not dirty, does no database work, and being declared without a return type, it
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function savePractice(ByVal prac As Practice)

        If prac Is Nothing Then Exit Function

        If prac.IsNew Then

            ' PRACTICE_INSERT is used in a select so that it can hand back the new key as a row.
            ' Values are passed by position, so this order must match the procedure's parameter
            ' list exactly.
            Dim sql1 As String = "select * from PRACTICE_INSERT("
            sql1 &= DBFunction.StringToDB(prac.ABN, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.Name, True, False, True) & ","
            sql1 &= DBFunction.StringToDB(prac.Manager, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.address.addr1, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.address.addr2, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.address.suburb, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.address.state, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.address.pCode, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.address.country, True, True, True) & ","

            sql1 &= DBFunction.StringToDB(prac.Phone1, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.Phone2, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.Fax, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.Email, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.Web, True, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.LSPN, True, True, True) & ","
            ' isDefault is written as text through StringToDB, the same form in which setPractice
            ' reads practice_default back.
            sql1 &= DBFunction.StringToDB(prac.isDefault, False, True, True) & ","
            sql1 &= DBFunction.BoolToDB(prac.IsRRAMGreaterThan2) & ","
            sql1 &= DBFunction.StringToDB(prac.MinorID, False, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.PKIEmail, False, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.HPIO, False, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.PractiveType, False, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.PractiveTypeService, False, True, True) & ","
            sql1 &= DBFunction.StringToDB(prac.PractiveTypeServiceUnit, False, True, True) & ","
            ' ResponsibleStaffID is written through FBDBFunction.IntNullToDB, the counterpart of
            ' the FBDBFunction.DBToNullInt call that reads it in setPractice.
            sql1 &= FBDBFunction.IntNullToDB(prac.ResponsibleStaffID)

            sql1 &= ")"

            Dim reader1 As IDataReader
            Dim dbhandle1 As IDBHandler

            Try

                dbhandle1 = DBPoolHandlerFactory.GetInstance.getNewHandler
                reader1 = dbhandle1.executeQry(sql1)
                ' If the procedure returns no row, the object keeps its previous id and stays new
                ' and dirty, so a later save will try the insert again.
                If reader1.Read Then
                    prac.setId(reader1.GetInt32(0))
                    ' clearNew must run so the next save of this object takes the update branch
                    ' instead of inserting a second row.
                    prac.clearNew()
                    prac.clearDirty()
                End If
            Catch eX As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle1, False)
                Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: save " & eX.Message)
                Throw New Exception("Could not save new practice! (PracticeFactory)")
            Finally
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle1, False)
            End Try

        ElseIf prac.isDirty Then

            ' The update passes ID first and, unlike the insert, also isDeleted and CreateDate, so
            ' its argument list differs from PRACTICE_INSERT in both length and positions.
            Dim sql As String = "execute procedure PRACTICE_UPDATE("
            sql &= prac.ID & ","
            sql &= DBFunction.StringToDB(prac.ABN, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.Name, True, False, True) & ","
            sql &= DBFunction.StringToDB(prac.Manager, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.address.addr1, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.address.addr2, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.address.suburb, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.address.state, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.address.pCode, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.address.country, True, True, True) & ","

            sql &= DBFunction.StringToDB(prac.Phone1, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.Phone2, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.Fax, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.Email, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.Web, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.LSPN, True, True, True) & ","
            sql &= DBFunction.StringToDB(prac.isDefault, False, True, True) & ","
            sql &= DBFunction.BoolToDB(prac.IsRRAMGreaterThan2) & ","
            sql &= DBFunction.BoolToDB(prac.isDeleted) & ","
            sql &= DBFunction.DateToDB(prac.CreateDate) & ","
            sql &= DBFunction.StringToDB(prac.MinorID, False, True, True) & ","
            sql &= DBFunction.StringToDB(prac.PKIEmail, False, True, True) & ","
            sql &= DBFunction.StringToDB(prac.HPIO, False, True, True) & ","
            sql &= DBFunction.StringToDB(prac.PractiveType, False, True, True) & ","
            sql &= DBFunction.StringToDB(prac.PractiveTypeService, False, True, True) & ","
            sql &= DBFunction.StringToDB(prac.PractiveTypeServiceUnit, False, True, True) & ","
            sql &= FBDBFunction.IntNullToDB(prac.ResponsibleStaffID)
            sql &= ")"

            Dim dbhandle As IDBHandler
            Try

                dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
                ' executeCmd returns no rows, so nothing from PRACTICE_UPDATE is read back into
                ' prac.
                dbhandle.executeCmd(sql)

            Catch eX As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
                Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: save " & eX.Message)
                Throw New Exception("Could not update practice profile! (PracticeFactory)")
            Finally
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            End Try

            ' Reached only when executeCmd succeeded, because the Catch rethrows. A failed update
            ' leaves the object dirty so that it can be saved again.
            prac.clearDirty()

        End If
    End Function

    ''' <summary>
    ''' Copies every column except the id from the reader's current row into p, replacing p.address
    ''' with a new Address. The row must contain all these columns, so only queries that select * or
    ''' PRACTICE.* can use it.
    ''' </summary>
    Private Shared Sub setPractice(ByVal reader As IDataReader, ByVal p As Practice)

        ' ToString runs before DBtoString, so a database NULL arrives there as an empty string,
        ' since DBNull.ToString returns "".
        p.ABN = DBFunction.DBtoString(reader.Item("practice_ABN").ToString)
        p.Name = DBFunction.DBtoString(reader.Item("practice_name").ToString)
        p.Manager = DBFunction.DBtoString(reader.Item("practice_manager").ToString)

        p.address = New Address
        p.address.addr1 = DBFunction.DBtoString(reader.Item("practice_address1").ToString)
        p.address.addr2 = DBFunction.DBtoString(reader.Item("practice_address2").ToString)
        p.address.suburb = DBFunction.DBtoString(reader.Item("practice_suburb").ToString)
        p.address.state = DBFunction.DBtoString(reader.Item("practice_state").ToString)
        p.address.pCode = DBFunction.DBtoString(reader.Item("practice_pcode").ToString)
        p.address.country = DBFunction.DBtoString(reader.Item("practice_country").ToString)

        p.Phone1 = DBFunction.DBtoString(reader.Item("practice_phone1").ToString)
        p.Phone2 = DBFunction.DBtoString(reader.Item("practice_phone2").ToString)
        p.Fax = DBFunction.DBtoString(reader.Item("practice_fax").ToString)
        p.Email = DBFunction.DBtoString(reader.Item("practice_email").ToString)
        p.Web = DBFunction.DBtoString(reader.Item("practice_web").ToString)
        p.LSPN = DBFunction.DBtoString(reader.Item("practice_LSPN").ToString)
        p.isDefault = DBFunction.DBtoString(reader.Item("practice_default").ToString)
        p.MinorID = DBFunction.DBtoString(reader.Item("PRACTICE_MINOR_ID").ToString)
        p.PKIEmail = DBFunction.DBtoString(reader.Item("PRACTICE_PKI_EMAIL").ToString)
        p.HPIO = DBFunction.DBtoString(reader.Item("PRACTICE_HPIO").ToString)
        p.PractiveType = DBFunction.DBtoString(reader.Item("PRACTICE_TYPE").ToString)
        p.PractiveTypeService = DBFunction.DBtoString(reader.Item("PRACTICE_TYPE_SERVICE").ToString)
        p.PractiveTypeServiceUnit = DBFunction.DBtoString(reader.Item("PRACTICE_TYPE_SERVICE_UNIT").ToString)
        ' This column and the three after it skip ToString. Their converters receive the reader or
        ' the raw value instead of a string.
        p.ResponsibleStaffID = FBDBFunction.DBToNullInt(reader, "RESPONSIBLE_OFFICER_STAFF_ID")
        p.IsRRAMGreaterThan2 = DBFunction.DBToBool(reader.Item("PRACTICE_RRAMGREATER2"))
        p.isDeleted = DBFunction.DBToBool(reader.Item("PRACTICE_IS_DELETED"))
        p.CreateDate = DBFunction.DBToDate(reader.Item("PRACTICE_CREATE_DATE"))
    End Sub

    ''' <summary>
    ''' Unlike getDefaultPractice, this returns the first default row rather than the last, and
    ''' never reads Practice2.xml.
    ''' </summary>
    Public Shared Function getDefPracticeProfile() As Practice
        Dim sql As String
        Dim reader As IDataReader
        Dim dbhandle As IDBHandler
        Dim i As Integer = 0
        Dim prac As Practice

        sql = "SELECT * FROM PRACTICE  where practice_default = '1'"

        Try

            dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandle.executeQry(sql)

            ' VB's And does not short-circuit, so Read is still called once more after the first
            ' row before i < 1 ends the loop. With no rows, prac stays Nothing.
            While reader.Read() And i < 1
                prac = New Practice
                prac.setId(CType(reader.Item("practice_id"), Int32))
                setPractice(reader, prac)
                prac.clearDirty()
                i += 1
            End While

        Catch eX As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeFactory Method: getdefpracticeprofile " & eX.Message)
            Throw New Exception("Could not get default practice profile! (PracticeFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
        End Try

        Return prac

    End Function


    ''' <summary>
    ''' Returns the HPIO of the staff member's practice from the database when PracticeID is
    ''' positive. For zero or negative values, no query runs and mvar_practice supplies the value.
    ''' </summary>
    Public Shared Function GetHPIO(ByVal staff As StaffDetails) As String
        If staff.PracticeID > 0 Then
            Dim sql As String = "select PRACTICE_HPIO from PRACTICE where PRACTICE_ID = " & CInt(staff.PracticeID)

            Dim reader As IDataReader
            Dim dbhandle As IDBHandler

            Dim vHPIO As String = Nothing
            Try
                dbhandle = DBPoolHandlerFactory.GetInstance.getNewHandler
                reader = dbhandle.executeQry(sql)
                ' A missing row leaves vHPIO as Nothing, while a NULL column becomes an empty
                ' string through ToString.
                If reader.Read Then
                    vHPIO = reader.Item(0).ToString
                End If
            Catch ex As Exception

            Finally
                ' The empty Catch means a query failure also returns Nothing, the same as a
                ' missing row, and the handler is still released here.
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandle, False)
            End Try

            Return vHPIO
        Else
            ' This branch reads HPIO from mvar_practice, which therefore must not be Nothing when
            ' PracticeID is not positive.
            Return mvar_practice.HPIO
        End If
    End Function

#Region "Implements Interface ISearchableObject"
    ''' <summary>
    ''' The same fixed label is returned by every instance.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Practice"
        End Get
    End Property


    ''' <summary>
    ''' A new DataSetCreator is created on each call, and only rpt is passed to it; nothing from
    ''' this object is used.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.getDataSet
        Dim ds As New DataSetCreator
        Return ds.getDataSet(rpt)
    End Function



    ''' <summary>
    ''' The mandatory fields are exactly the primary-key fields, so adding a key field to
    ''' GetPkFields also makes it mandatory.
    ''' </summary>
    Public Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function


    ''' <summary>
    ''' Describes the single key column PRACTICE_ID, typed IsString with an empty DisplayName, in a
    ''' new Fields list on each call.
    ''' </summary>
    Public Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim flds As New Fields
        Dim fld As Field

        fld = New Field
        fld.DBFieldName = "PRACTICE_ID"
        fld.DefaultHeaderName = "Practice ID"
        fld.DisplayName = ""
        fld.FieldType = FieldType.IsString
        ' Both table names come from the TableName property, so "PRACTICE" is written in one place
        ' for all field definitions.
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_ID"
        fld.XmlTableName = TableName

        flds.Add(fld)

        Return flds

    End Function

    Public ReadOnly Property TableName() As String Implements ISearchableObject.TableName
        Get
            Return "PRACTICE"
        End Get
    End Property


    ''' <summary>
    ''' Builds 15 field descriptions: 14 of type IsString and PRACTICE_DEFAULT as IsBool.
    ''' PRACTICE_STATE is not among them, and XmlName is set separately from DBFieldName, differing
    ''' for the two address fields, so renaming a column means editing both.
    ''' </summary>
    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim flds As New Fields
        Dim fld As Field

        fld = New Field
        fld.DBFieldName = "PRACTICE_ABN"
        fld.DefaultHeaderName = "ABN"
        fld.DisplayName = "ABN"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_ABN"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_NAME"
        fld.DefaultHeaderName = "Name"
        fld.DisplayName = "Name"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_NAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_MANAGER"
        fld.DefaultHeaderName = "Manager"
        fld.DisplayName = "Manager"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_MANAGER"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_ADDRESS1"
        fld.DefaultHeaderName = "Address1"
        fld.DisplayName = "Address 1"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICEADDRESS1"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_ADDRESS2"
        fld.DefaultHeaderName = "Address2"
        fld.DisplayName = "Address 2"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICEADDRESS2"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_SUBURB"
        fld.DefaultHeaderName = "Suburb"
        fld.DisplayName = "Suburb"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_SUBURB"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_PCODE"
        fld.DefaultHeaderName = "Post Code"
        fld.DisplayName = "Post Code"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_PCODE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_COUNTRY"
        fld.DefaultHeaderName = "Countru"
        fld.DisplayName = "Country"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_COUNTRY"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_PHONE1"
        fld.DefaultHeaderName = "Phone"
        fld.DisplayName = "Phone"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRATICE_PHONE1"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_PHONE2"
        fld.DefaultHeaderName = "Phone 2"
        fld.DisplayName = "Phone 2"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_PHONE2"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_FAX"
        fld.DefaultHeaderName = "Fax"
        fld.DisplayName = "Fax"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_FAX"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_EMAIL"
        fld.DefaultHeaderName = "Email"
        fld.DisplayName = "Email"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_EMAIL"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_WEB"
        fld.DefaultHeaderName = "Web"
        fld.DisplayName = "Web"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_WEB"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PRACTICE_LSPN"
        fld.DefaultHeaderName = "LSPN"
        fld.DisplayName = "WLSPN"
        fld.FieldType = FieldType.IsString
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_LSPN"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        ' This is the only IsBool field, while the loaders above filter the same column by
        ' comparing it with the text '1'.
        fld.DBFieldName = "PRACTICE_DEFAULT"
        fld.DefaultHeaderName = "Default"
        fld.DisplayName = "Default"
        fld.FieldType = FieldType.IsBool
        fld.TableName = TableName
        fld.XmlName = "PRACTICE_DEFAULT"
        fld.XmlTableName = TableName
        flds.Add(fld)


        Return flds
    End Function

    ''' <summary>
    ''' The selectable fields are the same list as the searchable ones, rebuilt on every call, so a
    ''' field added above becomes selectable too.
    ''' </summary>
    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function


    ''' <summary>
    ''' The where clause is built by DataSetCreator from the report and this object's TableName,
    ''' "PRACTICE".
    ''' </summary>
    Public Function GetWhereCond(ByVal rpt As Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim ds As New DataSetCreator
        Return ds.getWhereCond(rpt, Me.TableName)
    End Function


    ''' <summary>
    ''' Returns the Practice type rather than this factory's type.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Practice)
        End Get
    End Property
#End Region

End Class
