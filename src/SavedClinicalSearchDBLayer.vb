Option Explicit On
Imports HWSCommon
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the clinical searches staff members have saved (SAVED_CLINICAL_SEARCH).
''' </summary>
Public Class SavedClinicalSearchDBLayer

    ''' <summary>
    ''' The searches saved by this staff member and those another member shared, by name. Each is
    ''' marked clean and not new; none gives an empty list.
    ''' </summary>
    Public Shared Function GetByStaffID(ByVal staffID As Integer) As SavedClinicalSearchs
        Dim col As New SavedClinicalSearchs
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            ' A row is returned when either test holds, so a member's own shared search appears
            ' once, not twice. Rows are sorted by name, and the staff ID is passed as a parameter
            ' rather than joined into the SQL text.
            cmd.CommandText = "select * from SAVED_CLINICAL_SEARCH where STAFF_ID = @STAFF_ID or SCS_IS_SHARED = '1' order by SCS_NAME"
            cmd.Parameters.Add(New FbParameter("@STAFF_ID", staffID))
            Dim rdr As IDataReader = hdlr.executeQry(cmd)
            While rdr.Read
                Dim cs As New SavedClinicalSearch
                cs.BeginEdit()
                cs.ID = DBFunction.DBToInt(rdr, "SCS_ID")
                cs.StaffID = DBFunction.DBToInt(rdr, "STAFF_ID")
                cs.Name = DBFunction.DBtoString(rdr("SCS_NAME"))
                cs.SearchText = DBFunction.DBtoString(rdr("SCS_SEARCH_TEXT"))
                cs.Query = DBFunction.DBtoString(rdr("SCS_QUERY"))
                ' The query treats the text '1' in SCS_IS_SHARED as shared, and DBToBool turns
                ' that stored value into IsShared.
                cs.IsShared = DBFunction.DBToBool(rdr("SCS_IS_SHARED"))
                cs.LastExecTime = DBFunction.DBToInt(rdr, "SCS_LAST_EXEC_TIME", True)
                ' The flags are cleared only after every property has been set, so setting the
                ' loaded values does not itself leave the search marked as changed or new.
                cs.clearDirty()
                cs.clearNew()
                cs.EndEdit()
                col.Add(cs)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: SavedClinicalSearchDBLayer Method: GetByStaffID " & ex.Message)
            ' Callers get only this fixed message. The underlying error text goes to the trace
            ' output alone, and only when TraceBS is enabled.
            Throw New Exception("Could not get saved clinical searches! (SavedClinicalSearchDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Return col
    End Function
End Class
