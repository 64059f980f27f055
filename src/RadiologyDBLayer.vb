' Reads and writes radiology provider records in the RD_RADIOLOGY table, and describes that table
' to the search and report framework. Save builds a call to an insert or update stored procedure
' from a Radiology's properties. The lookup functions build SELECT text and pass it to
' GetSingleRow or GetCollection, which borrow a pooled database handler, map each row through
' PopulateObject and then release the handler. The ISearchableObject members list the table's
' columns as search fields, with a linked Radiology Request child list joined on the radiology ID.
' RadiologyFavorites keeps one shared Favorites set loaded from FavoriteDBlayer, and coordinates
' threads through a monitor on a shared lock object and a loading flag.
Imports HWSCommon.DBFunction
Imports HWSCommon
Imports SearchObject

Public Class RadiologyDBLayer
    Implements ISearchableObject

    ''' <summary>
    ''' A new record goes through the insert procedure, called with select so that the first column
    ''' of its result row can be read back as the new ID. An existing record goes through the update
    ''' procedure, which takes the ID in place of the Code and also takes Deleted. The argument
    ''' order must match the procedures: the insert gets 14 values (Code, Name through Website,
    ''' IsDefault) and the update gets 15 (ID, Name through Website, Deleted, IsDefault). The Code
    ''' is never sent on update, so Save cannot change it.
    ''' </summary>
    Public Shared Sub Save(ByVal rd As Radiology)

        Dim db As IDBHandler
        Dim reader As IDataReader
        Dim sql As String

        If rd.IsNew = True Then
            sql = "select * from RD_RADIOLOGY_INSERT("
            sql = sql & StringToDB(rd.Code) & ","
        Else
            sql = "execute procedure RD_RADIOLOGY_UPDATE("
            sql = sql & rd.ID & ","
        End If

        sql = sql & StringToDB(rd.Name) & ","
        sql = sql & StringToDB(rd.Address1) & ","
        sql = sql & StringToDB(rd.Address2) & ","
        sql = sql & StringToDB(rd.Suburb) & ","
        sql = sql & StringToDB(rd.State) & ","
        sql = sql & StringToDB(rd.PCode) & ","
        sql = sql & StringToDB(rd.Country) & ","
        sql = sql & StringToDB(rd.Phone1) & ","
        sql = sql & StringToDB(rd.Phone2) & ","
        sql = sql & StringToDB(rd.Fax) & ","
        sql = sql & StringToDB(rd.Email) & ","
        sql = sql & StringToDB(rd.Website) & ","

        ' Deleted is appended only on the update path; the insert argument list has no slot for
        ' it.
        If Not rd.IsNew Then
            sql = sql & BoolToDB(rd.Deleted) & ","
        End If

        sql = sql & BoolToDB(rd.IsDefault)
        sql = sql & ")"

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            If rd.IsNew Then
                reader = db.executeQry(sql)
                ' If the insert procedure returns no row, rd.ID keeps its previous value. IsNew is
                ' not cleared here, so a second Save on the same object would take the insert path
                ' again.
                If reader.Read Then
                    rd.ID = reader(0)
                End If
            Else
                db.executeCmd(sql)
            End If
            ' The handler goes back to the pool only after the command has finished. On failure
            ' the handler is released with the extra True argument, and the exception is rethrown
            ' to the caller.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' There is no where clause, so rows flagged as deleted are returned as well.
    ''' </summary>
    Public Shared Function GetAll() As Radiologys
        Dim strSQL As String

        strSQL = "select * from RD_RADIOLOGY "
        Return GetCollection(strSQL, New Radiologys)
    End Function

    ''' <summary>
    ''' Does a prefix match. The input is trimmed and % is appended unless the caller already
    ''' supplied a wildcard. For example, " Smi " becomes "Smi%" and matches "Smith Imaging". Input
    ''' that already contains % is used as given, untrimmed. An empty or blank name becomes "%",
    ''' which matches every row.
    ''' </summary>
    Public Shared Function GetByName(ByVal name As String) As Radiologys
        Dim strSQL As String
        If Trim(name).IndexOf("%") < 0 Then
            name = Trim(name) & "%"
        End If

        strSQL = "select * from RD_RADIOLOGY where RD_RADIOLOGY_NAME like " & StringToDB(name)
        Return GetCollection(strSQL, New Radiologys)
    End Function
    ''' <summary>
    ''' Uses the same wildcard rules as GetByName, applied to the code column: "AB" becomes "AB%",
    ''' so it can return several radiologies whose codes start with AB, not one exact code.
    ''' </summary>
    Public Shared Function GetByCode(ByVal code As String) As Radiologys
        Dim strSQL As String

        If Trim(code).IndexOf("%") < 0 Then
            code = Trim(code) & "%"
        End If

        strSQL = "select * from RD_RADIOLOGY where RD_RADIOLOGY_code like " & StringToDB(code)
        Return GetCollection(strSQL, New Radiologys)
    End Function

    ''' <summary>
    ''' Returns Nothing when no row has this ID, and also when the query fails, because GetSingleRow
    ''' traces the error instead of throwing it.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As Radiology
        Dim strSQL As String

        strSQL = "select * from RD_RADIOLOGY where RD_RADIOLOGY_ID=" & id
        Return GetSingleRow(strSQL)
    End Function

    ''' <summary>
    ''' Only the first row of the result is read; any further rows are ignored.
    ''' </summary>
    Private Shared Function GetSingleRow(ByVal sql As String) As Radiology
        Dim db As IDBHandler
        Dim reader As IDataReader
        Dim result As Radiology = Nothing

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = db.executeQry(sql)

            If reader.Read Then
                result = New Radiology
                PopulateObject(reader, result)
            End If
        Catch ex As Exception
            ' Errors are written to the trace switch only, so callers see Nothing rather than an
            ' exception.
            System.Diagnostics.Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "RadiologyDBLayer GetSingleRow  :" & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Rows are appended to the collection the caller passes in, or to a new one if that is
    ''' Nothing. If reading fails partway, the rows added so far are returned, and the error appears
    ''' only in the trace.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, ByVal items As Radiologys) As Radiologys

        Dim db As IDBHandler
        Dim reader As IDataReader
        Dim result As Radiology
        Dim myRads As Radiologys
        If items Is Nothing Then
            myRads = New Radiologys
        Else
            myRads = items
        End If
        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = db.executeQry(sql)

            While reader.Read
                result = New Radiology
                PopulateObject(reader, result)
                myRads.Add(result)
            End While
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "RadiologyDBLayer GetCollection  :" & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try
        Return myRads
    End Function


    ''' <summary>
    ''' BeginEdit and EndEdit bracket the property assignments. clearDirty and clearNew then run, so
    ''' a freshly loaded object counts as an unchanged, existing record, and a later Save on it
    ''' takes the update path.
    ''' </summary>
    Private Shared Sub PopulateObject(ByVal reader As IDataReader, ByVal obj As Radiology)

        obj.BeginEdit()

        ' The ID is read through the reader-and-column-name overload of DBToInt; the other columns
        ' are read through the reader's default indexer.
        obj.ID = DBToInt(reader, "RD_RADIOLOGY_ID")
        obj.Code = DBtoString(reader!RD_RADIOLOGY_CODE)
        obj.Name = DBtoString(reader!RD_RADIOLOGY_NAME)
        obj.Address1 = DBtoString(reader!RD_RADIOLOGY_ADDRESS1)
        obj.Address2 = DBtoString(reader!RD_RADIOLOGY_ADDRESS2)
        obj.Suburb = DBtoString(reader!RD_RADIOLOGY_SUBURB)
        obj.State = DBtoString(reader!RD_RADIOLOGY_STATE)
        obj.PCode = DBtoString(reader!RD_RADIOLOGY_PCODE)
        obj.Country = DBtoString(reader!RD_RADIOLOGY_COUNTRY)
        obj.Phone1 = DBtoString(reader!RD_RADIOLOGY_PHONE1)
        obj.Phone2 = DBtoString(reader!RD_RADIOLOGY_PHONE2)
        obj.Fax = DBtoString(reader!RD_RADIOLOGY_FAX)
        obj.Email = DBtoString(reader!RD_RADIOLOGY_EMAIL)
        obj.Website = DBtoString(reader!RD_RADIOLOGY_WEB)
        obj.Deleted = DBToBool(reader!RD_RADIOLOGY_DELETED)
        obj.IsDefault = DBToBool(reader!RD_RADIOLOGY_IS_DEFAULT)

        obj.clearDirty()
        obj.clearNew()
        obj.EndEdit()
    End Sub

    ''' <summary>
    ''' Declares one primary key field, the radiology ID, marked here as CHAR_FIELD.
    ''' GetMandatoryFields returns this same list.
    ''' </summary>
    Private Function getPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim myPks As New Fields()
        Dim theField As Field


        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_ID
        theField.DefaultHeaderName = ""
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_ID
        theField.XmlTableName = TableName

        myPks.Add(theField)
        Return myPks
    End Function

    ''' <summary>
    ''' Each column field uses the same name for the database and XML sides, and takes its table
    ''' from the TableName property. Deleted and IsDefault are BOOLEAN_FIELD; all the others are
    ''' CHAR_FIELD.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim myFields As New Fields()
        Dim theField As Field

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_CODE
        theField.DefaultHeaderName = "Code"
        theField.DisplayName = "Code"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_CODE
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_NAME
        theField.DefaultHeaderName = "Name"
        theField.DisplayName = "Name"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_NAME
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_ADDRESS1
        theField.DefaultHeaderName = "Address 1"
        theField.DisplayName = "Address 1"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_ADDRESS1
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_ADDRESS2
        theField.DefaultHeaderName = "Address 2"
        theField.DisplayName = "Address 2"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_ADDRESS2
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_SUBURB
        theField.DefaultHeaderName = "Suburb"
        theField.DisplayName = "Suburb"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_SUBURB
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_STATE
        theField.DefaultHeaderName = "State"
        theField.DisplayName = "State"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_STATE
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_PCODE
        theField.DefaultHeaderName = "PCode"
        theField.DisplayName = "PCode"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_PCODE
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_COUNTRY
        theField.DefaultHeaderName = "Country"
        theField.DisplayName = "Country"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_COUNTRY
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_PHONE1
        theField.DefaultHeaderName = "Phone 1"
        theField.DisplayName = "Phone 1"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_PHONE1
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_PHONE2
        theField.DefaultHeaderName = "Phone 2"
        theField.DisplayName = "Phone 2"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_PHONE2
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_FAX
        theField.DefaultHeaderName = "Fax"
        theField.DisplayName = "Fax"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_FAX
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_EMAIL
        theField.DefaultHeaderName = "Email"
        theField.DisplayName = "Email"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_EMAIL
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_WEB
        theField.DefaultHeaderName = "Website"
        theField.DisplayName = "Website"
        theField.FieldType = FieldType.CHAR_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_WEB
        theField.XmlTableName = TableName
        myFields.Add(theField)

        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_DELETED
        theField.DefaultHeaderName = "Deleted"
        theField.DisplayName = "Deleted"
        theField.FieldType = FieldType.BOOLEAN_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_DELETED
        theField.XmlTableName = TableName
        myFields.Add(theField)


        theField = New Field
        theField.DBFieldName = Radiology.DB_FIELD_IS_DEFAULT
        theField.DefaultHeaderName = "Default"
        theField.DisplayName = "Default"
        theField.FieldType = FieldType.BOOLEAN_FIELD
        theField.TableName = TableName
        theField.XmlName = Radiology.DB_FIELD_IS_DEFAULT
        theField.XmlTableName = TableName
        myFields.Add(theField)


        ' When getChildren is False, only the radiology's own columns are returned, without the
        ' linked request list.
        If getChildren Then

            theField = New Field
            theField.DBFieldName = ""
            theField.DefaultHeaderName = ""
            theField.DisplayName = "Radiology Request"
            theField.FieldType = FieldType.SEARCHABLE_COLLECTION_FIELD
            theField.SubItemType = SubItemType.LinkedSearchList
            theField.TableName = RadiologyRequest.TABLE_NAME
            theField.RelationName = RadiologyRequest.TABLE_NAME
            theField.XmlName = RadiologyRequest.TABLE_NAME
            theField.XmlTableName = TableName
            ' The child list joins this table's radiology ID to the radiology ID column of
            ' RadiologyRequest, pairing the two arrays position by position.
            theField.MyJoinFields = New String() {Radiology.DB_FIELD_ID}
            theField.RelJoinFields = New String() {RadiologyRequest.DB_FIELD_RADIOLOGY_ID}
            ' The nested searchable object supplies the request table's own field definitions to
            ' the framework.
            theField.SearchableObject = New RadiologyRequest().getSearchableObject(GetType(RadiologyRequest))
            myFields.Add(theField)
        End If

        Return myFields
    End Function

    ''' <summary>
    ''' Every searchable field is also selectable, and the getChildren switch is passed through
    ''' unchanged.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Building the data set is delegated entirely to DataSetCreator, which is driven by the
    ''' report's settings.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim myDSC As New DataSetCreator
        Return myDSC.GetDataSet(rpt)
    End Function


    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Radiology"
        End Get
    End Property

    ''' <summary>
    ''' This name is used in the field definitions and in getWhereCond, and it must match the table
    ''' named in the SQL of the query methods.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "RD_RADIOLOGY"
        End Get
    End Property

    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Return Me.getPkFields
    End Function

    ''' <summary>
    ''' The where condition comes from DataSetCreator, using the report and this table name.
    ''' </summary>
    Private Function getWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim myDSC As New DataSetCreator
        Return myDSC.getWhereCond(rpt, Me.TableName)
    End Function

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Radiology)
        End Get
    End Property
End Class


''' <summary>
''' Holds one lazily created instance. The favorites themselves live in shared fields, so every
''' caller reads the same set.
''' </summary>
Public Class RadiologyFavorites
    Private Shared mFavs As Favorites
    Private Shared myInstance As RadiologyFavorites
    ''' <summary>
    ''' True while a load is in progress; threads that find it set wait on mLock until it clears.
    ''' </summary>
    Private Shared mLoading As Boolean
    ''' <summary>
    ''' The string serves only as the monitor object for Enter, Wait, PulseAll and Exit.
    ''' </summary>
    Private Shared mLock As String = "LOCK"
    ''' <summary>
    ''' Starts True so that the first construction loads. AsyncReload sets it True again, and the
    ''' end of every loadFavourites call clears it.
    ''' </summary>
    Private Shared mDirty As Boolean = True


    ''' <summary>
    ''' The first load runs synchronously on whichever thread first asks for the instance.
    ''' </summary>
    Private Sub New()
        If mDirty Then
            loadFavourites()
        End If
    End Sub

    ''' <summary>
    ''' The first caller sets mLoading and then releases the lock while it fetches, so other callers
    ''' can enter and wait instead of blocking on the lock. A caller that finds a load already
    ''' running waits until mLoading clears and returns without loading again. Exceptions from the
    ''' fetch are caught and dropped, so mFavs keeps its previous value.
    ''' </summary>
    Private Shared Sub loadFavourites()

        System.Threading.Monitor.Enter(mLock)
        Dim lockWasTaken As Boolean = True
        Try
            If mLoading Then
                While (mLoading)
                    System.Threading.Monitor.Wait(mLock, System.Threading.Timeout.Infinite, True)
                End While
                ' Returning inside Try still runs Finally, which resets the flags and wakes any
                ' other waiters.
                Return
            Else
                mLoading = True
                System.Threading.Monitor.PulseAll(mLock)
                ' The flag is cleared before Exit so that Finally knows it must re-acquire the
                ' lock if the fetch throws.
                lockWasTaken = False
                System.Threading.Monitor.Exit(mLock)
                mFavs = FavoriteDBlayer.getRadiologyFavoritebyStaffCode()
                System.Threading.Monitor.Enter(mLock)
                lockWasTaken = True
                mLoading = False
            End If

        Catch ex As Exception
        Finally
            ' Finally always ends holding the lock, clears both flags and pulses every waiter
            ' before exiting.
            If Not lockWasTaken Then
                System.Threading.Monitor.Enter(mLock)
                lockWasTaken = True
            End If
            mLoading = False
            mDirty = False
            If lockWasTaken Then
                System.Threading.Monitor.PulseAll(mLock)
                System.Threading.Monitor.Exit(mLock)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the instance on first use, which may load synchronously. It then blocks while any
    ''' load is in progress, for example one started by AsyncReload, so Fav is not read while a load
    ''' is running.
    ''' </summary>
    Public Shared Function getInstance() As RadiologyFavorites
        If myInstance Is Nothing Then
            myInstance = New RadiologyFavorites()
        End If

        System.Threading.Monitor.Enter(mLock)

        Try
            If mLoading Then
                While (mLoading)
                    System.Threading.Monitor.Wait(mLock, System.Threading.Timeout.Infinite, True)
                End While
            End If
        Catch ex As Exception
        Finally
            System.Threading.Monitor.PulseAll(mLock)
            System.Threading.Monitor.Exit(mLock)
        End Try
        Return myInstance
    End Function

    ''' <summary>
    ''' Marks the favorites dirty and starts the load on a low-priority background thread, then
    ''' returns at once. Later getInstance calls wait while that load is running.
    ''' </summary>
    Public Shared Sub AsyncReload()
        mDirty = True
        Dim x As New System.Threading.Thread(AddressOf loadFavourites)
        x.Name = "Load radiology favorites"
        x.IsBackground = True
        x.Priority = System.Threading.ThreadPriority.Lowest
        x.Start()
    End Sub

    ''' <summary>
    ''' Returns the shared set, which is Nothing until a load has succeeded.
    ''' </summary>
    Public ReadOnly Property Fav() As Favorites
        Get
            Return mFavs
        End Get
    End Property
End Class
