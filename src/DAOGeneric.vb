' Runs any SELECT text and returns its rows as a new DataTable, borrowing a pooled database
' handler and giving it back in Finally whether the fill succeeds or throws.
Option Explicit On
Imports System.Data
Imports HWSCommon

''' <summary>
''' Pour les requetes generiques 
''' </summary>
''' <remarks></remarks>
Public Class DAOGeneric

    Public Shared Function ExecuteSelect(ByVal qry As String) As DataTable
        Dim dt As New DataTable
        Dim h As IDBHandler = Nothing
        Try
            h = DBPoolHandlerFactory.getInstance.getNewHandler
            h.fillDataTable(dt, qry)
            Return dt
        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try
    End Function

End Class
