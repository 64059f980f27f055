' Builds pieces of HL7 message text: escaped field values, provider names, identifier components,
' and message and referral numbers drawn from database sequences. GetMinorID caches a default
' minor ID from system settings, and GetMessageID reuses that cache without loading it. WriteText
' sends finished text to a stream as ASCII bytes.
Imports System.Text
Imports System.IO
Imports GPC.SMShared

Public Class HL7Generator
    Public Shared HPIO_ID_PREFIX As String = "1.2.36.1.2001.1003.0."
    ''' <summary>
    ''' Filled by GetMinorID the first time a practice has no minor ID, then kept, so system
    ''' settings are read only once.
    ''' </summary>
    Private Shared DefaultMinorID As String = ""

    Public Shared Function GetMinorID() As String
        Dim minorID = mvar_practice.MinorID
        If String.IsNullOrEmpty(minorID) Then
            'get default minor ID if prac minor ID not set
            If String.IsNullOrEmpty(DefaultMinorID) Then
                DefaultMinorID = SystemSettingDBLayer.GetMinorID()
            End If
            minorID = DefaultMinorID
        End If

        Return minorID
    End Function

    Protected Overridable Function GetProviderNameForOBR(ByVal sender As Staff) As String
        ' Gives last^first^^^title^L with each part escaped; for example Smith, Jo and Dr. give
        ' Smith^Jo^^^Dr^L.
        Return Esc(sender.LastName) & "^" & Esc(sender.FirstName) & "^^^" & Esc(GetTitle(sender.Title)) & "^L"
    End Function

    Public Shared Function SameAddr(ByVal addr1 As AddBook, ByVal addr2 As AddBook) As Boolean
        ' The same record with a changed identifier list counts as a different address.
        If addr1.ID = addr2.ID AndAlso Trim(addr1.IdentifierListHL7) = Trim(addr2.IdentifierListHL7) Then
            Return True
        End If
        Return False
    End Function

    Protected Function GetMessageID(ByVal prac As Practice) As String
        If prac Is Nothing Then prac = mvar_practice

        ' Firebird gen_id advances the generator by one, so each call uses up a number even if no
        ' message follows.
        Dim sSQL As String = "select gen_id(SEQ_HL7CTROL,1) from rdb$database"
        Dim ID As Integer
        Dim db As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            Dim qryRslt As IDataReader = db.executeQry(sSQL)
            If qryRslt.Read Then
                ID = qryRslt.Item(0)
            Else
                Throw New Exception("Error generating claim id")
            End If
            qryRslt.Close()
            ' The handler goes back to the pool with False on success and with True on failure, so
            ' neither path keeps it.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw
        End Try

        Dim minorID = prac.MinorID
        If String.IsNullOrEmpty(minorID) Then
            ' DefaultMinorID is filled only by GetMinorID, so before that runs an empty practice
            ' value falls through to the timestamp-only form.
            minorID = DefaultMinorID
        End If
        Dim stamp As DateTime = Now
        If Trim(minorID) = "" Then
            ' Milliseconds are padded to three digits. At 03-14 09:05:07.042 with sequence 1234 this gives
            ' "0314090507" & "042" & "1234"; with minor ID "ABC" it gives "ABC03140421234".
            Return stamp.ToString("MMddHHmmssfff") & ID
        Else
            ' Hours, minutes and seconds are dropped here, so uniqueness rests mostly on the
            ' sequence value.
            Return minorID & stamp.ToString("MMddfff") & ID
        End If
    End Function

    Protected Function GetNewReferral() As String
        Dim sSQL As String = "select gen_id(SEQ_HL7REF,1) from rdb$database"
        Dim ID As Integer
        Dim db As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            Dim qryRslt As IDataReader = db.executeQry(sSQL)
            If qryRslt.Read Then
                ID = qryRslt.Item(0)
            Else
                Throw New Exception("Error generating claim id")
            End If
            qryRslt.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw
        End Try

        ' Uses its own sequence, separate from message IDs, and returns the bare number as text.
        Return CStr(ID)
    End Function

    Protected Function GetTitle(ByVal s As String) As String
        Return Trim(s).Replace(".", "")
    End Function

    Protected Function Esc(ByVal s As String) As String
        If s Is Nothing Then Return s
        ' Backslash must go first, or the backslashes inside \F\, \S\ and the rest would be
        ' escaped again; A|B^C becomes A\F\B\S\C.
        s = s.Replace("\", "\E\")
        s = s.Replace("|", "\F\")
        s = s.Replace("^", "\S\")
        s = s.Replace("&", "\T\")
        s = s.Replace("~", "\R\")
        ' A CRLF pair thus becomes one space, which keeps line breaks out of the field.
        s = s.Replace(vbCr, " ")
        s = s.Replace(vbLf, "")
        Return s
    End Function

    Protected Sub WriteText(ByVal sb As Stream, ByVal txt As String)
        ' Characters outside 7-bit ASCII are written as question marks.
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(txt)
        sb.Write(bytes, 0, bytes.Length)
    End Sub

    Public Shared Sub AddTelecom(ByVal list As List(Of GPC.SMShared.Telecom), ByVal value As String, ByVal type As TelecomType)
        If Not String.IsNullOrEmpty(value) Then
            Dim telecom = New GPC.SMShared.Telecom
            telecom.TelecomType = type
            telecom.Value = value
            list.Add(telecom)
        End If
    End Sub

    Public Shared Function GetIdentifierFromHPII(ByVal hpii As String) As String
        'HPII
        If Not String.IsNullOrEmpty(hpii) Then
            ' Empty input yields Nothing instead of a bare suffix, and the two helpers below
            ' behave the same way.
            Return hpii & "^AUSHIC^NPI"
        End If
        Return Nothing
    End Function

    Public Shared Function GetIdentifierFromHPIO(ByVal hpio As String) As String
        'HPIO
        If Not String.IsNullOrEmpty(hpio) Then
            Return hpio & "^AUSHIC^NOI"
        End If
        Return Nothing
    End Function

    Public Shared Function GetIdentifierFromProviderNo(ByVal provider As String) As String
        'Provider Number
        If Not String.IsNullOrEmpty(provider) Then
            Return provider & "^AUSHICPR^UPIN"
        End If
        Return Nothing
    End Function
End Class
