' Loads and saves bill templates in the BILL_TEMPLATE table through pooled database handlers from
' the shared factory. Each read takes a handler, runs a query, and turns each row into an
' LLTemplate with populateTemplate. It then returns the handler, also on failure before
' rethrowing. populateTemplate loads a row inside an edit and then clears the dirty and new flags,
' so a freshly read template counts as saved. saveBillTemplate inserts templates flagged new,
' updates those flagged dirty, and passes the template text as a UTF-8 binary parameter.
Imports HWSCommon.DBFunction
Imports FirebirdSql.Data.FirebirdClient
Imports System.Text

Public Class LLTemplateDBLayer

    Public Shared Function getBillTemplatesNames() As LLTemplates
        Dim lltemp As LLTemplate
        Dim dbhandler As HWSCommon.IDBHandler
        Dim qry As String
        Dim reader As IDataReader
        Dim templates As New LLTemplates

        ' Leaves out BILL_TEMPLATE_DATA, so these templates come back with Data Nothing because
        ' populateTemplate is told hasData False. saveBillTemplate reloads the data before
        ' updating such a template.
        qry = "select BILL_TEMPLATE_ID,STAFF_ID,BILL_TEMPLATE_NAME,BILL_TEMPLATE_IS_DEFAULT from BILL_TEMPLATE "

        Try
            dbhandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(qry)

            ' Each template is fully populated before it is added to the list, so loading it
            ' raises no item-change notification through the list.
            While reader.Read
                lltemp = New LLTemplate
                populateTemplate(lltemp, reader, False)
                templates.add(lltemp)
            End While
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: LLTemplateDBLayer method:getbilltemplates")
            Throw ex
        End Try
        Return templates
    End Function

    Public Shared Function getBillTemplateById(ByVal id As Integer) As LLTemplate
        Dim lltemp As LLTemplate

        Dim dbhandler As HWSCommon.IDBHandler
        Dim qry As String
        Dim reader As IDataReader

        ' id is an Integer, so the concatenation can only add digits and a sign to the SQL text.
        qry = "select * from BILL_TEMPLATE where BILL_TEMPLATE_ID=" & id

        Try
            dbhandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(qry)
            ' Only the first row is read. If none matches, lltemp stays Nothing and Nothing is
            ' returned.
            If reader.Read Then
                lltemp = New LLTemplate
                populateTemplate(lltemp, reader)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: LLTemplateDBLayer method:getbilltemplates")
            Throw ex
        End Try
        Return lltemp
    End Function

    Public Shared Function getBillTemplates() As LLTemplates
        Dim lltemp As LLTemplate
        Dim dbhandler As HWSCommon.IDBHandler
        Dim qry As String
        Dim reader As IDataReader
        Dim templates As New LLTemplates

        ' Selects every column, including the data, so each template has Data filled.
        qry = "select * from BILL_TEMPLATE "

        Try
            dbhandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(qry)

            While reader.Read
                lltemp = New LLTemplate
                populateTemplate(lltemp, reader)
                templates.add(lltemp)
            End While
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: LLTemplateDBLayer method:getbilltemplates")
            Throw ex
        End Try
        Return templates
    End Function

    Public Shared Function getDefaultBillTemplate() As LLTemplate
        Dim lltemp As LLTemplate
        Dim dbhandler As HWSCommon.IDBHandler
        Dim qry As String
        Dim reader As IDataReader

        ' Only the first matching row is used, so if several rows carry the default flag, the row
        ' returned depends on the order the database gives. With no match the result is Nothing.
        qry = "select * from BILL_TEMPLATE where BILL_TEMPLATE_IS_DEFAULT='1'"

        Try
            dbhandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbhandler.executeQry(qry)

            If reader.Read Then
                lltemp = New LLTemplate
                populateTemplate(lltemp, reader)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: LLTemplateDBLayer method:getbilltemplates")
            Throw ex
        End Try
        Return lltemp
    End Function

    Public Shared Sub saveBillTemplate(ByVal lltemp As LLTemplate)
        Dim utf8conv As New UTF8Encoding
        Dim qry As String
        Dim dbhandler As HWSCommon.IDBHandler
        Dim reader As IDataReader
        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand

        Try
            ' A new template is inserted through a selectable procedure whose first result column
            ' is the new ID. An existing template is updated only when dirty; a clean existing one
            ' sends nothing to the database.
            If lltemp.IsNew Then
                qry = "select * from BILL_TEMPLATE_INSERT ("
                qry &= HWSCommon.DBFunction.IntToDB(lltemp.StaffID) & ","
                qry &= HWSCommon.DBFunction.StringToDB(lltemp.TemplateName, False, True, True) & ","
                qry &= HWSCommon.DBFunction.BoolToDB(lltemp.IsDefault) & ","
                ' Data travels as the @data parameter, not inside the SQL text, and is sent as
                ' UTF-8 bytes, the character set the text blob is read back in.
                qry &= "@data"
                qry &= ")"

                dbhandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
                cmd = CType(dbhandler.getCommand(), FbCommand)
                cmd.CommandText = qry
                cmd.Parameters.Clear()
                ' Under VB string comparison both an empty string and Nothing fail this test, so
                ' either one is sent as a null parameter rather than as zero bytes.
                If lltemp.Data <> "" Then
                    cmd.Parameters.Add("@data", FbDbType.Binary).Value = utf8conv.GetBytes(lltemp.Data)
                Else
                    cmd.Parameters.Add("@data", FbDbType.Binary).Value = Nothing
                End If
                reader = dbhandler.executeQry(cmd)
                If reader.Read Then
                    ' Setting ID marks the template dirty again and raises IDChanged, which is why
                    ' clearDirty runs after both branches; clearNew makes the next save an update.
                    lltemp.ID = HWSCommon.DBFunction.DBToInt(reader, 0, False)
                    lltemp.clearNew()
                End If
            ElseIf lltemp.IsDirty Then
                ' A template from getBillTemplatesNames has no Data loaded (Nothing). The stored
                ' data is read first so that the update writes it back instead of a null blob.
                If lltemp.Data Is Nothing Then lltemp.Data = getBillTemplateById(lltemp.ID).Data
                qry = "execute procedure BILL_TEMPLATE_UPDATE ("
                qry &= HWSCommon.DBFunction.IntToDB(lltemp.ID) & ","
                qry &= HWSCommon.DBFunction.IntToDB(lltemp.StaffID) & ","
                qry &= HWSCommon.DBFunction.StringToDB(lltemp.TemplateName, False, True, True) & ","
                qry &= HWSCommon.DBFunction.BoolToDB(lltemp.IsDefault) & ","
                qry &= "@data"
                qry &= ")"

                dbhandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
                cmd = CType(dbhandler.getCommand(), FbCommand)

                cmd.CommandText = qry
                cmd.Parameters.Clear()
                If lltemp.Data <> "" Then
                    cmd.Parameters.Add("@data", FbDbType.Binary).Value = utf8conv.GetBytes(lltemp.Data)
                Else
                    cmd.Parameters.Add("@data", FbDbType.Binary).Value = Nothing
                End If

                ' The update runs as a command whose result is not read, unlike the insert, which
                ' reads back the new ID.
                dbhandler.executeCmd(cmd)
            End If
            ' Clearing the flag after a successful insert or update means an immediate second save
            ' sends nothing.
            lltemp.clearDirty()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch ex As Exception
            ' The failure path passes True to freeDBHandler, where every success path passes
            ' False.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            System.Diagnostics.Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class LLTemplateDBLayer: method: saveBillTemplate " & ex.Message)
            Throw ex
        End Try
    End Sub

    Private Shared Sub populateTemplate(ByVal lltemp As LLTemplate, ByVal reader As IDataReader, Optional ByVal hasData As Boolean = True)

        ' Wrapping the assignments in BeginEdit and EndEdit holds back PropertyChanged while the
        ' fields are set. EndEdit also clears the editable-new flag, so a later CancelEdit on a
        ' loaded template rolls it back instead of raising RemoveMe.
        lltemp.BeginEdit()
        lltemp.ID = DBToInt(reader, "BILL_TEMPLATE_ID", False)
        lltemp.StaffID = DBToInt(reader, "STAFF_ID", False)
        lltemp.TemplateName = DBtoString(reader("BILL_TEMPLATE_NAME"))
        lltemp.IsDefault = DBToBool(reader("BILL_TEMPLATE_IS_DEFAULT"))
        ' With hasData False the data column is not read at all, because the names-only query does
        ' not select it.
        If hasData Then lltemp.Data = DBtoString(reader("BILL_TEMPLATE_DATA"))

        ' The setters above mark the object dirty. Clearing both flags here, before EndEdit, makes
        ' the loaded template look unchanged and existing, so saveBillTemplate will update it only
        ' after a later change.
        lltemp.clearDirty()
        lltemp.clearNew()
        lltemp.EndEdit()

    End Sub

End Class
