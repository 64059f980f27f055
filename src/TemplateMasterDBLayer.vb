' Reads, saves and deletes templates and their per-login TEMPLATE_SHARE rows in a Firebird
' database, with every query run on a pooled IDBHandler that is taken and freed around it. Reads
' go through getSingle or getCollection, which hand each row to populateObject. Save calls an
' insert or update stored procedure and copies the returned dates and IDs onto the item.
' findSharedUsers builds one TemplateShare per active login and marks the current shares;
' saveShare later writes back only the changed ones and then saves the template.
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports FirebirdSql.Data.FirebirdClient

Public Class TemplateMasterDBLayer

    Private Const TEMPLATE_MASTER_ID As String = "TEMPLATE_MASTER_ID"
    Private Const TEMPLATE_MASTER_AUHTOR_CODE As String = "TEMPLATE_MASTER_AUTHOR_CODE"
    Private Const TEMPLATE_MASTER_CREATE_DATE As String = "TEMPLATE_MASTER_CREATE_DATE"
    Private Const TEMPLATE_MASTER_MODIFY_DATE As String = "TEMPLATE_MASTER_MODIFY_DATE"
    Private Const TEMPLATE_MASTER_NAME As String = "TEMPLATE_MASTER_NAME"
    Private Const TEMPLATE_MASTER_TYPE As String = "TEMPLATE_MASTER_TYPE"
    Private Const TEMPLATE_MASTER_STREAMTYPE As String = "TEMPLATE_MASTER_STREAMTYPE"
    Private Const TEMPLATE_MASTER_CONTENT As String = "TEMPLATE_MASTER_CONTENT"
    Private Const TEMPLATE_MASTER_FIELDS As String = "TEMPLATE_MASTER_FIELDS"
    Private Const TEMPLATE_MASTER_QRY As String = "TEMPLATE_MASTER_QRY"
    Private Const TEMPLATE_MASTER_SHAREALL As String = "TEMPLATE_MASTER_SHAREALL"

    Private Const TABLE_NAME As String = "TEMPLATE_MASTER"
    Private Const INS_PROC As String = "TEMPLATE_MASTER_INSERT"
    Private Const UPD_PROC As String = "TEMPLATE_MASTER_UPDATE"
    Private Const ID_FIELD As String = "TEMPLATE_MASTER_ID"

    Private Const PR0C_TEMPLATE_MASTER_INSERT As String = "SELECT * FROM TEMPLATE_MASTER_INSERT "
    Private Const PR0C_TEMPLATE_MASTER_UPDATE As String = "SELECT * FROM TEMPLATE_MASTER_UPDATE "


    Private Const PARAM_CONTENT As String = "@CONTENT"

    Private Const PARAM_FIELD As String = "@FieldsXML"
    Private Const PARAM_QRY As String = "@QryXML"


    Private Const RET_TEMPLATE_ID As String = "TEMPLATE_ID"
    Private Const RET_CREATE_DATE As String = "CREATE_DATE"
    Private Const RET_MODIFY_DATE As String = "MODIFY_DATE"
    Private Const STAFF_FNAME As String = "STAFF_FNAME"
    Private Const STAFF_LNAME As String = "STAFF_LNAME"
    Private Const STAFF_CODE As String = "STAFF_CODE"
    Private Const LOGIN_ID As String = "LOGIN_ID"
    Private Const LOGIN_STATUS As String = "LOGIN_STATUS"


    ''' <summary>
    ''' Copies the reader's current row onto an existing TemplateMaster, so the caller must already
    ''' have advanced the reader with Read; dates and the share-all flag pass through DBFunction
    ''' converters, text columns through ToString.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As TemplateMaster, ByVal reader As IDataReader)

        With item

            .setAuthorID((reader(LOGIN_ID)))
            .setAuthorCode(reader(TEMPLATE_MASTER_AUHTOR_CODE).ToString)
            .setTID(reader(TEMPLATE_MASTER_ID))
            .TName = reader(TEMPLATE_MASTER_NAME).ToString
            .TType = reader(TEMPLATE_MASTER_TYPE).ToString
            .TStreamTypeStr = reader(TEMPLATE_MASTER_STREAMTYPE).ToString
            .setCreateDate(DBFunction.DBToDate(reader(TEMPLATE_MASTER_CREATE_DATE)))
            .setModifyDate(DBFunction.DBToDate(reader(TEMPLATE_MASTER_MODIFY_DATE)))
            .setIsSystem(reader("TEMPLATE_MASTER_ISSYSTEM").ToString)
            .setContent(reader(TEMPLATE_MASTER_CONTENT).ToString)
            .settings = reader("TEMPLATE_MASTER_SETTING").ToString
            .IsShareall = DBFunction.DBToBool(reader(TEMPLATE_MASTER_SHAREALL))
            ' Cleared last so a freshly loaded item starts out not dirty; for an existing item
            ' Save only runs the update procedure when Is_Dirty is true.
            .setDirty = False
        End With
    End Sub

    ''' <summary>
    ''' Fills a TemplateMaster from the first row of the query; a passed-in instance is filled in
    ''' place and returned, otherwise a new one is made.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As TemplateMaster = Nothing) As TemplateMaster
        Dim hdl As IDBHandler
        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()

            Dim reader As IDataReader = hdl.executeQry(str)
            ' With no row nothing is assigned, so the function returns Nothing and a passed-in
            ' item keeps its old values.
            If reader.Read Then

                Dim item As TemplateMaster
                If i Is Nothing Then
                    item = New TemplateMaster
                Else
                    item = i
                End If
                populateObject(item, reader)
                getSingle = item
            End If
        Catch Ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method getSingle:" & Ex.Message)
            Throw Ex
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        End Try

    End Function
    ''' <summary>
    ''' Removes a template and its share rows; an item that is Nothing or has a TID of 0 or less is
    ''' ignored without touching the database.
    ''' </summary>
    Public Shared Sub delete(ByVal r As TemplateMaster)
        Dim hdl As IDBHandler
        If Not r Is Nothing AndAlso r.TID > 0 Then
            Try
                hdl = DBPoolHandlerFactory.getInstance().getNewHandler()
                ' Share rows are deleted before the master row so no TEMPLATE_SHARE row is left
                ' referring to a template that no longer exists.
                Dim str As String = "DELETE FROM TEMPLATE_SHARE WHERE TEMPLATE_MASTER_ID = " & r.TID
                hdl.executeCmd(str)
                str = "DELETE FROM TEMPLATE_MASTER WHERE TEMPLATE_MASTER_ID = " & r.TID
                hdl.executeCmd(str)
            Catch Ex As Exception
                Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method delete:" & Ex.Message)
                Throw Ex
            Finally
                DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Turns every row into a new TemplateMaster in query order; an empty result gives an empty
    ''' TemplateMasters list, not Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As TemplateMasters
        Dim hdl As IDBHandler
        Dim coll As New TemplateMasters
        Dim item As TemplateMaster
        Dim t_name As String = ""

        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()
            Dim reader As IDataReader = hdl.executeQry(str)
            While reader.Read
                Try
                    t_name = reader(TEMPLATE_MASTER_NAME).ToString
                    item = New TemplateMaster
                    populateObject(item, reader)
                    coll.Add(item)
                Catch ex As OutOfMemoryException
                    MessageBox.Show("Template " & t_name & " caused out of memory. Template file may be too big")
                Catch ex As Exception
                    Throw
                End Try
            End While
            getCollection = coll
        Catch Ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method getCollection:" & Ex.Message)
            Throw Ex
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        End Try
    End Function

    Public Shared Function GetByID(ByVal id As Integer) As TemplateMaster
        Return getSingle("select * from TEMPLATE_MASTER where TEMPLATE_MASTER_ID = " & id, Nothing)
    End Function
    ''' <summary>
    ''' Lists the templates a login can use, sorted by name: those it owns through LOGIN_ID or was
    ''' given through TEMPLATE_SHARE, plus every system ('1' or '2') or share-all template. The ID
    ''' &gt; 10 test wraps the whole condition, so IDs 1 to 10 are never returned; for login 7, a
    ''' template 12 owned by 7 is listed while a system template 5 is not.
    ''' </summary>
    Public Shared Function GetByUserID(ByVal id As Integer) As TemplateMasters
        Dim str As String
        str = " SELECT * "
        str &= " FROM TEMPLATE_MASTER WHERE TEMPLATE_MASTER_ID > 10 AND ((TEMPLATE_MASTER.TEMPLATE_MASTER_ID IN "
        str &= " (SELECT TEMPLATE_SHARE.TEMPLATE_MASTER_ID FROM TEMPLATE_SHARE WHERE TEMPLATE_SHARE.LOGIN_ID = " & HWSCommon.DBFunction.IntToDB(id) & ") "
        str &= " OR TEMPLATE_MASTER.LOGIN_ID = " & HWSCommon.DBFunction.IntToDB(id) & ") or TEMPLATE_MASTER_ISSYSTEM = '1' or TEMPLATE_MASTER_ISSYSTEM = '2' or TEMPLATE_MASTER_SHAREALL = '1') order by TEMPLATE_MASTER_NAME"
        Return getCollection(str)
    End Function
    ''' <summary>
    ''' Writes a template through the insert or update stored procedure and copies what the
    ''' procedure returns onto the item; new items always reach the database, existing ones only
    ''' when dirty.
    ''' </summary>
    Public Shared Sub Save(ByVal item As TemplateMaster)
        Dim cmd As FbCommand
        Dim hdl As IDBHandler
        Dim isNew As Boolean = False
        Dim reader As IDataReader
        Dim sql As String
        With item
            ' A new item is identified by its author ID and code, an existing one by its TID;
            ' after that both procedures take the same arguments in the same order.
            If .isNew Then
                sql = "select * from TEMPLATE_MASTER_INSERT("
                sql &= .TAuthorID & ","
                sql &= HWSCommon.DBFunction.StringToDB(.TAuthorCode, False, True, True) & ","
                isNew = True
            Else
                sql = PR0C_TEMPLATE_MASTER_UPDATE & " ("
                sql &= .TID & ","
            End If
            sql &= HWSCommon.DBFunction.StringToDB(.TName, False, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(.TType, False, True, True) & ","
            sql &= HWSCommon.DBFunction.StringToDB(.TStreamTypeStr, False, True, True) & ","
            sql &= "@CONTENT,"
            sql &= "@FieldsXML ,"
            sql &= "@QryXML ,"
            sql &= HWSCommon.DBFunction.StringToDB(.GetSystem, False, True, True) & " ,"
            sql &= HWSCommon.DBFunction.BoolToDB(CStr(.IsShareall))
            sql = sql.TrimEnd(","c)
            sql &= ")"
        End With
        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()

            cmd = DirectCast(hdl.getCommand(), FbCommand)
            cmd.Parameters.Clear()
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            ' Content is turned into bytes with ASCII encoding and sent as the @CONTENT parameter,
            ' keeping the template text out of the SQL string.
            cmd.Parameters.Add(PARAM_CONTENT, FbDbType.Binary).Value = System.Text.Encoding.ASCII.GetBytes(item.Content)
            cmd.Parameters.Add(PARAM_FIELD, FbDbType.Binary).Value = Nothing
            cmd.Parameters.Add(PARAM_QRY, FbDbType.Binary).Value = Nothing
            If isNew Then
                ' The insert procedure returns a timestamp in column 0 and the new ID in column 1;
                ' that one timestamp becomes both the create and the modify date.
                reader = hdl.executeQry(cmd)
                If reader.Read Then
                    With item
                        .setModifyDate(DBFunction.DBToDate(reader(0)))
                        .setCreateDate(DBFunction.DBToDate(reader(0)))
                        .setTID(reader(1))
                    End With
                End If
            ElseIf item.Is_Dirty() Then
                reader = hdl.executeQry(cmd)
                If reader.Read Then
                    With item
                        .setModifyDate(DBFunction.DBToDate(reader(RET_MODIFY_DATE)))
                    End With
                End If
            End If
            item.setDirty() = False
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        Catch ex As Exception
            ' There is no Finally here, so each path frees the handler itself: with True on
            ' failure, with False above on success.
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Error saving Referral method save:" & ex.Message)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Writes sharing first, then the template: a share-all template goes through the
    ''' single-template procedure and sharecoll is ignored, otherwise only changed entries of
    ''' sharecoll are written. Save then stores the template, including its IsShareall flag.
    ''' </summary>
    Public Shared Sub saveShare(ByVal tm As TemplateMaster, ByVal sharecoll As TemplateShares)
        If tm.IsShareall Then
            saveShare(tm)
        Else
            saveShare(sharecoll)
        End If
        Save(tm)
    End Sub

    Public Shared Sub saveShare(ByVal tm As TemplateMaster)
        Dim hdl As IDBHandler
        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()
            hdl.executeCmd(String.Format("EXECUTE PROCEDURE TEMPLATE_MASTER_SHAREALL({0})", HWSCommon.DBFunction.IntToDB(tm.TID)))
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method SAVESHARE WITH TEMPLATEMASTER:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each changed entry into one statement: a removed share deletes its TEMPLATE_SHARE row,
    ''' a new share calls TEMPLATE_SHARE_INSERT with TID then login ID. Entries whose Share still
    ''' equals their committed baseline are skipped.
    ''' </summary>
    Public Shared Sub saveShare(ByVal sharecoll As TemplateShares)
        Dim sql As String
        Dim delQry As String = "DELETE FROM TEMPLATE_SHARE WHERE "
        Dim insQry As String = "EXECUTE PROCEDURE TEMPLATE_SHARE_INSERT "
        Dim i As Integer
        Dim hdl As IDBHandler
        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()
            For i = 0 To sharecoll.Count - 1
                If sharecoll(i).ShareChanged() Then
                    If sharecoll(i).Share = False Then
                        sql = delQry & "LOGIN_ID = " & sharecoll(i).Loginid & " AND TEMPLATE_MASTER_ID = " & sharecoll(i).TID()
                    Else
                        sql = insQry
                        sql &= "( "
                        sql &= sharecoll(i).TID() & " , "
                        sql &= sharecoll(i).Loginid
                        sql &= " )"
                    End If
                    hdl.executeCmd(sql)
                End If
            Next
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "TemplateDBLayer:saveShare WITH TEMPLATEHSARES: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one unshared TemplateShare for each login whose login_active is not '2' and whose
    ''' staff row is not deleted. Only for a template that is not share-all are the entries found in
    ''' TEMPLATE_SHARE then marked shared and committed as the baseline.
    ''' </summary>
    Public Shared Function findSharedUsers(ByVal tm As TemplateMaster) As TemplateShares
        Dim hdl As IDBHandler
        Dim str As String = "SELECT STAFF.STAFF_LNAME, STAFF.STAFF_FNAME, STAFF.STAFF_CODE, "
        str &= "LOGIN_DETAIL.LOGIN_ID, LOGIN_DETAIL.LOGIN_STATUS FROM Staff, LOGIN_DETAIL WHERE Staff.STAFF_ID = LOGIN_DETAIL.LOGIN_STAFF_ID and login_active <> '2' and (STAFF_DELETED is null or STAFF_DELETED = '0')"
        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()
            Dim reader As IDataReader = hdl.executeQry(str)
            findSharedUsers = setShares(reader, tm.TID)

            If Not tm.IsShareall Then
                If Not findSharedUsers Is Nothing AndAlso findSharedUsers.Count > 0 Then
                    getsharedUsers(findSharedUsers, tm.TID)
                End If
            End If

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "TemplateDBLayer:findSharedUsers: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        End Try
    End Function

    Private Shared Function setShares(ByVal reader As IDataReader, ByVal id As Integer) As TemplateShares
        setShares = New TemplateShares
        Dim ts As TemplateShare
        While reader.Read()
            ts = New TemplateShare
            ts.setFName(reader(STAFF_FNAME).ToString())
            ts.setLName(reader(STAFF_LNAME).ToString())
            ts.setStatusAbbrv(reader(LOGIN_STATUS).ToString())
            ts.StaffCode = reader(STAFF_CODE).ToString
            ts.Loginid = CInt(reader(LOGIN_ID).ToString)
            ts.setTID(id)
            setShares.add(ts)
        End While
    End Function

    ''' <summary>
    ''' Marks the entries of scoll whose login has a TEMPLATE_SHARE row for this template, scanning
    ''' the whole collection for each share row.
    ''' </summary>
    Private Shared Sub getsharedUsers(ByVal scoll As TemplateShares, ByVal tempid As Integer)
        Dim str As String = "SELECT * FROM TEMPLATE_SHARE WHERE TEMPLATE_SHARE.TEMPLATE_MASTER_ID = " & tempid
        Dim hdl As IDBHandler
        Try
            hdl = DBPoolHandlerFactory.getInstance().getNewHandler()
            Dim reader As IDataReader = hdl.executeQry(str)
            While reader.Read()
                Dim j As Integer
                Dim fid As Integer = CInt(Val(reader(LOGIN_ID).ToString))
                For j = 0 To scoll.Count - 1
                    If scoll(j).Loginid = fid Then     'FId Is common field in Share
                        ' Setting True while the baseline is still False raises ShareChangedEvent,
                        ' which TemplateShares passes on to its own listeners.
                        scoll(j).Share = True
                    End If
                    ' Every entry is committed on every share row, so the loaded state ends up as
                    ' the baseline: with shares for logins 3 and 9 and entries 3, 5 and 9, entries
                    ' 3 and 9 read Share True and ShareChanged False.
                    scoll(j).commitShare()
                Next
            End While
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "TemplateDBLayer:getsharedUsers: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(hdl, False)
        End Try
    End Sub
End Class
