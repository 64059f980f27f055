' Loads and saves Pathology records in the PD_PATHOLOGY table and describes that table to the
' search framework. Each Shared lookup takes a pooled handler, runs one SQL query, turns every row
' into a Pathology through setPathology, clears the object's dirty flag and gives the handler back
' in Finally. savePathology reads the object's own new and dirty flags to choose between an insert
' procedure and an update procedure, then resets those flags. The instance members implement
' SearchObject.ISearchableObject: they list the table's key and searchable columns and a child
' link to PD_REQUEST, and hand report building to DataSetCreator.
Imports HWSCommon

Public Class PathologyFactory

    Implements SearchObject.ISearchableObject
    ''' <summary>
    ''' Returns the last row read for this ID, or Nothing when no row matches, because pathology is
    ''' only assigned inside the loop. The ID is copied from the argument rather than read from the
    ''' row.
    ''' </summary>
    Public Shared Function getPathologyById(ByVal id As Integer) As Pathology
        Dim ds As IDBHandler
        Dim sql As String = "select * from PD_PATHOLOGY where PD_PATHOLOGY_ID =" & id
        Dim pathology As Pathology
        Try
            ds = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = ds.executeQry(sql)
            While reader.Read
                pathology = New Pathology()
                pathology.setId(id)
                setPathology(reader, pathology)
                pathology.clearDirty()
            End While
        Catch ex As Exception
            ' On failure the handler goes back to the pool and the original error is replaced by
            ' one with a fixed message. The original message reaches only the trace, and only when
            ' ErrorHandler.TraceBS is enabled.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: getPathologybyid " & ex.Message)
            Throw New Exception("Could not get Pathology by ID! (PathologyFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)

        End Try
        Return pathology
    End Function
    ''' <summary>
    ''' Overload of the same name that matches on PD_PATHOLOGY_CODE. If several rows share a code,
    ''' the last one read is returned, and Nothing if none match. Deleted rows are not filtered out.
    ''' </summary>
    Public Shared Function getPathologyById(ByVal code As String) As Pathology
        Dim ds As IDBHandler
        Dim sql As String = "select * from PD_PATHOLOGY where PD_PATHOLOGY_CODE =" & DBFunction.StringToDB(code, False, True, True)
        Dim pathology As Pathology
        Try
            ds = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = ds.executeQry(sql)
            While reader.Read
                pathology = New Pathology()
                ' Unlike the ID overload, the ID has to come from the row, since only the code is
                ' known here.
                pathology.setId(CType(reader("PD_PATHOLOGY_ID"), Int32))
                setPathology(reader, pathology)
                pathology.clearDirty()
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: getPathologybyCode " & ex.Message)
            Throw New Exception("Could not get Pathology by Code! (PathologyFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)

        End Try
        Return pathology
    End Function
    ''' <summary>
    ''' Returns a collection that is empty, not Nothing, when no rows qualify.
    ''' </summary>
    Public Shared Function getAllPathology() As PathologyCollection
        Dim col As New PathologyCollection
        ' Rows whose deleted flag is NULL are left out too, because a SQL comparison with NULL is
        ' never true.
        Dim sql As String = "select * from PD_PATHOLOGY where PD_PATHOLOGY_DELETED <> '1'"
        Dim myDs As IDBHandler
        Dim myPathology As Pathology


        Try
            myDs = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = myDs.executeQry(sql)

            While reader.Read
                myPathology = New Pathology()
                myPathology.setId(CType(reader("PD_PATHOLOGY_ID"), Int32))
                setPathology(reader, myPathology)
                myPathology.clearDirty()
                ' Each row gets its own Pathology object, so the collection never holds the same
                ' instance twice.
                col.Add(myPathology)
            End While

        Catch myException As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myDs, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: getAllPathology " & myException.Message)
            Throw New Exception("Could not get all Pathology! (PathologyFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myDs, False)

        End Try

        Return col

    End Function


    ''' <summary>
    ''' Writes path according to its flags and always yields Nothing; callers see the outcome on
    ''' path itself, which gets its new ID and cleared flags. A Nothing argument returns at once. A
    ''' new object is inserted first and then updated only if it is still dirty, so both blocks can
    ''' run in one call.
    ''' </summary>
    Public Shared Function savePathology(ByVal path As Pathology)
        Dim ds As IDBHandler
        If path Is Nothing Then
            Return Nothing
        End If
        If path.IsNew Then
            Dim reader As IDataReader
            ' The procedure is selected rather than executed because it returns a row whose first
            ' column is the new ID, read below. Arguments must follow the procedure's parameter
            ' order: code, name, six address parts, two phones, fax, email, web, default flag,
            ' print flag, left and top margin, eorder type.
            Dim sql As String = "select * from PD_PATHOLOGY_INSERT("
            sql &= HWSCommon.DBFunction.StringToDB(path.Code, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Name, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.addr1, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.addr2, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.suburb, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.state, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.pCode, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.country, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Phone1, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Phone2, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Fax, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Email, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Web, True, True, True) & ","
            sql &= HWSCommon.DBFunction.BoolToDB(path.isDefault) & ","
            sql &= HWSCommon.DBFunction.BoolToDB(path.PrintSpecimen) & ","
            sql &= HWSCommon.DBFunction.IntToDB(path.MarginOffsetLeft) & ","
            sql &= HWSCommon.DBFunction.IntToDB(path.MarginOffsetTop) & ","

            ' The last argument has no trailing comma, so any argument added after it needs one
            ' placed here.
            sql &= FBDBFunction.IntNullToDB(path.EorderPathType)

            sql &= ")"

            Try
                ds = DBPoolHandlerFactory.GetInstance.getNewHandler()
                reader = ds.executeQry(sql)
                ' If the procedure returns no row, path gets no ID and keeps its new and dirty
                ' flags unchanged.
                If reader.Read Then
                    path.setId(reader.GetInt32(0))
                    path.clearNew()
                    path.clearDirty()
                End If
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: save " & ex.Message)
                Throw New Exception("Could not save new Pathology! (PathologyFactory)")
            Finally
                DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)
            End Try
        End If

        ' A successful insert has just cleared the dirty flag, so this block runs for objects
        ' loaded earlier and changed since.
        If path.isDirty Then
            ' The update takes the ID first and sends no code, so a changed Code is not stored
            ' this way. It also adds the deleted flag, which the insert lacks, between web and the
            ' default flag.
            Dim sql As String = "execute procedure PD_PATHOLOGY_UPDATE("
            sql &= path.ID & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Name, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.addr1, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.addr2, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.suburb, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.state, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.pCode, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.address.country, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Phone1, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Phone2, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Fax, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Email, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.Web, True, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(path.isDeleted, False, True, True) & ","
            sql &= HWSCommon.DBFunction.BoolToDB(path.isDefault) & ","
            sql &= HWSCommon.DBFunction.BoolToDB(path.printSpecimen) & ","
            sql &= HWSCommon.DBFunction.IntToDB(path.MarginOffsetLeft) & ","
            sql &= HWSCommon.DBFunction.IntToDB(path.MarginOffsetTop) & ","

            sql &= FBDBFunction.IntNullToDB(path.EorderPathType)

            sql &= ")"

            Try
                ds = DBPoolHandlerFactory.GetInstance.getNewHandler()
                ds.executeCmd(sql)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: saveupdate " & ex.Message)
                Throw New Exception("Could not update Pathology! (PathologyFactory)")
            Finally
                DBPoolHandlerFactory.GetInstance.freeDBHandler(ds, False)
            End Try
            ' Cleared only after executeCmd returns without error. On failure the exception leaves
            ' path dirty, so a later save sends the update again.
            path.clearDirty()
        End If

    End Function

    ''' <summary>
    ''' Copies the current reader row into p, except the ID, which callers set beforehand. A new
    ''' Address replaces any earlier one. clearNew marks p as existing, so savePathology will update
    ''' it rather than insert it; callers clear the dirty flag afterwards.
    ''' </summary>
    Private Shared Sub setPathology(ByVal reader As IDataReader, ByVal p As Pathology)
        p.Code = DBFunction.DBtoString(reader("PD_PATHOLOGY_CODE").ToString)
        p.Name = DBFunction.DBtoString(reader("PD_PATHOLOGY_NAME").ToString)
        p.address = New Address()
        p.address.addr1 = DBFunction.DBtoString(reader("PD_PATHOLOGY_ADDRESS1").ToString)
        p.address.addr2 = DBFunction.DBtoString(reader("PD_PATHOLOGY_ADDRESS2").ToString)
        p.address.suburb = DBFunction.DBtoString(reader("PD_PATHOLOGY_SUBURB").ToString)
        p.address.state = DBFunction.DBtoString(reader("PD_PATHOLOGY_STATE").ToString)
        p.address.pCode = DBFunction.DBtoString(reader("PD_PATHOLOGY_PCODE").ToString)
        p.address.country = DBFunction.DBtoString(reader("PD_PATHOLOGY_COUNTRY").ToString)
        p.Phone1 = DBFunction.DBtoString(reader("PD_PATHOLOGY_PHONE1").ToString)
        p.Phone2 = DBFunction.DBtoString(reader("PD_PATHOLOGY_PHONE2").ToString)
        p.Fax = DBFunction.DBtoString(reader("PD_PATHOLOGY_FAX").ToString)
        p.Email = DBFunction.DBtoString(reader("PD_PATHOLOGY_EMAIL").ToString)
        p.Web = DBFunction.DBtoString(reader("PD_PATHOLOGY_WEB").ToString)
        ' The deleted flag is kept as text, matching the '1' comparison in getAllPathology and the
        ' string passed back in the update.
        p.isDeleted = DBFunction.DBtoString(reader("PD_PATHOLOGY_DELETED").ToString)
        p.isDefault = DBFunction.DBToBool(reader("PD_PATHOLOGY_IS_DEFAULT").ToString)
        p.PrintSpecimen = DBFunction.DBToBool(reader("PD_PATHOLOGY_PRINT_SPEC_NM").ToString)
        p.MarginOffsetLeft = DBFunction.DBToInt(reader, "PD_PATHOLOGY_MARGIN_LEFT", True)
        p.MarginOffsetTop = DBFunction.DBToInt(reader, "PD_PATHOLOGY_MARGIN_TOP", True)
        ' The stored integer is cast straight to the enum type, so a number with no named member
        ' is kept as that number.
        p.EorderPathType = DirectCast(FBDBFunction.DBToIntZero(reader, "PD_PATHOLOGY_EORDER_TYPE"), HWSCommon.Enums.PathologyEorderType)
        p.clearNew()
    End Sub

    ''' <summary>
    ''' Returns every matching row, deleted ones included, in a collection that is empty when
    ''' nothing matches.
    ''' </summary>
    Public Shared Function getPathologyByName(ByVal name As String, Optional ByVal vLike As Boolean = False) As PathologyCollection
        Dim col As New PathologyCollection
        Dim sql As String
        ' The vLike argument is overwritten. LIKE is used exactly when name contains %; for
        ' example, 'St%' matches names beginning with St, while 'St' needs an exact match. A
        ' Nothing name throws here, before the Try block.
        vLike = name.IndexOf("%") <> -1

        If vLike Then
            sql = "select * from PD_PATHOLOGY where PD_PATHOLOGY_NAME like " & DBFunction.StringToDB(name, False, True, True)
        Else
            sql = "select * from PD_PATHOLOGY where PD_PATHOLOGY_NAME=" & DBFunction.StringToDB(name, False, True, True)
        End If

        Dim myDs As IDBHandler
        Dim myPathology As Pathology

        Try
            myDs = DBPoolHandlerFactory.GetInstance.getNewHandler()

            Dim reader As IDataReader = myDs.executeQry(sql)

            While reader.Read
                myPathology = New Pathology()
                myPathology.setId(reader("PD_PATHOLOGY_ID"))
                setPathology(reader, myPathology)
                myPathology.clearDirty()
                col.Add(myPathology)
            End While

        Catch myException As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myDs, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: getPathologyByName " & myException.Message)
            Throw New Exception("Could not get pathology by name! (PathologyFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myDs, False)

        End Try

        Return col
    End Function

    ''' <summary>
    ''' Works like getPathologyByName but on PD_PATHOLOGY_CODE. Unlike the String overload of
    ''' getPathologyById, it returns every match rather than only the last.
    ''' </summary>
    Public Shared Function getPathologyByCode(ByVal code As String, Optional ByVal vLike As Boolean = False) As PathologyCollection
        Dim col As New PathologyCollection
        Dim sql As String
        ' As with names, only a % in code chooses LIKE, whatever the caller passed for vLike.
        vLike = code.IndexOf("%") <> -1

        If vLike Then
            sql = "select * from PD_PATHOLOGY where PD_PATHOLOGY_CODE like " & DBFunction.StringToDB(code, False, True, True)
        Else
            sql = "select * from PD_PATHOLOGY where PD_PATHOLOGY_CODE=" & DBFunction.StringToDB(code, False, True, True)
        End If

        Dim myDs As IDBHandler
        Dim myPathology As Pathology

        Try
            myDs = DBPoolHandlerFactory.GetInstance.getNewHandler()

            Dim reader As IDataReader = myDs.executeQry(sql)

            While reader.Read
                myPathology = New Pathology()
                myPathology.setId(reader("PD_PATHOLOGY_ID"))
                setPathology(reader, myPathology)
                myPathology.clearDirty()
                col.Add(myPathology)
            End While

        Catch myException As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myDs, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyFactory Method: getPathologyByCode " & myException.Message)
            Throw New Exception("Could not get pathology by code! (PathologyFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myDs, False)

        End Try

        Return col
    End Function

#Region "ISearchableObject Members"

    ''' <summary>
    ''' The key that identifies a row for the search: a single Number field for PD_PATHOLOGY_ID with
    ''' empty header text. GetMandatoryFields returns this same list.
    ''' </summary>
    Private Function getPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim fieldCollection As New SearchObject.Fields()
        Dim myField As New SearchObject.Field

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_ID"
        myField.DefaultHeaderName = ""
        myField.FieldType = SearchObject.FieldType.Number
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_ID"
        myField.XmlTableName = TableName

        fieldCollection.Add(myField)

        Return fieldCollection
    End Function

    ''' <summary>
    ''' Lists fifteen columns the search can filter on: every text column, plus Deleted and Default
    ''' as Bool. The print flag, the margins and the eorder type are not offered. Each column name
    ''' is reused as its XML name, and TableName fills both table properties.
    ''' </summary>
    Private Function getSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim fieldCollection As New SearchObject.Fields()
        Dim myField As New SearchObject.Field
        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_CODE"
        myField.DefaultHeaderName = "Code"
        myField.DisplayName = "Code"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_CODE"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)


        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_NAME"
        myField.DefaultHeaderName = "Name"
        myField.DisplayName = "Name"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_NAME"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_ADDRESS1"
        myField.DefaultHeaderName = "Address 1"
        myField.DisplayName = "Address 1"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_ADDRESS1"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_ADDRESS2"
        myField.DefaultHeaderName = "Address 2"
        myField.DisplayName = "Address 2"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_ADDRESS2"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_SUBURB"
        myField.DefaultHeaderName = "Suburb"
        myField.DisplayName = "Suburb"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_SUBURB"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_STATE"
        myField.DefaultHeaderName = "State"
        myField.DisplayName = "State"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_STATE"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_PCODE"
        myField.DefaultHeaderName = "PCode"
        myField.DisplayName = "PCode"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_PCODE"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)


        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_COUNTRY"
        myField.DefaultHeaderName = "Country"
        myField.DisplayName = "Country"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_COUNTRY"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_PHONE1"
        myField.DefaultHeaderName = "Phone 1"
        myField.DisplayName = "Phone 1"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_PHONE1"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_PHONE2"
        myField.DefaultHeaderName = "Phone 2"
        myField.DisplayName = "Phone 2"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_PHONE2"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_FAX"
        myField.DefaultHeaderName = "Fax"
        myField.DisplayName = "Fax"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_FAX"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_EMAIL"
        myField.DefaultHeaderName = "Email"
        myField.DisplayName = "Email"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_EMAIL"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_WEB"
        myField.DefaultHeaderName = "Website"
        myField.DisplayName = "Website"
        myField.FieldType = SearchObject.FieldType.Text
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_WEB"
        myField.XmlTableName = TableName
        fieldCollection.Add(myField)

        ' Deleted is offered as Bool for searching, although Pathology holds it as text.
        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_DELETED"
        myField.DefaultHeaderName = "Deleted"
        myField.DisplayName = "Deleted"
        myField.FieldType = SearchObject.FieldType.Bool
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_DELETED"
        myField.XmlTableName = TableName

        fieldCollection.Add(myField)

        myField = New SearchObject.Field()
        myField.DBFieldName = "PD_PATHOLOGY_IS_DEFAULT"
        myField.DefaultHeaderName = "Default"
        myField.DisplayName = "Default"
        myField.FieldType = SearchObject.FieldType.Bool
        myField.TableName = Me.TableName
        myField.XmlName = "PD_PATHOLOGY_IS_DEFAULT"
        myField.XmlTableName = TableName

        fieldCollection.Add(myField)

        ' With getChildren set, one more entry links to PD_REQUEST rows whose
        ' PD_REQUEST_PATHOLOGY_ID equals this row's PD_PATHOLOGY_ID. The two join arrays pair up
        ' by position, so both must keep the same length and order.
        If getChildren = True Then
            myField = New SearchObject.Field()
            myField.DBFieldName = ""
            myField.DefaultHeaderName = ""
            myField.DisplayName = "Pathology Request"
            myField.FieldType = SearchObject.FieldType.SubItem
            myField.SubItemType = SearchObject.SubItemType.myParent
            myField.TableName = "PD_REQUEST"
            myField.RelationName = "PD_REQUEST"
            myField.XmlName = "PD_REQUEST"
            myField.XmlTableName = TableName
            myField.MyJoinFields = New String() {"PD_PATHOLOGY_ID"}
            myField.RelJoinFields = New String() {"PD_REQUEST_PATHOLOGY_ID"}
            ' The child's search description is built from a new PathologyRequest through its
            ' provider interface, once for every listing that asks for children.
            myField.SearchableObject = CType(New PathologyRequest, SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(PathologyRequest))

            fieldCollection.Add(myField)
        End If

        Return fieldCollection
    End Function

    Private Function getSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        ' Passes its own getChildren argument on, so the request child item is included only when
        ' asked for.
        Return getSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' A new DataSetCreator builds the data set from the report on each call; this object supplies
    ''' only the field lists and the table name.
    ''' </summary>
    Private Function getDataSet(ByVal rpt As SearchObject.Report) As DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim ds As New DataSetCreator
        Return ds.GetDataSet(rpt)
    End Function


#End Region

#Region "IBaseObject Members"

    ''' <summary>
    ''' The fixed label shown for this object type in the search.
    ''' </summary>
    Public Overloads ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Pathology"
        End Get
    End Property

#End Region

#Region "ISearchableObjectProvider Members"

    ''' <summary>
    ''' Table name used for the key field and every searchable field, as the XML table name of the
    ''' child entry, and in getWhereCond.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "PD_PATHOLOGY"
        End Get
    End Property
#End Region


    ''' <summary>
    ''' The mandatory fields are exactly the key list from getPkFields, so changing the key there
    ''' changes this too.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim fields As SearchObject.Fields = getPkFields()
        Return fields
    End Function

    ''' <summary>
    ''' The where clause comes from DataSetCreator, scoped to this table's name.
    ''' </summary>
    Private Function getWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim ds As New DataSetCreator
        Return ds.getWhereCond(rpt, TableName)
    End Function

#Region "ISearchableObjectProvider Members"

    ''' <summary>
    ''' Reports Pathology, not this factory, as the type that search results describe.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Pathology)
        End Get
    End Property

#End Region

End Class
