' Reads appointment types from the Appointment_Type table into an AppointmentTypes collection and
' writes changed ones back through database routines. Each public method takes a pooled handler
' from DBPoolHandlerFactory and returns it in a Finally block. GetAll passes the reader to Make,
' which fills each AppointmentType inside a BeginEdit/EndEdit pair, draws its icons and clears its
' dirty flag. Save inserts items whose ID is not positive through apptype_ins, which hands back
' the new ID. It updates dirty stored items through apptype_update and turns duplicate-name errors
' into readable messages.
Option Strict On
Public Class AppointmentTypeDBLayer

    ''' <summary>
    ''' Appends to the given collection and returns it. Any failure is traced and replaced by a
    ''' generic exception, so the database message reaches only the trace output.
    ''' </summary>
    Public Shared Function GetAll(ByVal col As AppointmentTypes) As AppointmentTypes
        Dim qry As String = "select * from Appointment_Type"
        Dim dbHandler As HWSCommon.IDBHandler = Nothing
        Try
            dbHandler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As IDataReader = dbHandler.executeQry(qry)
            col = Make(r, col)
        Catch ex As Exception

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)

            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: GetAll " & ex.Message)
            Throw New Exception("Could not retrieve appointment types! (GetAppointmentTypes)")
        Finally

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Walks every item: new ones are inserted, stored ones are updated only when IsDirty, and the
    ''' rest are skipped. Deleted items are written like any other, with IsDeleted passed as a
    ''' column value. Returns True when no exception occurs; failures arrive as exceptions.
    ''' </summary>
    Public Shared Function Save(ByVal col As AppointmentTypes) As Boolean

        Dim qry As String

        Dim dbHandler As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()


        Try

            For Each apt As AppointmentType In col
                If apt.IsNew Then
                    ' The argument order must match the parameter order of apptype_ins; the update
                    ' below uses the same order with ID in front. BkgShape is written by name,
                    ' which Make parses back.
                    qry = "select * from apptype_ins("
                    qry &= HWSCommon.DBFunction.StringToDB(apt.Name, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(apt.DisplayName, False, False, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(apt.Desc, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(apt.BkgShape.ToString(), False, True, True) & ","
                    qry &= CStr(HWSCommon.DBFunction.ColorToDB(apt.BkgColor)) & ","
                    qry &= HWSCommon.DBFunction.FontStyleToDB(apt.FontStyle) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(apt.FontType, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.IntToDB(apt.FontSize) & ","
                    qry &= CStr((HWSCommon.DBFunction.ColorToDB(apt.FontColor))) & ","
                    qry &= HWSCommon.DBFunction.IntToDB(apt.AppDuration) & ","
                    qry &= HWSCommon.DBFunction.IntToDB(apt.StaffID) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(apt.StaffCode, False, True, True) & ","
                    ' CStr of a Boolean gives "True" or "False", which BoolToDB then converts.
                    qry &= HWSCommon.DBFunction.BoolToDB(CStr(apt.IsDeleted))
                    qry &= ")"
                    Dim r As IDataReader

                    Try
                        r = dbHandler.executeQry(qry)

                        ' The first column of the first row is the new ID. If no row comes back,
                        ' the item keeps its non-positive ID and stays dirty, so the next Save
                        ' tries the insert again.
                        If r.Read Then
                            apt.ID = CInt(HWSCommon.DBFunction.DBToInt(r.Item(0).ToString, False))
                            apt.IsDirty = False
                            r.Close()

                        End If
                    Catch ex As Exception
                        ' Constraint names are matched in the message text, ignoring case. A
                        ' duplicate name or display name becomes a message naming the value, and
                        ' any other error is rethrown.
                        If InStr(ex.Message, "IAPPT_NAME", CompareMethod.Text) > 0 Then
                            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: save " & ex.Message)
                            Dim message As String = String.Format("Name: {0} already exists.", apt.Name)
                            Throw New Exception(message)
                        ElseIf InStr(ex.Message, "IAPPT_DISPLAYNAME", CompareMethod.Text) > 0 Then
                            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: save " & ex.Message)
                            Dim message As String = String.Format("Display Name: {0} already exists.", apt.DisplayName)
                            Throw New Exception(message)
                        Else
                            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: save " & ex.Message)
                            Throw ex
                        End If
                    End Try

                Else
                    ' Stored items that are not dirty cause no database call.
                    If apt.IsDirty Then
                        qry = "EXECUTE PROCEDURE apptype_update("
                        qry &= HWSCommon.DBFunction.IntToDB(apt.ID) & ","
                        qry &= HWSCommon.DBFunction.StringToDB(apt.Name, False, True, True) & ","
                        qry &= HWSCommon.DBFunction.StringToDB(apt.DisplayName, False, False, True) & ","
                        qry &= HWSCommon.DBFunction.StringToDB(apt.Desc, False, True, True) & ","
                        qry &= HWSCommon.DBFunction.StringToDB(apt.BkgShape.ToString(), False, True, True) & ","
                        qry &= CStr(HWSCommon.DBFunction.ColorToDB(apt.BkgColor)) & ","
                        qry &= HWSCommon.DBFunction.FontStyleToDB(apt.FontStyle) & ","
                        qry &= HWSCommon.DBFunction.StringToDB(apt.FontType, False, True, True) & ","
                        qry &= HWSCommon.DBFunction.IntToDB(apt.FontSize) & ","
                        qry &= CStr((HWSCommon.DBFunction.ColorToDB(apt.FontColor))) & ","
                        qry &= HWSCommon.DBFunction.IntToDB(apt.AppDuration) & ","
                        qry &= HWSCommon.DBFunction.IntToDB(apt.StaffID) & ","
                        qry &= HWSCommon.DBFunction.StringToDB(apt.StaffCode, False, True, True) & ","
                        qry &= HWSCommon.DBFunction.BoolToDB(CStr(apt.IsDeleted))
                        qry &= ")"

                        Try

                            dbHandler.executeCmd(qry)
                            ' Cleared only after the command succeeds, so an item that fails stays
                            ' dirty.
                            apt.IsDirty = False

                        Catch ex As Exception
                            If InStr(ex.Message, "IAPPT_NAME", CompareMethod.Text) > 0 Then
                                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: save " & ex.Message)
                                Dim message As String = String.Format("Name: {0} already exists.", apt.Name)
                                Throw New Exception(message)
                            ElseIf InStr(ex.Message, "IAPPT_DISPLAYNAME", CompareMethod.Text) > 0 Then
                                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: save " & ex.Message)
                                Dim message As String = String.Format("Display Name: {0} already exists.", apt.DisplayName)
                                Throw New Exception(message)
                            Else
                                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: AppointmentTypeDBLayer Method: save " & ex.Message)
                                Throw ex
                            End If
                        End Try

                    End If
                End If
            Next
        Catch ex As Exception
            ' Runs for the first failing item. Items handled before it keep their new IDs and
            ' cleared dirty flags in memory.
            dbHandler.rollbackTransaction(False)
            Throw ex
        Finally

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler, False)
            
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Each row is loaded inside BeginEdit/EndEdit, so the object comes out with its edit
    ''' committed, and a later CancelEdit restores the loaded values instead of raising RemoveMe. A
    ''' row whose conversion throws is left out of the collection without notice.
    ''' </summary>
    Private Shared Function Make(ByVal r As IDataReader, ByVal col As AppointmentTypes) As AppointmentTypes
        While r.Read
            Try
                Dim appt As New AppointmentType
                With appt
                    .BeginEdit()
                    .ID = CType(HWSCommon.DBFunction.DBToInt(r.Item("ID"), False), Integer)
                    .AppDuration = CType(HWSCommon.DBFunction.DBToInt(r.Item("APPDURATION"), False), Integer)
                    .BkgColor = HWSCommon.DBFunction.DBtoColor(r.Item("BKCOLOR"))
                    ' A shape name that is unknown or cannot be parsed leaves BkgShape at NONE.
                    Try
                        .BkgShape = CType(System.Enum.Parse(GetType(AppointmentType.Shape), HWSCommon.DBFunction.DBtoString(r.Item("BKSHAPE"))), AppointmentType.Shape)
                    Catch ex As Exception
                        'shape does not exist
                    End Try
                    .Desc = HWSCommon.DBFunction.DBtoString(r.Item("DESCRIPTION"))
                    .DisplayName = HWSCommon.DBFunction.DBtoString(r.Item("DISPLAYNAME"))
                    ' FontStyle is set through the four flag properties, which the icon drawing
                    ' below reads.
                    .FontStyle = HWSCommon.DBFunction.DBToFontStyle(r.Item("FONTSTYLE"))
                    .FontColor = HWSCommon.DBFunction.DBtoColor(r.Item("FONTCOLOR"))
                    .FontSize = HWSCommon.DBFunction.DBToInt(r.Item("FONTSIZE"), False)
                    .FontType = HWSCommon.DBFunction.DBtoString(r.Item("FONTTYPE"))
                    .IsDeleted = HWSCommon.DBFunction.DBToBool(r.Item("ISDELETED"))
                    .Name = HWSCommon.DBFunction.DBtoString(r.Item("NAME"))
                    .StaffCode = HWSCommon.DBFunction.DBtoString(r.Item("STAFFCODE"))
                    .StaffID = HWSCommon.DBFunction.DBToInt(r.Item("STAFFID"), False)
                    ' EndEdit raises PropertyChanged with "All" once per row.
                    .EndEdit()
                    ' Icons are drawn only after all fields are set, so they reflect the loaded
                    ' values.
                    .RedrawIcon()
                    ' The setters and the icon assignments all mark the object dirty, so the flag
                    ' is cleared last.
                    .IsDirty = False
                End With
                col.Add(appt)
            Catch ex As Exception

            End Try
        End While
        col.isDirty = False

        Return col
    End Function

End Class
