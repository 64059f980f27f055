Imports System.IO
Imports System.Text
Imports FirebirdSql.Data.FirebirdClient
Imports Xunit

''' <summary>
''' A fresh Firebird database for the tests that need one: created under /tmp on the server at
''' 127.0.0.1:3050 as SYSDBA (password from ISC_PASSWORD, else the package's SYSDBA.password
''' file), built from every db/schema/*.sql script in file-name order, and set as
''' FBDBHandler's database. It is dropped when the test run ends.
''' Tests that use it belong to the collection "Database".
''' </summary>
Public Class TestDatabase
    Implements IDisposable

    Public Const Host As String = "127.0.0.1"
    Private Const PasswordFile As String = "/etc/firebird/3.0/SYSDBA.password"

    Public ReadOnly Property DatabasePath As String
    Public ReadOnly Property ConnectionString As String

    Public Sub New()
        DatabasePath = Path.Combine(Path.GetTempPath(), "alldataobjects-test-" & Guid.NewGuid().ToString("N") & ".fdb")
        Dim b As New FbConnectionStringBuilder()
        b.DataSource = Host
        b.Port = 3050
        b.Database = DatabasePath
        b.UserID = "SYSDBA"
        b.Password = SysdbaPassword()
        b.Dialect = 3
        b.Charset = "UTF8"
        ConnectionString = b.ToString()

        FbConnection.CreateDatabase(ConnectionString, 8192, True, False)
        For Each script As String In SchemaScripts()
            RunScript(File.ReadAllText(script))
        Next

        HWSCommon.FBDBHandler.DBIP = Host
        HWSCommon.FBDBHandler.DBPath = DatabasePath
        HWSCommon.FBDBHandler.connStr = ConnectionString
    End Sub

    Private Shared Function SysdbaPassword() As String
        Dim pwd As String = Environment.GetEnvironmentVariable("ISC_PASSWORD")
        If Not String.IsNullOrEmpty(pwd) Then Return pwd
        For Each line As String In File.ReadAllLines(PasswordFile)
            If line.StartsWith("ISC_PASSWORD=") Then Return line.Substring("ISC_PASSWORD=".Length).Trim().Trim(""""c)
        Next
        Throw New InvalidOperationException("No SYSDBA password: set ISC_PASSWORD")
    End Function

    ''' <summary>db/schema/*.sql of the repository, in file-name order.</summary>
    Public Shared Function SchemaScripts() As String()
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(dir.FullName, "db", "schema"))
            dir = dir.Parent
        End While
        If dir Is Nothing Then Throw New DirectoryNotFoundException("db/schema not found above " & AppDomain.CurrentDomain.BaseDirectory)
        Dim files As String() = Directory.GetFiles(Path.Combine(dir.FullName, "db", "schema"), "*.sql")
        Array.Sort(files, StringComparer.Ordinal)
        Return files
    End Function

    ''' <summary>
    ''' Runs a script statement by statement, each committed on its own. Statements end with the
    ''' terminator, ";" unless "SET TERM x ;" changed it; lines starting with "--" are skipped.
    ''' </summary>
    Public Sub RunScript(ByVal script As String)
        Dim term As String = ";"
        Dim stmt As New StringBuilder()
        Using conn As New FbConnection(ConnectionString)
            conn.Open()
            For Each raw As String In script.Replace(vbCr, "").Split(ControlChars.Lf)
                Dim line As String = raw.TrimEnd()
                Dim t As String = line.Trim()
                If stmt.Length = 0 AndAlso (t = "" OrElse t.StartsWith("--")) Then Continue For
                If stmt.Length = 0 AndAlso t.ToUpperInvariant().StartsWith("SET TERM ") Then
                    Dim parts As String() = t.Substring(9).Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    term = parts(0)
                    Continue For
                End If
                stmt.AppendLine(line)
                If t.EndsWith(term) Then
                    Dim sql As String = stmt.ToString().TrimEnd()
                    sql = sql.Substring(0, sql.Length - term.Length)
                    stmt.Clear()
                    Using cmd As New FbCommand(sql, conn)
                        Try
                            cmd.ExecuteNonQuery()
                        Catch ex As FbException
                            Throw New InvalidOperationException("Schema statement failed: " & ex.Message & vbLf & sql, ex)
                        End Try
                    End Using
                End If
            Next
        End Using
        If stmt.ToString().Trim() <> "" Then Throw New InvalidOperationException("Statement without terminator " & term & ": " & stmt.ToString())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        FbConnection.ClearAllPools()
        Try
            FbConnection.DropDatabase(ConnectionString)
        Catch ex As FbException
            ' A connection still open elsewhere keeps the file; it lies under /tmp.
        End Try
    End Sub
End Class

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of TestDatabase)
End Class

''' <summary>
''' One statement on the test database (FBDBHandler's connection string), committed on its own:
''' the rows a test sets up, and what it reads back, outside the library.
''' </summary>
Public Module TestDatabaseSql
    ''' <summary>The first column of the first row (Nothing when there is none), also of an insert or update ... returning.</summary>
    Public Function ExecuteScalar(ByVal sql As String) As Object
        Using conn As New FbConnection(HWSCommon.FBDBHandler.connStr)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The rows a query gives.</summary>
    Public Function ReadTable(ByVal sql As String) As DataTable
        Dim t As New DataTable()
        Using da As New FbDataAdapter(sql, HWSCommon.FBDBHandler.connStr)
            da.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>Runs a statement; its parameters @p0, @p1, ... take the values in order.</summary>
    Public Sub ExecuteSql(ByVal sql As String, ByVal ParamArray values As Object())
        Using conn As New FbConnection(HWSCommon.FBDBHandler.connStr)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A patient ID no other test uses, from the patients' generator (no PATIENT row is made).</summary>
    Public Function NewPatientID() As Integer
        Return CInt(ExecuteScalar("select gen_id(GEN_PATIENT_ID, 1) from rdb$database"))
    End Function

    ''' <summary>Ten letters and digits no other test uses, for the names of a test's own rows.</summary>
    Public Function Tag() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant()
    End Function
End Module
