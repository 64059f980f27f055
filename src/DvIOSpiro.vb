' Produces key=value text files that pass patient identification to a spirometry device, and reads
' the device's tab-separated result files back into a DvResultSpiro. CreateContent, ReadContent
' and CreateViewContent build the text from [section] headers and key=value lines using the
' private converter for names, dates and codes, and Write saves it to disk. GetResult asks the
' DvHandlerSpiro held in Device for the result and image file names, parses whichever result files
' exist into one shared result object and attaches the image files that exist. Device must be set,
' through the constructor or the property, before GetResult is called.
Imports HWSCommon.MdlCommon
Imports System
Imports System.IO

Public Class DvIOSpiro
    Implements IDeviceIO

    ''' <summary>
    ''' Templates for the output format: a section becomes "[Name]" and an entry becomes
    ''' "Key=Value", and each ends with Environment.NewLine so pieces can simply be concatenated.
    ''' </summary>
    Private section As String = "[{0}]" + Environment.NewLine
    Private entry As String = "{0}={1}" + Environment.NewLine

    ''' <summary>
    ''' One converter per instance; its DateTimeFormatInfo is set up once in its constructor and
    ''' reused for every parse.
    ''' </summary>
    Private dvcon As New DeviceWriterSpiroConverter

    Private _device As DvHandler
    Public Property Device() As DvHandler Implements IDeviceIO.Device
        Get
            Return _device
        End Get
        Set(ByVal value As DvHandler)
            _device = value
        End Set
    End Property

    Public Sub New(ByVal dv As DvHandler)
        Device = dv
    End Sub

    ''' <summary>
    ''' Builds the full patient record as a single Identification section. The argument must be a
    ''' PatientDetails, or the CType fails. Names are cut to 40 characters and the date, gender and
    ''' smoking values go through the converter.
    ''' </summary>
    Public Function CreateContent(ByVal patient As Object) As String Implements IDeviceIO.CreateContent
        Dim pat As PatientDetails
        Dim content As String

        pat = CType(patient, PatientDetails)

        content = ""
        content = content & CreateSection("Identification")
        content = content & CreateEntry("ID", pat.ID)
        content = content & CreateEntry("LastName", dvcon.ToName(pat.LastName))
        content = content & CreateEntry("FirstName", dvcon.ToName(pat.FirstName))
        content = content & CreateEntry("BirthDate", dvcon.ToDate(pat.DOB))
        content = content & CreateEntry("Gender", dvcon.ToGender(pat.sex))
        ' Written as the same literal value for every patient.
        content = content & CreateEntry("EthnicGroup", "10")
        ' Height and weight are passed to a String parameter, so they are converted implicitly
        ' using the current culture's formatting.
        content = content & CreateEntry("Height", pat.LastHt)
        content = content & CreateEntry("Weight", pat.LastWt)
        content = content & CreateEntry("Smoke", dvcon.ToSmoking(pat.smoking))
        content = content & CreateEntry("Address", pat.rAddr.addr1 & pat.rAddr.addr2)
        content = content & CreateEntry("PostalCode", pat.rAddr.pCode)
        content = content & CreateEntry("City", pat.rAddr.suburb)
        content = content & CreateEntry("Job", pat.occupation)

        Return content
    End Function

    ''' <summary>
    ''' Builds a shorter record for viewing an existing session: identification fields plus the
    ''' session date and time taken from the given result, formatted the same way as BirthDate.
    ''' </summary>
    Public Function CreateViewContent(ByVal patient As Object, ByVal drs As DvResultSpiro) As String
        Dim pat As PatientDetails
        Dim content As String

        pat = CType(patient, PatientDetails)

        content = ""
        content = content & CreateSection("Identification")
        content = content & CreateEntry("ID", pat.ID)
        content = content & CreateEntry("LastName", dvcon.ToName(pat.LastName))
        content = content & CreateEntry("FirstName", dvcon.ToName(pat.FirstName))
        content = content & CreateEntry("BirthDate", dvcon.ToDate(pat.DOB))
        content = content & CreateEntry("SessionDate", dvcon.ToDate(drs.sessionDt))
        content = content & CreateEntry("SessionTime", dvcon.ToTime(drs.sessionTime))
        Return content
    End Function

    ''' <summary>
    ''' For example, CreateSection("Identification") returns "[Identification]" followed by a
    ''' newline.
    ''' </summary>
    Private Function CreateSection(ByVal sec As String) As String
        Return String.Format(section, sec)
    End Function
    ''' <summary>
    ''' For example, CreateEntry("ID", "42") returns "ID=42" followed by a newline; a Nothing value
    ''' gives "ID=".
    ''' </summary>
    Private Function CreateEntry(ByVal type As String, ByVal value As String) As String
        Return String.Format(entry, type, value)
    End Function

    ''' <summary>
    ''' Writes the whole content string to filenm and returns True on success. Any failure is
    ''' rethrown to the caller rather than reported through the return value.
    ''' </summary>
    Public Function Write(ByVal filenm As String, ByVal content As String) As Boolean Implements IDeviceIO.Write
        Dim writer As StreamWriter

        'open or create file for writing
        Try
            ' FileMode.Create replaces the contents of an existing file, so each write starts from
            ' an empty file.
            Dim myFile As FileStream = GetFilestream(filenm, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite, 0, 0, False, False)
            writer = New StreamWriter(myFile)

            'write contents to file
            writer.Write(content)
        Catch ex As Exception
            Throw ex
        Finally
            ' If opening the file fails, writer is never assigned, so it is checked before Close.
            ' Closing the writer flushes it and also closes the underlying FileStream.
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Produces exactly the same text as CreateContent for the same patient.
    ''' </summary>
    Public Function ReadContent(ByVal patient As Object) As String
        Dim pat As PatientDetails
        Dim content As String

        pat = CType(patient, PatientDetails)

        content = ""
        content = content & CreateSection("Identification")
        content = content & CreateEntry("ID", pat.ID)
        content = content & CreateEntry("LastName", dvcon.ToName(pat.LastName))
        content = content & CreateEntry("FirstName", dvcon.ToName(pat.FirstName))
        content = content & CreateEntry("BirthDate", dvcon.ToDate(pat.DOB))
        content = content & CreateEntry("Gender", dvcon.ToGender(pat.sex))
        content = content & CreateEntry("EthnicGroup", "10")
        content = content & CreateEntry("Height", pat.LastHt)
        content = content & CreateEntry("Weight", pat.LastWt)
        content = content & CreateEntry("Smoke", dvcon.ToSmoking(pat.smoking))
        content = content & CreateEntry("Address", pat.rAddr.addr1 & pat.rAddr.addr2)
        content = content & CreateEntry("PostalCode", pat.rAddr.pCode)
        content = content & CreateEntry("City", pat.rAddr.suburb)
        content = content & CreateEntry("Job", pat.occupation)

        Return content
    End Function

    ''' <summary>
    ''' Collects the device output into one DvResultSpiro, or returns Nothing when neither result
    ''' file exists. The normal file is read first and the post-bronchodilator file second. Both
    ''' append to the same dresult, so when both exist their rows share one Results list, told apart
    ''' by IsNormal, and the session date and time come from the second file.
    ''' </summary>
    Public Function GetResult() As Object Implements IDeviceIO.GetResult
        ' Implicit narrowing cast: Device must actually be a DvHandlerSpiro, or an
        ' InvalidCastException is thrown here.
        Dim handler As DvHandlerSpiro = Device
        Dim result As DvResultSpiro
        Dim dresult As New DvResultSpiro

        dresult.PatientID = Device.Patient.ID
        dresult.PatientNumber = Device.Patient.PatientNumber

        'check normal file
        Dim fnames() As String
        fnames = handler.GetOutFilenameResult()
        ' Index 0 of the handler's file name array is the normal result file and index 1 the
        ' post-bronchodilator file.
        If File.Exists(fnames(0)) = True Then
            result = ReadNormal(dresult, fnames(0))
        End If
        If File.Exists(fnames(1)) = True Then
            result = ReadPostBD(dresult, fnames(1))
        End If
        ' result stays Nothing unless at least one reader ran, so the date stamping and image
        ' lookup are skipped when no result file was found.
        If result IsNot Nothing Then
            result.Results.SetDate(result.sessionDt, result.sessionTime)

            ' Only image paths that currently exist are kept; the collection may be empty. result
            ' and dresult are the same object here, so setting Files on dresult is visible through
            ' the returned value.
            Dim coll As New Collection
            For Each fnm As String In handler.GetOutFilenameImg()
                If File.Exists(fnm) = True Then
                    coll.Add(fnm)
                End If
            Next
            dresult.Files = coll

        End If

        Return result
    End Function

    Private Function ReadNormal(ByVal dresult As DvResultSpiro, ByVal filename As String) As DvResultSpiro
        Dim handler As DvHandlerSpiro = Device
        Dim res As DvResultSpiroRow
        Dim reader As StreamReader
        Dim line As String
        Dim delimiter As String = vbTab
        Dim values As String()

        Try
            Dim fssTst As New FileStream(filename, FileMode.Open)
            reader = New StreamReader(fssTst)

            ' Peek returns -1 at end of stream, so an empty file skips parsing entirely.
            If reader.Peek() > -1 Then
                line = reader.ReadLine()
                values = line.Split(delimiter)
                dresult.sessionDt = dvcon.StringToDate(values(1))

                line = reader.ReadLine()
                values = line.Split(delimiter)
                dresult.sessionTime = dvcon.StringToTime(values(1))

                ' Each remaining line becomes one row; its columns are parameter, unit, result,
                ' predicted and percent of predicted.
                While (reader.Peek() > -1)
                    ' Any line that is short or has an unparsable number raises inside this Try
                    ' and is skipped, so the remaining rows are still read.
                    Try
                        line = reader.ReadLine()
                        values = line.Split(delimiter)

                        res = New DvResultSpiroRow
                        res.IsNormal = True
                        res.Parameter = values(0)
                        res.MeasureUnit = values(1)
                        ' For example, the line "X<tab>L<tab>3,45<tab>3,80<tab>91" gives Result
                        ' 3.45, ResultPredicted 3.80 and ResultPredPcnt 91.
                        res.Result = dvcon.StringToDec(values(2))
                        res.ResultPredicted = dvcon.StringToDec(values(3))
                        res.ResultPredPcnt = dvcon.StringToDec(values(4))
                        dresult.Results.Add(res)
                    Catch ex As Exception

                    End Try
                End While
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try
        Return dresult
    End Function
    ''' <summary>
    ''' Same layout as ReadNormal, but rows are marked IsNormal = False and the last two columns
    ''' have a different meaning.
    ''' </summary>
    Private Function ReadPostBD(ByVal dresult As DvResultSpiro, ByVal filename As String) As DvResultSpiro
        Dim handler As DvHandlerSpiro = Device
        Dim res As DvResultSpiroRow
        Dim reader As StreamReader
        Dim line As String
        Dim delimiter As String = vbTab
        Dim values As String()

        Try
            Dim fssTst As New FileStream(filename, FileMode.Open)
            reader = New StreamReader(fssTst)

            If reader.Peek() > -1 Then
                line = reader.ReadLine()
                values = line.Split(delimiter)
                dresult.sessionDt = dvcon.StringToDate(values(1))

                line = reader.ReadLine()
                values = line.Split(delimiter)
                dresult.sessionTime = dvcon.StringToTime(values(1))

                While (reader.Peek() > -1)
                    Try
                        line = reader.ReadLine()
                        values = line.Split(delimiter)

                        res = New DvResultSpiroRow
                        res.IsNormal = False
                        res.Parameter = values(0)
                        res.MeasureUnit = values(1)
                        res.Result = dvcon.StringToDec(values(2))
                        ' In this file, column 3 is percent of predicted and column 4 is percent
                        ' change; ResultPredicted is not set.
                        res.ResultPredPcnt = dvcon.StringToDec(values(3))
                        res.ResultChangePcnt = dvcon.StringToDec(values(4))
                        dresult.Results.Add(res)
                    Catch ex As Exception

                    End Try
                End While
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try
        Return dresult
    End Function

#Region " DeviceWriterSpiroConverter"
    ''' <summary>
    ''' Converts between the application's values and the text used in the device files: fixed
    ''' day/month/year dates, 24-hour times, comma or dot decimals and single-character codes.
    ''' </summary>
    Private Class DeviceWriterSpiroConverter
        Private fmt As New Globalization.DateTimeFormatInfo
        Public Sub New()
            ' The backslash makes "/" a literal slash instead of the culture's date separator, so
            ' "d" parsing always expects dd/MM/yyyy.
            fmt.ShortDatePattern = "dd\/MM\/yyyy"
            fmt.ShortTimePattern = "HH:mm:ss"

        End Sub

        ''' <summary>
        ''' Nothing becomes an empty string, and names longer than 40 characters keep only their
        ''' first 40.
        ''' </summary>
        Public Function ToName(ByVal nm As String) As String
            If nm Is Nothing Then
                nm = ""
            End If

            If nm.Length > 40 Then
                nm = nm.Substring(0, 40)
            End If
            Return nm
        End Function
        Public Function ToDate(ByVal dt As Date) As String
            Return dt.ToString("dd\/MM\/yyyy")
        End Function
        Public Function ToTime(ByVal dt As Date) As String
            Return dt.ToString("HH:mm:ss")
        End Function

        Public Function StringToDate(ByVal str As String) As Date
            ' ParseExact with the standard "d" specifier uses fmt's ShortDatePattern, so only the
            ' exact dd/MM/yyyy form parses; anything else throws a FormatException.
            Return Date.ParseExact(str, "d", fmt)
        End Function
        Public Function StringToTime(ByVal str As String) As Date
            ' The "t" specifier uses the HH:mm:ss ShortTimePattern. Because the string holds no
            ' date, the resulting Date carries the current date.
            Return Date.ParseExact(str, "t", fmt)
        End Function

        Public Function StringToDec(ByVal str As String) As Decimal
            ' Commas become dots before an invariant-culture parse, so "3,45" and "3.45" both give
            ' 3.45.
            Return Decimal.Parse(str.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function ToGender(ByVal val As String) As String
            ' Only "M" maps to "0"; every other value, including Nothing, maps to "1".
            Return IIf(val = "M", "0", "1")
        End Function
        Public Function ToSmoking(ByVal val As String) As String
            ' Only the exact text "SMOKER" maps to "1"; every other value maps to "0".
            If val = "SMOKER" Then
                Return "1"
            Else
                Return "0"
            End If
        End Function
    End Class
#End Region

End Class
