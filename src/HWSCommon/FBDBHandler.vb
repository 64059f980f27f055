Imports FirebirdSql.Data.FirebirdClient

Namespace Global.HWSCommon

    ''' <summary>
    ''' The Firebird handler. The Shared settings DBIP and DBPath (or a whole connStr) point the
    ''' library at a database; there is no built-in address.
    ''' </summary>
    Public Class FBDBHandler
        Implements IDBHandler

        Private Shared mDBIP As String = ""
        Private Shared mDBPath As String = ""
        Private Shared mConnStr As String = ""

        ''' <summary>Host of the Firebird server.</summary>
        Public Shared Property DBIP() As String
            Get
                Return mDBIP
            End Get
            Set(ByVal value As String)
                mDBIP = value
            End Set
        End Property

        ''' <summary>Path (or alias) of the database on the server.</summary>
        Public Shared Property DBPath() As String
            Get
                Return mDBPath
            End Get
            Set(ByVal value As String)
                mDBPath = value
            End Set
        End Property

        ''' <summary>
        ''' The connection string. When none has been set, it is built from DBIP and DBPath with
        ''' the user and password of the environment variables ISC_USER and ISC_PASSWORD.
        ''' </summary>
        Public Shared Property connStr() As String
            Get
                If Not String.IsNullOrEmpty(mConnStr) Then
                    Return mConnStr
                End If
                Dim b As New FbConnectionStringBuilder()
                b.DataSource = mDBIP
                b.Database = mDBPath
                b.UserID = If(Environment.GetEnvironmentVariable("ISC_USER"), "SYSDBA")
                b.Password = If(Environment.GetEnvironmentVariable("ISC_PASSWORD"), "")
                b.Port = 3050
                b.Dialect = 3
                b.Charset = "UTF8"
                Return b.ToString()
            End Get
            Set(ByVal value As String)
                mConnStr = value
            End Set
        End Property

        Private mConn As FbConnection
        Private mTrans As FbTransaction

        Friend Sub New()
            Dim cs As String = connStr
            ' The drug-database API reads the drug tables of the same database.
            MIMS.Abbreviated.FT.FTLayer.ConnectionString = cs
            mConn = New FbConnection(cs)
            mConn.Open()
            mTrans = mConn.BeginTransaction()
        End Sub

        Friend ReadOnly Property IsOpen() As Boolean
            Get
                Return mConn IsNot Nothing
            End Get
        End Property

        Private Function bind(ByVal cmd As IDbCommand) As IDbCommand
            cmd.Connection = mConn
            cmd.Transaction = mTrans
            Return cmd
        End Function

        Public Function executeQry(ByVal sql As String) As IDataReader Implements IDBHandler.executeQry
            Return New FbCommand(sql, mConn, mTrans).ExecuteReader()
        End Function

        Public Function executeQry(ByVal cmd As IDbCommand) As IDataReader Implements IDBHandler.executeQry
            Return bind(cmd).ExecuteReader()
        End Function

        Public Function executeCmd(ByVal sql As String) As Integer Implements IDBHandler.executeCmd
            Using cmd As New FbCommand(sql, mConn, mTrans)
                ' A selectable procedure runs only as its rows are fetched, so a select is read through.
                If sql.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase) Then
                    Using r As FbDataReader = cmd.ExecuteReader()
                        While r.Read()
                        End While
                    End Using
                    Return -1
                End If
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function executeCmd(ByVal cmd As IDbCommand) As Integer Implements IDBHandler.executeCmd
            Return bind(cmd).ExecuteNonQuery()
        End Function

        Public Function getCommand() As FbCommand Implements IDBHandler.getCommand
            Return New FbCommand(String.Empty, mConn, mTrans)
        End Function

        Public Function getDataTable(ByVal sql As String) As DataTable Implements IDBHandler.getDataTable
            Dim dt As New DataTable()
            fillDataTable(dt, sql)
            Return dt
        End Function

        Public Sub fillDataTable(ByVal table As DataTable, ByVal sql As String) Implements IDBHandler.fillDataTable
            Using da As New FbDataAdapter(New FbCommand(sql, mConn, mTrans))
                da.Fill(table)
            End Using
        End Sub

        ''' <summary>
        ''' Writes the table's added, changed and deleted rows back to the table that sql selects
        ''' from, with the commands FbCommandBuilder derives from it.
        ''' </summary>
        Public Sub saveDataTable(ByVal table As DataTable, ByVal sql As String) Implements IDBHandler.saveDataTable
            Using da As New FbDataAdapter(New FbCommand(sql, mConn, mTrans))
                Using cb As New FbCommandBuilder(da)
                    da.InsertCommand = cb.GetInsertCommand()
                    da.UpdateCommand = cb.GetUpdateCommand()
                    da.DeleteCommand = cb.GetDeleteCommand()
                    For Each c As FbCommand In New FbCommand() {da.InsertCommand, da.UpdateCommand, da.DeleteCommand}
                        c.Transaction = mTrans
                    Next
                    da.Update(table)
                End Using
            End Using
        End Sub

        Public Sub rollbackTransaction(Optional ByVal throwex As Boolean = True) Implements IDBHandler.rollbackTransaction
            Try
                If mTrans IsNot Nothing Then
                    mTrans.Rollback()
                    mTrans.Dispose()
                End If
                mTrans = mConn.BeginTransaction()
            Catch ex As Exception
                If throwex Then Throw
            End Try
        End Sub

        ''' <summary>Ends the handler: commits (or rolls back when failed) and closes the connection.</summary>
        Friend Sub close(ByVal failed As Boolean)
            If mConn Is Nothing Then Return
            Try
                If mTrans IsNot Nothing Then
                    If failed Then
                        mTrans.Rollback()
                    Else
                        mTrans.Commit()
                    End If
                    mTrans.Dispose()
                End If
            Finally
                mTrans = Nothing
                mConn.Close()
                mConn.Dispose()
                mConn = Nothing
            End Try
        End Sub
    End Class

End Namespace
