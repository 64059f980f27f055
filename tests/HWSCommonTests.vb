Imports System.Data
Imports System.Linq
Imports HWSCommon
Imports Xunit

' The common library's handler pool on a fresh database, and the SQL-literal and reader
' conversions that every DB layer builds its statements and reads its rows with.
<Collection("Database")>
Public Class HWSCommonTests

    ''' <summary>
    ''' The shared database fixture; xUnit hands the same instance to every class in the "Database"
    ''' collection and does not run those classes in parallel.
    ''' </summary>
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    Private Function NewTable() As String
        ' Twelve hex characters of a new Guid, upper-cased, give each test its own table, so tests
        ' never see each other's rows; the columns cover one of each type DBFunction converts.
        Dim name As String = "T_" & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpperInvariant()
        db.RunScript("create table " & name & " (ID integer, TXT varchar(40), FLAG char(1), DT date, TM time, TS timestamp, AMT numeric(12,2));")
        Return name
    End Function

    Private Function CountRows(ByVal table As String) As Integer
        Return CInt(ExecuteScalar("select count(*) from " & table))
    End Function

    <Fact>
    Public Sub FreedHandlerCommitsAndFailedHandlerRollsBack()
        Dim table As String = NewTable()
        Dim pool As DBPoolHandlerFactory = DBPoolHandlerFactory.GetInstance()

        Dim ok As IDBHandler = pool.getNewHandler()
        ok.executeCmd("insert into " & table & " (ID) values (1)")
        ' The second argument marks failure: False commits, as the count of 1 shows, and True
        ' rolls back.
        pool.freeDBHandler(ok, False)
        Assert.Equal(1, CountRows(table))

        Dim failed As IDBHandler = pool.getNewHandler()
        failed.executeCmd("insert into " & table & " (ID) values (2)")
        ' Work not yet freed is not seen by another handler.
        Assert.Equal(1, CountRows(table))
        pool.freeDBHandler(failed, True)
        Assert.Equal(1, CountRows(table))

        ' A rollback undoes the work so far; the handler goes on, and what follows is committed.
        Dim h As IDBHandler = pool.getNewHandler()
        h.executeCmd("insert into " & table & " (ID) values (3)")
        ' Rolling back with False keeps the handler usable; the insert of 3 is lost, while the
        ' parameterised insert of 4 is committed when h is freed, leaving IDs 1 and 4.
        h.rollbackTransaction(False)
        Dim cmd = h.getCommand()
        cmd.CommandText = "insert into " & table & " (ID, TXT) values (@id, @txt)"
        cmd.Parameters.AddWithValue("@id", 4)
        cmd.Parameters.AddWithValue("@txt", "x")
        h.executeCmd(cmd)
        ' The one-argument form commits.
        pool.freeDBHandler(h)
        ' Freeing again, or freeing Nothing, does nothing.
        pool.freeDBHandler(h, True)
        pool.freeDBHandler(Nothing, True)
        Dim t As DataTable = ReadTable("select ID from " & table & " order by ID")
        Assert.Equal(New Integer() {1, 4}, t.Rows.Cast(Of DataRow).Select(Function(row) CInt(row(0))).ToArray())
    End Sub

    <Fact>
    Public Sub LiteralsWrittenAndReadBack()
        Dim table As String = NewTable()
        Dim pool As DBPoolHandlerFactory = DBPoolHandlerFactory.GetInstance()
        Dim h As IDBHandler = pool.getNewHandler()
        ' Each *ToDB returns a ready SQL literal, so the statement is built by plain
        ' concatenation.
        h.executeCmd("insert into " & table & " values (" & DBFunction.IntToDB(7) & "," & DBFunction.StringToDB(" o'neil ") & "," & _
                     DBFunction.BoolToDB(True) & "," & DBFunction.DateToDB(#3/9/2024#) & "," & DBFunction.TimeToDB(#2:05:09 PM#) & "," & _
                     DBFunction.TimeStampToDB(#3/9/2024 2:05:09 PM#) & "," & DBFunction.DecimalToDB(12.5D) & ")")
        ' IntToDB(-1) writes null, as the reads below show, and so do a blank string and each
        ' Nothing date or time.
        h.executeCmd("insert into " & table & " values (" & DBFunction.IntToDB(-1) & "," & DBFunction.StringToDB("   ") & "," & _
                     DBFunction.BoolToDB("False") & "," & DBFunction.DateToDB(Nothing) & "," & DBFunction.TimeToDB(Nothing) & "," & _
                     DBFunction.TimeStampToDB(Nothing) & ", null)")
        pool.freeDBHandler(h)

        h = pool.getNewHandler()
        Try
            ' Because the second row's ID is null, "nulls last" puts the row with ID 7 first.
            Dim r As IDataReader = h.executeQry("select * from " & table & " order by ID nulls last")
            Assert.True(r.Read())
            Assert.Equal(7, DBFunction.DBToInt(r, "ID"))
            ' The text comes back trimmed and upper-cased, with its quote stored once.
            Assert.Equal("O'NEIL", DBFunction.DBtoString(r("TXT")))
            Assert.True(DBFunction.DBToBool(r("FLAG")))
            Assert.Equal(#3/9/2024#, DBFunction.DBToDate(r("DT")))
            Assert.Equal(#2:05:09 PM#.TimeOfDay, DBFunction.DBToTime(r("TM")).TimeOfDay)
            Assert.Equal(#3/9/2024 2:05:09 PM#, DBFunction.DBToTimeStamp(r("TS")))
            Assert.Equal(12.5D, DBFunction.DBToDecimal(r("AMT")))

            Assert.True(r.Read())
            ' For a null ID DBToInt returns -1, or 0 when its third argument is True.
            Assert.Equal(-1, DBFunction.DBToInt(r, "ID"))
            Assert.Equal(0, DBFunction.DBToInt(r, "ID", True))
            Assert.True(r.IsDBNull(r.GetOrdinal("TXT")))
            Assert.Equal("", DBFunction.DBtoString(r("TXT")))
            Assert.Equal("0", r("FLAG").ToString())
            Assert.False(DBFunction.DBToBool(r("FLAG")))
            Assert.Equal(Nothing, DBFunction.DBToDate(r("DT")))
            Assert.Equal(Nothing, DBFunction.DBToTimeStamp(r("TS")))
            ' DBToDecimal reads null as 0 by default and as -1 when its second argument is False.
            Assert.Equal(0D, DBFunction.DBToDecimal(r("AMT")))
            Assert.Equal(-1D, DBFunction.DBToDecimal(r("AMT"), False))
        Finally
            pool.freeDBHandler(h)
        End Try
    End Sub

    <Fact>
    Public Sub StringLiteralOptions()
        ' Blank is null, or '' when nulls are not allowed; text is trimmed, upper-cased unless
        ' told otherwise, and its quotes doubled.
        Assert.Equal("null", DBFunction.StringToDB(Nothing))
        Assert.Equal("''", DBFunction.StringToDB("  ", False, True, True))
        Assert.Equal("'Mc''Rae@x.com'", DBFunction.StringToDB("Mc'Rae@x.com", True, False))
        ' With throwex:=False an object that is not a string becomes "null"; by default it throws.
        Assert.Equal("null", DBFunction.StringToDB(New Object(), throwex:=False))
        Assert.ThrowsAny(Of Exception)(Function() DBFunction.StringToDB(New Object()))
        ' Booleans are stored as '1'/'0' and only "1" reads back as true.
        Assert.Equal("'0'", DBFunction.BoolToDB(""))
        Assert.False(DBFunction.DBToBool(DBNull.Value))
    End Sub

    <Fact>
    Public Sub DocumentStoreKeepsDocumentsUntilDeleted()
        ' StorePath is shared state; this test points it at a new folder, and the last line
        ' deletes that folder.
        DocumentStoreManager.StorePath = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "docstore-" & Guid.NewGuid().ToString("N"))
        Dim content As Byte() = System.Text.Encoding.UTF8.GetBytes("{\rtf1 letter}")
        Dim ms As New System.IO.MemoryStream()
        ms.Write(content, 0, content.Length)
        ' Stored from the start of the stream, whatever its position.
        Dim name As String = DocumentStoreManager.storeDocument(ms, 1234, "rtf")
        Assert.StartsWith("1234_", name)
        Assert.EndsWith(".RTF", name)
        ' The records keep the name upper-cased (StringToDB); it still finds the document.
        Assert.Equal(content, System.IO.File.ReadAllBytes(DocumentStoreManager.getDocument(name.ToUpperInvariant())))
        Assert.Equal(name, DocumentStoreManager.deleteDocument(name))
        ' Deleting a name that is already gone returns "-1" rather than throwing, while
        ' getDocument throws FileNotFoundException.
        Assert.Equal("-1", DocumentStoreManager.deleteDocument(name))
        Assert.Throws(Of System.IO.FileNotFoundException)(Function() DocumentStoreManager.getDocument(name))
        System.IO.Directory.Delete(DocumentStoreManager.StorePath, True)
    End Sub
End Class
