' Reads and saves DeviceProperties rows in the Devices table using pooled database handlers.
' GetDeviceProperties passes the reader to Make, which builds one object per row. Save picks an
' insert or update procedure from the object's IsNew and IsDirty flags and turns a UQ_DEVICES_CODE
' constraint violation into a readable duplicate-code message. Option Strict Off lets Make pass an
' integer to Enum.Parse and assign its Object result to the enum properties without explicit
' casts.
Option Strict Off

Imports HWSCommon

Public Class DevicesDBLayer
#Region "Public Methods"

    Public Shared Function GetDeviceProperties() As DevicePropertiess
        Dim newHandler As IDBHandler
        Dim SQL As String = "select * from Devices"
        Dim reader As IDataReader

        Try
            newHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            reader = newHandler.executeQry(SQL)
            ' Any failure is logged with its original message and replaced by a generic exception,
            ' so callers only learn that the load failed.
            Return Make(reader)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: DevicePropertiesDBLayer " & "Method: GetDeviceProperties " & ex.Message)
            Throw New Exception("Could not retrieve Devices! (GetDeviceProperties)")
        Finally
            Call DBPoolHandlerFactory.GetInstance().freeDBHandler(newHandler)
        End Try
    End Function

    ''' <summary>
    ''' Returns True on success or when nothing needed saving; every failure is thrown after
    ''' rollbackTransaction on the handler.
    ''' </summary>
    Public Shared Function Save(ByVal obj As DeviceProperties) As Boolean
        Dim hdl As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            Dim Qry As String
            Dim reader As IDataReader
            ' Inserts run regardless of IsDirty and read the new key from the first result column;
            ' updates run only for dirty objects.
            If obj.IsNew Then
                Qry = "select * from devices_ins("
                Qry &= DBFunction.StringToDB(obj.Name) & ","
                Qry &= DBFunction.StringToDB(obj.Code) & ","
                Qry &= DBFunction.StringToDB(obj.Desc) & ","
                Qry &= DBFunction.BoolToDB(obj.IsDeleted) & ","
                Qry &= DBFunction.IntToDB(obj.DeviceType) & ","
                Qry &= DBFunction.IntToDB(obj.DeviceCategory) & ","
                Qry &= DBFunction.StringToDB(obj.Exe)
                Qry &= ")"
                Try
                    reader = hdl.executeQry(Qry)
                    If reader.Read() Then
                        obj.ID = DBFunction.DBToInt(reader.Item(0).ToString, False)
                        obj.IsDirty = False
                        reader.Close()
                    End If
                Catch ex As Exception
                    ' The constraint is recognised by its name anywhere in the database message,
                    ' ignoring case; other errors are rethrown unchanged with Throw.
                    If InStr(ex.Message, "UQ_DEVICES_CODE", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: DevicePropertiesDBLayer " & "Method: save " & ex.Message)
                        Dim errMesg As String = String.Format("Device Code: {0} already exists.", obj.Code)
                        Throw New Exception(errMesg)
                    Else
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: DevicePropertiesDBLayer " & "Method: save " & ex.Message)
                        Throw
                    End If
                End Try
            ElseIf obj.IsDirty Then
                Qry = "execute procedure devices_upd("
                Qry &= DBFunction.IntToDB(obj.ID) & ","
                Qry &= DBFunction.StringToDB(obj.Name) & ","
                Qry &= DBFunction.StringToDB(obj.Code) & ","
                Qry &= DBFunction.StringToDB(obj.Desc) & ","
                Qry &= DBFunction.BoolToDB(obj.IsDeleted) & ","
                Qry &= DBFunction.IntToDB(obj.DeviceType) & ","
                Qry &= DBFunction.IntToDB(obj.DeviceCategory) & ","
                Qry &= DBFunction.StringToDB(obj.Exe)
                Qry &= ")"
                Try
                    hdl.executeCmd(Qry)
                    obj.IsDirty = False
                Catch ex As Exception
                    If InStr(ex.Message, "UQ_DEVICES_CODE", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: DevicePropertiesDBLayer " & _
                               "Method: save " & ex.Message)
                        Dim errMesg As String = String.Format("Device Code: {0} already exists.", obj.Code)
                        Throw New Exception(errMesg)
                    Else
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: DevicePropertiesDBLayer " & _
                               "Method: save " & ex.Message)
                        Throw
                    End If
                End Try
            End If
        Catch ex As Exception
            ' Reached by both the duplicate-code exception and rethrown errors, so the handler is
            ' rolled back before it returns to the pool.
            hdl.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return True
    End Function

#End Region

#Region "Private Methods"

    Private Shared Function Make(ByVal r As IDataReader) As DevicePropertiess
        Dim obj As DeviceProperties
        Dim mList As DevicePropertiess = New DevicePropertiess

        ' Any exception while reading or converting a row is swallowed and that row left out, so
        ' the list may hold fewer objects than rows.
        While r.Read
            Try
                obj = New DeviceProperties()
                With obj
                    .ID = DBFunction.DBToInt(r.Item("ID"), False)
                    .Code = DBFunction.DBtoString(r.Item("CODE"))
                    .Name = DBFunction.DBtoString(r.Item("NAME"))
                    .Desc = DBFunction.DBtoString(r.Item("DESCRIPTION"))
                    .Exe = DBFunction.DBtoString(r.Item("EXEPATH"))
                    .DeviceType = System.Enum.Parse(GetType(DeviceProperties.EnmDeviceType), DBFunction.DBToInt(r.Item("DEVICETYPE"), False))
                    .DeviceCategory = System.Enum.Parse(GetType(DeviceProperties.EnmDeviceCategory), DBFunction.DBToInt(r.Item("DEVICECATEGORY"), False))
                    .IsDeleted = CType(DBFunction.DBToBool(r.Item("ISDELETED")), Boolean)
                    ' Cleared after all fields are set, so the loaded object reports no pending
                    ' changes.
                    .IsDirty = False
                End With
                mList.Add(obj)
            Catch ex As Exception
            End Try
        End While

        Return (mList)
    End Function

#End Region

End Class
