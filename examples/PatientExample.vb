Imports System.IO
Imports System.Text
Imports FirebirdSql.Data.FirebirdClient
Imports AllDataObjects

''' <summary>
''' The library at work: makes a fresh database from db/schema on the local Firebird server, points
''' FBDBHandler at it, registers two patients of one family, finds one by name and prints what it
''' read back. The SYSDBA password comes from ISC_PASSWORD, else the server package's
''' SYSDBA.password file; FIREBIRD_HOST names another server (default 127.0.0.1).
''' </summary>
Module PatientExample

    Sub Main()
        Dim host As String = If(Environment.GetEnvironmentVariable("FIREBIRD_HOST"), "127.0.0.1")
        Dim b As New FbConnectionStringBuilder()
        b.DataSource = host
        b.Port = 3050
        b.Database = Path.Combine(Path.GetTempPath(), "alldataobjects-example-" & Guid.NewGuid().ToString("N") & ".fdb")
        b.UserID = "SYSDBA"
        b.Password = SysdbaPassword()
        b.Dialect = 3
        b.Charset = "UTF8"
        Dim cs As String = b.ToString()

        FbConnection.CreateDatabase(cs, 8192, True, False)
        Try
            For Each script As String In SchemaScripts()
                RunScript(cs, File.ReadAllText(script))
            Next
            Console.WriteLine("Fresh database " & b.Database & " on " & host)

            ' The library's settings: where the database is, and how to connect to it.
            HWSCommon.FBDBHandler.DBIP = host
            HWSCommon.FBDBHandler.DBPath = b.Database
            HWSCommon.FBDBHandler.connStr = cs

            ' A new patient with no family yet (FamilyID = Integer.MaxValue) heads a new family.
            Dim jane As PatientDetails = CType(PatientFactory.createNewPatient(), PatientDetails)
            jane.name.title = "Ms"
            jane.name.firstName = "Jane"
            jane.name.lastName = "Citizen"
            jane.DOB = New Date(1975, 3, 14)
            jane.sex = "F"
            jane.rAddr.addr1 = "12 Harbour St"
            jane.rAddr.suburb = "Hobart"
            jane.rAddr.state = "TAS"
            jane.rAddr.pCode = "7000"
            jane.ctcDet.mobile = "0412345678"
            jane.FamilyID = Integer.MaxValue
            PatientDBLayer.save(jane)
            Console.WriteLine("Registered Jane Citizen: patient " & jane.ID & ", family " & jane.FamilyID)

            ' A second patient joins Jane's family.
            Dim tom As PatientDetails = CType(PatientFactory.createNewPatient(), PatientDetails)
            tom.name.firstName = "Tom"
            tom.name.lastName = "Citizen"
            tom.DOB = New Date(2008, 9, 2)
            tom.sex = "M"
            tom.rAddr.addr1 = jane.rAddr.addr1
            tom.rAddr.suburb = jane.rAddr.suburb
            tom.FamilyID = jane.FamilyID
            PatientDBLayer.save(tom)
            Console.WriteLine("Registered Tom Citizen: patient " & tom.ID & ", family " & tom.FamilyID)

            ' Find by name, then read the whole record back.
            Dim found As Collection = PatientFactory.getPatientsByLastFirstName("Citizen", "Tom")
            Console.WriteLine("Patients named Citizen, Tom: " & found.Count)
            For Each p As Patient In found
                Dim d As PatientDetails = PatientDBLayer.getPatientDetailsByID(p.ID)
                Console.WriteLine("  patient " & d.ID & " (number " & d.PatientNumber & "): " & d.name.firstName & " " & d.name.lastName &
                                  ", born " & d.DOB.ToString("yyyy-MM-dd") & ", sex " & d.sex)
                Console.WriteLine("  address: " & d.rAddr.addr1 & ", " & d.rAddr.suburb & "; registered " & d.regDate.ToString("yyyy-MM-dd"))
                Dim fam As Family = PatientDBLayer.getFamilyByPatID(d.ID)
                Console.WriteLine("  family " & fam.FamilyID & " of " & fam.Patients.Count & ", head: " & fam.HeadName.firstName & " " & fam.HeadName.lastName &
                                  If(d.IsHead, " (this patient)", ""))
            Next
        Finally
            FbConnection.ClearAllPools()
            FbConnection.DropDatabase(cs)
        End Try
    End Sub

    Private Function SysdbaPassword() As String
        Dim pwd As String = Environment.GetEnvironmentVariable("ISC_PASSWORD")
        If Not String.IsNullOrEmpty(pwd) Then Return pwd
        For Each line As String In File.ReadAllLines("/etc/firebird/3.0/SYSDBA.password")
            If line.StartsWith("ISC_PASSWORD=") Then Return line.Substring("ISC_PASSWORD=".Length).Trim().Trim(""""c)
        Next
        Throw New InvalidOperationException("No SYSDBA password: set ISC_PASSWORD")
    End Function

    ''' <summary>db/schema/*.sql of the repository above the program, in file-name order.</summary>
    Private Function SchemaScripts() As String()
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(dir.FullName, "db", "schema"))
            dir = dir.Parent
        End While
        If dir Is Nothing Then Throw New DirectoryNotFoundException("db/schema not found")
        Dim files As String() = Directory.GetFiles(Path.Combine(dir.FullName, "db", "schema"), "*.sql")
        Array.Sort(files, StringComparer.Ordinal)
        Return files
    End Function

    ''' <summary>
    ''' Runs a schema script statement by statement (the syntax of db/schema/000_hwscommon.sql):
    ''' statements end with ";" unless "SET TERM x ;" changed it, and "--" lines are comments.
    ''' </summary>
    Private Sub RunScript(ByVal cs As String, ByVal script As String)
        Dim term As String = ";"
        Dim stmt As New StringBuilder()
        Using conn As New FbConnection(cs)
            conn.Open()
            For Each raw As String In script.Replace(vbCr, "").Split(ControlChars.Lf)
                Dim t As String = raw.Trim()
                If stmt.Length = 0 AndAlso (t = "" OrElse t.StartsWith("--")) Then Continue For
                If stmt.Length = 0 AndAlso t.ToUpperInvariant().StartsWith("SET TERM ") Then
                    term = t.Substring(9).Trim().Split(" "c)(0)
                    Continue For
                End If
                stmt.AppendLine(raw.TrimEnd())
                If t.EndsWith(term) Then
                    Dim sql As String = stmt.ToString().TrimEnd()
                    stmt.Clear()
                    Using cmd As New FbCommand(sql.Substring(0, sql.Length - term.Length), conn)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next
        End Using
    End Sub
End Module
