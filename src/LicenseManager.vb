' Reads, validates and stores the product licence key. The encrypted key and the practice id are
' loaded once from system_settings row 1 into shared fields (ss_key, SS_PRACTICE_ID), and later
' calls reuse them. Each public query first calls SetProdCode so the product constants match the
' running product type, then calls IsValid. Only if IsValid succeeds does it build a second
' licence object to read the expiry date or the concurrent user count. Saving goes the other way:
' the key is Rijndael-encrypted and written through the KEY_SAVE procedure. The read paths swallow
' database and licence errors and yield False, 0 or the default Date.
Imports System.Security.Cryptography
Imports System.IO

Public Class LicenseManager
    ''' <summary>
    ''' Staff rows whose staff_id is at or below this value are left out of the licensed staff count
    ''' in IsFullVersion.
    ''' </summary>
    Private Const DEMO_STAFF_MAX As Integer = 15
    ''' <summary>
    ''' Key and IV for encrypting the stored licence key. Their ASCII bytes are used directly, so
    ''' each must encode to a length Rijndael accepts, and changing either one leaves keys already
    ''' saved unreadable by decrypt.
    ''' </summary>
    Private Shared ENC_SECRET_KEY As String = "SECRET_KEY_16CHR"
    Private Shared ENC_INIT_KEY As String = "INIT_VECTOR_16CH"
    ''' <summary>
    ''' Product identity passed to DefineProduct. SetProdCode overwrites these defaults, so every
    ''' licence call runs SetProdCode before using them.
    ''' </summary>
    Private Shared ENC_PROD As String = "GP Complete"
    Private Shared ENC_PROD_GUID As String = "{EC7F1903-C582-436A-9CEF-98FAD7F5844A}"
    Private Shared ENC_PROD_VER As Integer = 1
    Private Shared ENC_PROD_VER_MINOR As Integer = 0
    Private Shared ENC_PROD_ID As Integer = 1
    ''' <summary>
    ''' Decrypted licence key and practice id, cached for the life of the process. Once ss_key is
    ''' set, the readers below skip the database, and SaveKey does not refresh these fields.
    ''' </summary>
    Private Shared ss_key As String = Nothing
    Private Shared SS_PRACTICE_ID As String = Nothing

    ''' <summary>
    ''' Chooses the product name, GUID and id for the running product type; a type matching no case
    ''' leaves the previous values in place.
    ''' </summary>
    Private Shared Function SetProdCode()
        Select Case HWSCommon.MdlCommon.ProductType
            Case HWSCommon.MdlCommon.Product.General
                ENC_PROD = "GP Complete"
                ENC_PROD_GUID = "{EC7F1903-C582-436A-9CEF-98FAD7F5844A}"
                ENC_PROD_ID = 1
            Case HWSCommon.MdlCommon.Product.Specialist
                ENC_PROD = "SP Complete"
                ENC_PROD_GUID = "{C2465041-200F-4F70-937A-E7765E385565}"
                ENC_PROD_ID = 4
            Case HWSCommon.MdlCommon.Product.AllieidHealth
                ENC_PROD = "AH Complete"
                ENC_PROD_GUID = "{EF5EEDEB-1EC3-48EC-8448-9639398BE455}"
                ENC_PROD_ID = 3
        End Select
    End Function

    ''' <summary>
    ''' Reports whether the licence covers every counted provider. Staff are counted only if they
    ''' have a provider number that is not blank, not the placeholder value and not the nurse
    ''' provider number, an id above DEMO_STAFF_MAX, and are not deleted. Example: 4 counted staff
    ''' with a 5-user licence gives True, and 6 staff gives False. Any exception leaves the result
    ''' False.
    ''' </summary>
    Shared Function IsFullVersion() As Boolean
        SetProdCode()
        Dim bFull As Boolean = False
        Dim nNoOfUser, nNoOfStaff As Integer
        Dim rd As IDataReader
        Dim dbm As HWSCommon.IDBHandler
        nNoOfStaff = 1

        Try
            dbm = HWSCommon.DBPoolHandlerFactory.getInstance().getNewHandler()
            rd = dbm.executeQry("select count(*) from staff where STAFF_PROVIDER_NO is not null and STAFF_PROVIDER_NO <> '' and STAFF_PROVIDER_NO <> '12345678' and STAFF_PROVIDER_NO <> '" & StaffFactory.NURSE_PROV_NO & "' and staff_id > " & DEMO_STAFF_MAX & " and (staff_deleted <> '1' or staff_deleted is null)")
            If rd.Read() AndAlso Not rd.IsDBNull(0) Then
                ' A count of 0 is raised to 1, so a licence yielding 0 users never reports full.
                nNoOfStaff = Math.Max(1, CType(rd(0), Integer))
            End If

            nNoOfUser = GetNoOfUsers()
            If nNoOfStaff <= nNoOfUser Then
                bFull = True
            End If
        Catch ex As Exception
        Finally
            HWSCommon.DBPoolHandlerFactory.getInstance().freeDBHandler(dbm, False)
        End Try
        Return bFull
    End Function

    ''' <summary>
    ''' Expiry date of the stored licence, loading and decrypting the key on first use. Returns the
    ''' default Date when no key is stored, the key is invalid or any step fails.
    ''' </summary>
    Shared Function GetExpiryDate() As Date
        SetProdCode()
        Dim expdate As Date = Nothing
        Dim bts As Byte()
        Dim rd As IDataReader
        Dim dbm As HWSCommon.IDBHandler
        Try
            If (ss_key Is Nothing) Then
                dbm = HWSCommon.DBPoolHandlerFactory.getInstance().getNewHandler()
                rd = dbm.executeQry("select ss_key,SS_PRACTICE_ID from system_settings where ss_id=1")
                ' If the key column is NULL, the cache stays empty and the next call queries
                ' again; the practice id is cached only together with a key.
                If rd.Read() AndAlso Not rd.IsDBNull(0) Then
                    bts = CType(rd(0), Byte())
                    ss_key = LicenseManager.decrypt(bts)
                    SS_PRACTICE_ID = UCase(Trim(rd(1).ToString()))
                End If
            End If
            expdate = LicenseManager.GetExpiryDate(ss_key, SS_PRACTICE_ID)
        Catch ex As Exception
        Finally
            HWSCommon.DBPoolHandlerFactory.getInstance().freeDBHandler(dbm, False)
        End Try
        Return expdate
    End Function

    ''' <summary>
    ''' Checks the key through IsValid first, then builds a fresh licence object, validates again
    ''' and reads its ExpiryDate. A key that fails IsValid returns the default Date.
    ''' </summary>
    Shared Function GetExpiryDate(ByVal key As String, ByVal prac As String) As Date
        SetProdCode()
        prac = Trim(UCase(prac))
        If LicenseManager.IsValid(key, prac) Then
            Dim lic As New IsLicenseDotNet.IsLicenseMgrClass()
            lic.DefineProduct(ENC_PROD_ID, ENC_PROD, ENC_PROD_VER, ENC_PROD_VER_MINOR, "LICENSE_PASSWORD", ENC_PROD_GUID)
            Dim k As String = key

            ' A blank practice id uses plain validation; otherwise the key is checked against the
            ' practice id, the same choice IsValid makes.
            If Trim(prac) = "" Then
                lic.ValidateLicense(k)
            Else
                lic.ValidateLicenseEx(key, prac)
            End If

            Return lic.ExpiryDate
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Concurrent user count of the stored licence, using the same load-once cache as
    ''' GetExpiryDate. Returns 0 when there is no key, the key is invalid or an error occurs.
    ''' </summary>
    Shared Function GetNoOfUsers() As Integer
        SetProdCode()
        'get key
        Dim nNoOfUser As Integer = 0
        Dim bts As Byte()
        Dim rd As IDataReader
        Dim dbm As HWSCommon.IDBHandler
        Try
            If (ss_key Is Nothing) Then
                dbm = HWSCommon.DBPoolHandlerFactory.getInstance().getNewHandler()
                rd = dbm.executeQry("select ss_key,SS_PRACTICE_ID from system_settings where ss_id=1")
                If rd.Read() AndAlso Not rd.IsDBNull(0) Then
                    bts = CType(rd(0), Byte())
                    ss_key = LicenseManager.decrypt(bts)
                    SS_PRACTICE_ID = UCase(Trim(rd(1).ToString()))
                End If
            End If
            nNoOfUser = GetNoOfUsers(ss_key, SS_PRACTICE_ID)
        Catch ex As Exception
        Finally
            HWSCommon.DBPoolHandlerFactory.getInstance().freeDBHandler(dbm, False)
        End Try
        Return nNoOfUser
    End Function

    ''' <summary>
    ''' Follows the same validation sequence as the two-argument GetExpiryDate and returns
    ''' NumberOfConcurrentLicenses, or 0 when the key fails IsValid. UpdateLicense relies on that 0
    ''' to refuse keys.
    ''' </summary>
    Shared Function GetNoOfUsers(ByVal key As String, ByVal prac As String) As Integer
        SetProdCode()
        prac = Trim(UCase(prac))
        If LicenseManager.IsValid(key, prac) Then
            Dim lic As New IsLicenseDotNet.IsLicenseMgrClass()
            lic.DefineProduct(ENC_PROD_ID, ENC_PROD, ENC_PROD_VER, ENC_PROD_VER_MINOR, "LICENSE_PASSWORD", ENC_PROD_GUID)
            Dim k As String = key

            If Trim(prac) = "" Then
                lic.ValidateLicense(k)
            Else
                lic.ValidateLicenseEx(key, prac)
            End If

            Return lic.NumberOfConcurrentLicenses
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Validates the key, with the practice id when one is given, and decides from the status bit
    ''' flags. Any of flags 8, 16, 32, 128 or 256 rejects; otherwise flag 4 or flag 2 accepts, and a
    ''' status matching none of them rejects. Flags are tested with IsTrue, so a status of 0 already
    ''' matches the first test and rejects.
    ''' </summary>
    Shared Function IsValid(ByVal key As String, ByVal prac As String) As Boolean
        SetProdCode()
        Dim _isValid As Boolean = False
        prac = Trim(UCase(prac))
        Dim res As String
        Dim lic As New IsLicenseDotNet.IsLicenseMgrClass()
        lic.DefineProduct(ENC_PROD_ID, ENC_PROD, ENC_PROD_VER, ENC_PROD_VER_MINOR, "LICENSE_PASSWORD", ENC_PROD_GUID)
        Dim k As String = key

        If prac = "" Then
            res = lic.ValidateLicense(k)
        Else
            res = lic.ValidateLicenseEx(k, prac)
        End If
        Dim status As Integer = lic.GetStatus()
        If _
         IsTrue(status, 8) Or _
         IsTrue(status, 16) Or _
         IsTrue(status, 32) Or _
         IsTrue(status, 256) Or _
         IsTrue(status, 128) Then
            _isValid = False
        ElseIf IsTrue(status, 4) Then
            ' Both branches accept, so flag 64 does not change the outcome.
            If IsTrue(status, 64) Then
                _isValid = True
            Else
                _isValid = True
            End If
        ElseIf IsTrue(status, 2) Then
            ' We allow the grace period to continue
            _isValid = True
        End If
        Return _isValid
    End Function

    ''' <summary>
    ''' Encrypts the key and passes it, with the practice id, to the KEY_SAVE procedure. A blank key
    ''' is sent as a null parameter instead of its encrypted bytes. On failure the handler is freed
    ''' with True, the error is traced and rethrown, so callers must handle it.
    ''' </summary>
    Shared Function SaveKey(ByVal pracid As String, ByVal key As String) As Boolean
        Dim _success As Boolean
        Dim byt As Byte() = getEncrypted(key)
        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim sSQL As String = "execute procedure KEY_SAVE (" + HWSCommon.DBFunction.StringToDB(pracid, False, True, True) + ",@VKEY)"
        Dim dbm As HWSCommon.IDBHandler
        Try
            dbm = HWSCommon.DBPoolHandlerFactory.getInstance().getNewHandler()
            cmd = dbm.getCommand()
            cmd.CommandText = sSQL
            cmd.CommandType = CommandType.Text
            If Trim(key) = "" Then
                cmd.Parameters.Add("@VKEY", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = Nothing
            Else
                cmd.Parameters.Add("@VKEY", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = byt
            End If
            dbm.executeCmd(cmd)
            ' The handler is freed on both paths rather than in a Finally block, with True passed
            ' only on error.
            HWSCommon.DBPoolHandlerFactory.getInstance().freeDBHandler(dbm, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.getInstance().freeDBHandler(dbm, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Error saving key :" + ex.Message)
            Throw ex
        End Try
        Return _success
    End Function

    ''' <summary>
    ''' Fills a LicenseDetail with the practice id and user count from the cache, loading the cache
    ''' first if needed. Unlike the other loaders, this one caches the practice id even when the key
    ''' column is NULL, and caches it untrimmed; it is trimmed and upper-cased only for the
    ''' user-count lookup.
    ''' </summary>
    Shared Function GetLicenseDetail() As LicenseDetail
        Dim license As LicenseDetail
        Dim dbm As HWSCommon.IDBHandler
        Try
            If (ss_key Is Nothing) Then
                dbm = HWSCommon.DBPoolHandlerFactory.getInstance().getNewHandler()
                Dim rd As IDataReader
                Dim bts As Byte()
                rd = dbm.executeQry("select ss_practice_id,ss_key from system_settings where ss_id=1")
                If rd.Read() Then
                    SS_PRACTICE_ID = rd(0).ToString()
                    If Not rd.IsDBNull(1) Then
                        bts = CType(rd(1), Byte())
                        ss_key = LicenseManager.decrypt(bts)
                    End If
                End If
            End If
            license.PracticeID = SS_PRACTICE_ID
            license.NoOfUser = LicenseManager.GetNoOfUsers(ss_key, UCase(Trim(SS_PRACTICE_ID)))
        Catch ex As Exception
        Finally
            HWSCommon.DBPoolHandlerFactory.getInstance().freeDBHandler(dbm, False)
        End Try
        Return license
    End Function

    ''' <summary>
    ''' True when the set bits of one argument are all contained in the other. Example: status 12
    ''' with flag 4 gives 12 And 4 = 4, equal to the flag, so True. Status 0 gives 0, equal to the
    ''' status, so True for any flag.
    ''' </summary>
    Private Shared Function IsTrue(ByVal nVal1 As Integer, ByVal nVal2 As Integer) As Boolean
        If ((nVal1 And nVal2) = nVal1 Or (nVal1 And nVal2) = nVal2) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Encrypts the key's ASCII bytes with Rijndael using the shared key and IV; decrypt reverses
    ''' this with the same pair.
    ''' </summary>
    Private Shared Function getEncrypted(ByVal key As String) As Byte()
        Dim byt As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(key)
        Dim rijndaelAlg As Rijndael
        'create Rijndael generator
        rijndaelAlg = Rijndael.Create()

        'create a transform instance of encrypting
        Dim CryptoTransform As System.Security.Cryptography.ICryptoTransform = rijndaelAlg.CreateEncryptor(System.Text.ASCIIEncoding.ASCII.GetBytes(ENC_SECRET_KEY), System.Text.ASCIIEncoding.ASCII.GetBytes(ENC_INIT_KEY))

        Return Transform(byt, CryptoTransform)
    End Function
    ''' <summary>
    ''' Runs bytes through a transform by reading a CryptoStream over them in 1 KB chunks until Read
    ''' returns 0. This lets one routine serve both encryption and decryption and handle input of
    ''' any length, including the final padded block.
    ''' </summary>
    Private Shared Function Transform(ByVal bytes() As Byte, ByVal CryptoTransform As System.Security.Cryptography.ICryptoTransform) As Byte()

        'create memory and crypto streams
        Dim memoryStream As New MemoryStream(bytes)
        memoryStream.Seek(0, SeekOrigin.Begin)

        Dim cryptoStream As New CryptoStream(memoryStream, CryptoTransform, System.Security.Cryptography.CryptoStreamMode.Read)

        'process the data
        Dim res As New MemoryStream
        Dim bytesRead As Integer
        Dim memoryBuffer(1023) As Byte
        bytesRead = cryptoStream.Read(memoryBuffer, 0, memoryBuffer.Length)

        While (bytesRead > 0)
            res.Write(memoryBuffer, 0, bytesRead)
            bytesRead = cryptoStream.Read(memoryBuffer, 0, memoryBuffer.Length)
        End While
        Return res.ToArray()

    End Function
    ''' <summary>
    ''' Decrypts stored key bytes and decodes them as ASCII. Bytes not produced by getEncrypted with
    ''' the same key and IV can make the transform throw, and the callers' Catch blocks absorb that.
    ''' </summary>
    Private Shared Function decrypt(ByVal bytes() As Byte) As String
        Dim rijndaelAlg As Rijndael
        'create Rijndael generator
        rijndaelAlg = Rijndael.Create()
        Console.WriteLine(rijndaelAlg.LegalBlockSizes)
        ' Create and setup Read transform (decrypts a data)
        Dim CryptoTransform As System.Security.Cryptography.ICryptoTransform = rijndaelAlg.CreateDecryptor(System.Text.ASCIIEncoding.ASCII.GetBytes(ENC_SECRET_KEY), System.Text.ASCIIEncoding.ASCII.GetBytes(ENC_INIT_KEY))
        Return System.Text.ASCIIEncoding.ASCII.GetString(Transform(bytes, CryptoTransform))
    End Function
    ''' <summary>
    ''' Saves the key only when noofuser is positive and equals the user count the key itself
    ''' yields. Example: noofuser 5 with a key for 5 users is saved; a key for 10 users, or a key
    ''' that fails validation (count 0), is not. A noofuser of 0 or less saves nothing.
    ''' </summary>
    Shared Sub UpdateLicense(ByVal key As String, ByVal noofuser As Integer, ByVal prac As String)
        Dim b As Boolean = True
        If noofuser > 0 Then
            Dim nmaxuser As Integer = LicenseManager.GetNoOfUsers(key, prac)
            If noofuser <> nmaxuser Then b = False
            If b Then LicenseManager.SaveKey(prac, key)
        End If

    End Sub
End Class
