Imports FirebirdSql.Data.FirebirdClient

Namespace Global.HWSCommon

    ''' <summary>
    ''' A database handler as DBPoolHandlerFactory hands it out: one open connection with its own
    ''' transaction. Everything run through it belongs to that transaction until the factory frees
    ''' the handler (commit, or rollback when freed as failed).
    ''' </summary>
    Public Interface IDBHandler
        ''' <summary>Runs a query and returns the open reader.</summary>
        Function executeQry(ByVal sql As String) As IDataReader
        Function executeQry(ByVal cmd As IDbCommand) As IDataReader
        ''' <summary>Runs a statement (DML or "execute procedure") and returns the rows affected.</summary>
        Function executeCmd(ByVal sql As String) As Integer
        Function executeCmd(ByVal cmd As IDbCommand) As Integer
        ''' <summary>A new command bound to this handler's connection and transaction.</summary>
        Function getCommand() As FbCommand
        Function getDataTable(ByVal sql As String) As DataTable
        Sub fillDataTable(ByVal table As DataTable, ByVal sql As String)
        Sub saveDataTable(ByVal table As DataTable, ByVal sql As String)
        ''' <summary>
        ''' Undoes the work done so far and starts a new transaction, so the handler stays usable
        ''' and can still be freed. throwex False swallows a failure of the rollback itself.
        ''' </summary>
        Sub rollbackTransaction(Optional ByVal throwex As Boolean = True)
    End Interface

End Namespace
