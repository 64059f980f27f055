' Loads and saves ManagementFees rows in MANAGEMENT_FEES and ManagementProviderFees rows in
' MANAGEMENT_PROVIDERFEES, building SQL strings and running them on pooled database handlers. Each
' method takes a handler from DBPoolHandlerFactory and hands it back on both success and failure.
' Readers fill objects through populateObject or setManagementProviderFees, which end with the
' dirty flag cleared, so freshly loaded objects are not resent unchanged. Save walks a collection,
' calling an insert procedure for new items and reading back the new key, or an update procedure
' for changed existing items.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports HWSCommon.DBFunction

Public Class ManagementFeesDbLayer
#Region " Name Constants "
	Private Const TABLE_NAME As String		= "MANAGEMENT_FEES"
	Private Const INS_PROC As String		= "MANAGEMENT_FEES_INSERT"
	Private Const UPD_PROC As String		= "MANAGEMENT_FEES_UPDATE"
	
	Private Const ID_FIELD As String		= "MANAGEMENT_FEES_ID"

#End Region
    Public Shared Function GetProviderFees(Optional ByVal provider As String = Nothing) As ManagementProviderFeess
        Dim _sql As String = "select * from MANAGEMENT_PROVIDERFEES "
        ' A Nothing or blank provider returns every provider-fee row; otherwise the rows are
        ' filtered by staff code, quoted through StringToDB.
        If Not HWSCommon.MdlCommon.IsBlank(provider) Then
            _sql += " WHERE STAFF_CODE = " + HWSCommon.DBFunction.StringToDB(provider, False, True, True)
        End If
        Return GetProviderFeesQuery(_sql)
    End Function
    ' ---------------------------------------------------------------------
    ' Get Provider Fees
    Private Shared Function GetProviderFeesQuery(ByVal sql As String) As ManagementProviderFeess
        ' An empty collection is returned when no row matches.
        Dim col As New ManagementProviderFeess()
        Dim pr As ManagementProviderFees
        Dim handler As HWSCommon.IDBHandler
        Dim r As IDataReader
        Dim _sql As String = sql

        Try
            handler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            r = handler.executeQry(_sql)
            While r.Read
                pr = New ManagementProviderFees
                setManagementProviderFees(r, pr)
                col.Add(pr)

            End While

        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: ManagmentFeesDBLayer Method: GetProviderFeesQuery " & ex.Message)
            Debug.WriteLine("ManagmentFeesDBLayer :GetProviderFeesQuery: " & ex.Message)
            Throw ex
        Finally
            ' The handler is returned to the pool on both success and failure.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        End Try

        Return col
    End Function

    ' --------------------------------------------------------------------
    Public Shared Function SaveProviderFees(ByVal obj As ManagementProviderFees) As Boolean
        Dim handler As HWSCommon.IDBHandler
        Dim sql As String
        ' Inserts are run as a query so the procedure's output row can be read back as the new ID;
        ' updates run as a command with the ID as the first of nine arguments. Placeholder order
        ' must match the procedures' parameter order.
        Dim insStr As String = "SELECT * FROM MANAGEMENT_PROVIDERFEES_INSERT " & _
                            " ( {0}, {1}, {2}, {3}, {4}, {5}, {6}, {7} )"

        Dim updStr As String = "EXECUTE PROCEDURE MANAGEMENT_PROVIDERFEES_UPDATE " & _
                             " ( {0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8} )"
        Try
            handler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()


            ' Clean objects are skipped entirely, and the function still returns True.
            If obj.IsDirty Then
                If obj.IsNew Then
                    sql = String.Format(insStr, _
                                        HWSCommon.DBFunction.StringToDB(obj.StaffCode, False, True, True), _
                                        HWSCommon.DBFunction.IntToDB(obj.StaffID), _
                                        HWSCommon.DBFunction.BoolToDB(obj.IsPercent), _
                                        HWSCommon.DBFunction.BoolToDB(obj.IsFixed), _
                                        HWSCommon.DBFunction.NumToDB(obj.Percent), _
                                        HWSCommon.DBFunction.NumToDB(obj.FixedAmt), _
                                                               HWSCommon.DBFunction.StringToDB(obj.PcntType, False, True, True), _
                                                               HWSCommon.DBFunction.StringToDB(obj.FxType, False, True, True))


                    Dim r As IDataReader = handler.executeQry(sql)
                    While (r.Read)
                        ' The new key is read from column 0; if several rows came back, the last
                        ' one wins.
                        obj.ID = HWSCommon.DBFunction.IntToDB(r(0))
                        obj.IsDirty = False
                    End While
                Else
                    sql = String.Format(updStr, _
                                        IntToDB(obj.ID), _
                                        HWSCommon.DBFunction.StringToDB(obj.StaffCode, False, True, True), _
                                        HWSCommon.DBFunction.IntToDB(obj.StaffID), _
                                        HWSCommon.DBFunction.BoolToDB(obj.IsPercent), _
                                        HWSCommon.DBFunction.BoolToDB(obj.IsFixed), _
                                        HWSCommon.DBFunction.NumToDB(obj.Percent), _
                                        HWSCommon.DBFunction.NumToDB(obj.FixedAmt), _
                                        HWSCommon.DBFunction.StringToDB(obj.PcntType, False, True, True), _
                                        HWSCommon.DBFunction.StringToDB(obj.FxType, False, True, True))
                    handler.executeCmd(sql)
                    obj.IsDirty = False
                End If
            End If

        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: ManagementFeesDBLayer Method: SaveProviderFees " + ex.Message)
            ' Any failure surfaces with this fixed message; the original message goes only to the
            ' trace output.
            Throw New Exception("Could not retrieve Management Fees for Provider! (SaveProviderFees)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        End Try

        Return True
    End Function
    Private Shared Sub setManagementProviderFees(ByVal r As IDataReader, ByVal obj As ManagementProviderFees)
        obj.ID = HWSCommon.DBFunction.DBToInt(r("ID"), False)
        obj.IsFixed = HWSCommon.DBFunction.DBToBool(r("ISFIXED"))
        obj.IsPercent = HWSCommon.DBFunction.DBToBool(r("ISPERCENT"))
        ' The integer column is passed to Enum.Parse as text, and a numeric string parses to the
        ' member with that underlying value.
        obj.PcntType = CType([Enum].Parse(GetType(ManagementProviderFees.PercentType), HWSCommon.DBFunction.DBToInt(r("PERCENTTYPE"), False)), ManagementProviderFees.PercentType)
        obj.FxType = CType([Enum].Parse(GetType(ManagementProviderFees.FixedType), HWSCommon.DBFunction.DBToInt(r("FIXEDPERIOD"), False)), ManagementProviderFees.FixedType)
        obj.FixedAmt = HWSCommon.DBFunction.DBToNum(r("AMTFIXED"))
        obj.Percent = HWSCommon.DBFunction.DBToNum(r("AMTPERCENT"))
        ' Attaches a fresh StaffDetails; only StaffID and StaffCode come from the row, and
        ' clearDirty keeps this placeholder from reading as changed.
        obj.Staff = New StaffDetails
        obj.StaffID = HWSCommon.DBFunction.DBToInt(r("STAFF_ID"), False)
        obj.StaffCode = HWSCommon.DBFunction.DBtoString(r("STAFF_CODE"))
        obj.IsDirty = False
        obj.Staff.clearDirty()


    End Sub

    ' ======================================================================
    Public Shared Sub delete(ByVal item As ManagementFees)
        Dim handler As HWSCommon.IDBHandler

        ' An ID of 0 or below means the item was never saved, so nothing is deleted and no handler
        ' is taken.
        If item.ID > 0 Then
            Try

                Dim strSQL As String = "delete from MANAGEMENT_FEES " & _
                "where MANAGEMENT_FEES_ID = " & item.ID

                handler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
                handler.executeCmd(strSQL)
            Catch ex As Exception
                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error reader ManagementFees method getSingle:" & ex.Message)
                Throw ex
            Finally
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
            End Try
        End If
    End Sub

    Private Shared Sub populateObject(ByVal item As ManagementFees, ByVal reader As IDataReader)
        ' Loading inside an edit session suppresses per-field PropertyChanged; EndEdit then raises
        ' one "All" notification when any setter changed a value, and ends the object's "editable
        ' new" state.
        item.BeginEdit()
        item.ID = HWSCommon.DBFunction.DBToInt(reader, ID_FIELD, False)
        item.ManagementFeePercent = HWSCommon.DBFunction.DBToDecimal(reader, "MANAGEMENT_FEES_PERCENT", True)
        item.ServiceName = HWSCommon.DBFunction.DBtoString(reader("SERVICE_DESCRIPTION").ToString)
        ' ServiceCode is set after ServiceName, so the lookup replaces ServiceName and ServiceID
        ' with the matched service's values; a code not found raises a BillException and aborts
        ' the load.
        item.ServiceCode = HWSCommon.DBFunction.DBtoString(reader("SERVICE_CODE").ToString)
        ' Runs after all setters, so the loaded object ends clean and not new and will save as an
        ' update.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row matches, even if an existing instance was passed in as i.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ManagementFees = Nothing) As ManagementFees
        Dim item As ManagementFees
        Dim handler As HWSCommon.IDBHandler

        Try
            handler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim Reader As IDataReader = handler.executeQry(str)
            If Reader.Read Then
                If i Is Nothing Then
                    item = New ManagementFees
                Else
                    item = i
                End If

                populateObject(item, Reader)

            End If

        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error reader ManagementFees method getSingle:" & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        End Try

        Return item
    End Function

    Private Shared Function getCollection(ByVal str As String) As ManagementFeess
        Dim col As New ManagementFeess()
        Dim item As ManagementFees
        Dim handler As HWSCommon.IDBHandler

        Try
            handler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()

            Dim Reader As IDataReader = handler.executeQry(str)
            While Reader.Read
                item = New ManagementFees
                populateObject(item, Reader)
                col.Add(item)
            End While
            col.setIsDirty(False)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error reader ManagementFees method getCollection:" & ex.Message)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        End Try

        Return col
    End Function

    ' getById
    Public Shared Function GetByID(ByVal id As Integer) As ManagementFees
        Return getSingle("select * from MANAGEMENT_FEES " & _
                          "where MANAGEMENT_FEES_ID = " & id, Nothing)
    End Function

    Public Shared Function GetAll() As ManagementFeess
        Return getCollection("select * from MANAGEMENT_FEES")
    End Function

    ' Save collection
    Public Shared Sub Save(ByVal col As ManagementFeess)
        Dim handler As HWSCommon.IDBHandler
        Dim Reader As IDataReader
        Dim Obj As ManagementFees
        Dim Insert As Boolean = False
        Dim sql As String
        Try

            handler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            For Each Obj In col
                If Obj.IsNew Then
                    ' Each argument is appended with a trailing comma and TrimEnd strips the last
                    ' one; new items pass (code, percent, name), existing items pass (id, code,
                    ' percent, name).
                    sql = "select * from MANAGEMENT_FEES_INSERT("
                    Insert = True
                Else
                    sql = "execute procedure MANAGEMENT_FEES_UPDATE("
                    Insert = False
                    sql += Obj.ID & ","
                End If
                sql += HWSCommon.DBFunction.StringToDB(Obj.ServiceCode, False, True, True) & ","
                ' Uses the getter, so the stored percent is rounded to two decimals.
                sql += HWSCommon.DBFunction.DecimalToDB(Obj.ManagementFeePercent) & ","
                sql += HWSCommon.DBFunction.StringToDB(Obj.ServiceName, False, True, True) & ","
                sql = sql.TrimEnd(New Char() {","c})
                sql += ")"
                ' New items are inserted whatever their dirty flag; existing items are sent only
                ' when dirty.
                If Insert Then
                    Reader = handler.executeQry(sql)
                    If Reader.Read Then
                        Obj.ID = Reader.Item(0)
                    End If
                ElseIf Obj.IsDirty Then
                    handler.executeCmd(sql)
                End If
                ' Every item ends clean and not new, including unchanged ones that were skipped.
                Obj.clearDirty() 'obj is clean 
                Obj.clearNew()
            Next

            col.clearDirty() ' Collection is clean
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        Catch ex As Exception
            ' The failure path frees the handler with True where success passes False; items
            ' handled before the failure keep their cleared flags.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error saving ManagementFees method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

End Class
