Imports HWSCommon
Imports System.Data

''' <summary>
''' Shared load and save routines for AppointmentStatus. Each call takes a handler from the pool and
''' frees it on both the success and failure paths.
''' </summary>
Public Class AppointmentStatusDBLayer

    Private Shared STATUS_TABLE As String = "STATUS"
    Private Shared STATUS_INSERT As String = "STATUS_INSERT"
    Private Shared STATUS_UPDATE As String = "STATUS_UPDATE"
    ''' <summary>
    ''' The list from getInstance is cleared and refilled in place, so anything holding that same
    ''' list sees the reload.
    ''' </summary>
    Public Shared Function getAllStatus() As AppointmentStatuss
        Dim shareInstance As AppointmentStatuss = AppointmentStatuss.getInstance()


        'clear the list
        shareInstance.Clear()

        'load all 
        loadAllStatus(shareInstance)

        'return the shared instance
        Return shareInstance
    End Function

    Public Shared Sub loadAllStatus(ByVal list As AppointmentStatuss)
        Dim appSta As AppointmentStatus
        Dim strSQL As String
        Dim reader As IDataReader
        Dim retFlag As Boolean = False
        Dim MyTH As IDBHandler

        ' Every column is selected, and the columns are then read by name.
        strSQL = "select * from " & STATUS_TABLE

        Try
            'Get a new instance of db pool class
            MyTH = DBPoolHandlerFactory.GetInstance().getNewHandler()

            'Execute SELECT Query
            reader = MyTH.executeQry(strSQL)

            'For each status fetched
            Do While reader.Read()

                'Create a new instance of status object
                appSta = New AppointmentStatus()

                'Set ID as index
                appSta.setID(reader("status_id"))
                'Set the details
                setAppointmentStatusDetails(reader, appSta)

                'Clear new and dirty flag
                appSta.clearDirty()
                ' A loaded row must be neither new nor dirty, or saveAll would insert it again or
                ' rewrite it.
                appSta.clearNew()

                'add to status list
                list.Add(appSta)

                retFlag = True
            Loop
            'free db handler instance
            DBPoolHandlerFactory.GetInstance().freeDBHandler(MyTH, False)
        Catch exp As Exception
            'free db handler
            DBPoolHandlerFactory.GetInstance().freeDBHandler(MyTH, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppointmentStatusDBLayer Method: loadAllStatus " & exp.Message)
            Throw exp
        End Try

    End Sub

    ''' <summary>
    ''' Each row is saved with its own handler. If one fails, the loop stops there: rows before it
    ''' are already written and later rows are not attempted.
    ''' </summary>
    Public Shared Sub saveAll(ByVal list As AppointmentStatuss)
        Dim appStatus As AppointmentStatus
        For Each appStatus In list
            save(appStatus)
        Next
    End Sub

    Public Shared Sub save(ByVal status As AppointmentStatus)
        Dim insertStr As String
        Dim MyTH As IDBHandler
        Dim reader As IDataReader
        Dim exp As Exception
        Dim updateStr As String

        Try
            'Get a new instance of db pool class
            MyTH = DBPoolHandlerFactory.GetInstance().getNewHandler()

            'If status is new
            If status.IsNew Then
                'Form the insert query
                insertStr = "select * from " & STATUS_INSERT & "("

                'create a SQL -safe string from status display name and append it to the query
                insertStr = insertStr & StringToDB(status.Name, False, True, True) & ","

                'create a SQL -safe string from status description and append it to the query
                insertStr = insertStr & StringToDB(status.Description, False, True, True) & ","

                'create a SQL -safe boolean string from status mandatory and append it to the query
                insertStr = insertStr & BoolToDB(status.IsMandatory) & ","

                'create a SQL -safe boolean string from status delete and append it to the query
                insertStr = insertStr & BoolToDB(status.IsDeleted) & ","

                'create a SQL -safe color string from status color and append it to the query
                insertStr = insertStr & StringToDB("" & status.myColor.ToArgb(), False, True, True)

                insertStr = insertStr & ")"
                'Execute the insert query
                reader = MyTH.executeQry(insertStr)
                ' The first column of the result becomes the new ID. If no row comes back, the ID
                ' keeps its previous value.
                If reader.Read Then status.setID(reader.Item(0))

                'else if the status is to be updated
            ElseIf status.IsDirty Then
                'Form the update query
                updateStr = "execute procedure " & STATUS_UPDATE & "("

                'Append status ID
                updateStr = updateStr & IntToDB(status.ID) & ","

                'create a SQL -safe string from status display name and append it to the query
                updateStr = updateStr & StringToDB(status.Name, False, True, True) & ","

                'create a SQL -safe string from status description and append it to the query
                updateStr = updateStr & StringToDB(status.Description, False, True, True) & ","

                'create a SQL -safe boolean string from status mandatory and append it to the query
                updateStr = updateStr & BoolToDB(status.IsMandatory) & ","

                'create a SQL -safe boolean string from status delete and append it to the query
                updateStr = updateStr & BoolToDB(status.IsDeleted) & ","

                'create a SQL -safe color string from status color and append it to the query
                updateStr = updateStr & StringToDB("" & status.myColor.ToArgb(), False, True, True)

                updateStr = updateStr & ")"

                'Execute the update query
                MyTH.executeCmd(updateStr)

            End If
            'Clear the dirty and new flag
            status.clearDirty()
            ' Clearing both flags means the next save of this row is an update. A row that was
            ' neither new nor dirty goes through here without a query.
            status.clearNew()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(MyTH, False)
        Catch exp
            'free db handler
            DBPoolHandlerFactory.GetInstance().freeDBHandler(MyTH, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppointmentStatusDBLayer Method: save " & exp.Message)
            Throw exp
        End Try

    End Sub

    ''' <summary>
    ''' Each setter below marks the row dirty, and Name is upper-cased on the way in. The flags are
    ''' cleared at the end so the row loads clean.
    ''' </summary>
    Private Shared Sub setAppointmentStatusDetails(ByVal reader As IDataReader, ByVal appSta As AppointmentStatus)

        'Sets the name from database
        appSta.Name = DBtoString(reader("status_display_name").ToString)

        'Sets the description from database
        appSta.Description = DBtoString(reader("status_description").ToString)

        'Sets the mandatory flag from database
        appSta.IsMandatory = DBToBool(reader("status_mandatory").ToString)

        'Sets the delete flag from database
        appSta.IsDeleted = DBToBool(reader("status_deleted").ToString)

        'Sets the color from database
        appSta.myColor = DBtoColor(reader("STATUS_COLOR"))

        'Clear the dirty and new flag
        appSta.clearNew()
        appSta.clearDirty()
    End Sub

End Class
