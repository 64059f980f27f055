' Stands in for the two device programs the library drives through exchange files (DvHandler.vb,
' DvIOSpiro.vb, DvIOCardio.vb), which cannot be had here:
' - the lung-function program, started in its own folder with "/X" (new test) or "/V" (view): it
'   reads Patient.srv, takes the blow from Manoeuvre.txt beside it (FVC= and FEV1= in litres; the
'   patient's effort, which no device is here to measure), works out the predicted values from the
'   patient's height, age and sex (ECCS 1993 equations) and writes Results.WSP and the
'   volume-time curve FVC.jpg; "/V" checks that the session's files are back in its folder;
' - the ECG program, started with "New <recording> -P<patient file> ...": it writes the recording
'   (SCP-style text header) and adds the [ECG] section (device, date, time, type) to the patient
'   file; "View"/"Print" check that the recordings named exist.
' Paths may arrive without their backslashes (the Mono launcher drops them); they are matched
' back to the files and folders under the program's folder.
Imports System.Globalization

Public Module DeviceStandIn
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Function Main(ByVal args As String()) As Integer
        Dim home As String = AppDomain.CurrentDomain.BaseDirectory
        If args.Length = 0 Then Return 1
        Try
            Select Case args(0).ToUpperInvariant()
                Case "/X" : Return SpiroNew(home)
                Case "/V" : Return SpiroView(home)
                Case "NEW" : Return EcgNew(home, args)
                Case "VIEW", "PRINT" : Return EcgOpen(home, args)
                Case "SHOWGENERALOPTIONS", "SHOWTTOPTIONS" : Return 0
            End Select
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
        Return 1
    End Function

    ''' <summary>key=value lines of an exchange file (sections ignored), keys in upper case.</summary>
    Private Function ReadEntries(ByVal file As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each line As String In IO.File.ReadAllLines(file)
            Dim i As Integer = line.IndexOf("="c)
            If i > 0 Then d(line.Substring(0, i).Trim().ToUpperInvariant()) = line.Substring(i + 1).Trim()
        Next
        Return d
    End Function

    Private Function Num(ByVal v As Double) As String
        Return v.ToString("0.00", Inv)
    End Function

    Private Function SpiroNew(ByVal home As String) As Integer
        Dim pat = ReadEntries(Path.Combine(home, "Patient.srv"))
        Dim blow = ReadEntries(Path.Combine(home, "Manoeuvre.txt"))
        Dim fvc As Double = Double.Parse(blow("FVC"), Inv)
        Dim fev1 As Double = Double.Parse(blow("FEV1"), Inv)
        Dim h As Double = Double.Parse(pat("HEIGHT"), Inv) / 100
        Dim dob As Date = Date.ParseExact(pat("BIRTHDATE"), "dd\/MM\/yyyy", Inv)
        Dim age As Double = (Date.Today - dob).TotalDays / 365.25
        Dim male As Boolean = pat("GENDER") = "0"
        Dim predFvc, predFev1, predRatio As Double
        If male Then
            predFvc = 5.76 * h - 0.026 * age - 4.34
            predFev1 = 4.3 * h - 0.029 * age - 2.49
            predRatio = -0.18 * age + 87.21
        Else
            predFvc = 4.43 * h - 0.026 * age - 2.89
            predFev1 = 3.95 * h - 0.025 * age - 2.6
            predRatio = -0.19 * age + 89.1
        End If
        Dim ratio As Double = fev1 / fvc * 100
        Dim now As Date = Date.Now
        Using w As New StreamWriter(Path.Combine(home, "Results.WSP"))
            w.WriteLine("Date" & vbTab & now.ToString("dd\/MM\/yyyy", Inv))
            w.WriteLine("Time" & vbTab & now.ToString("HH:mm:ss", Inv))
            w.WriteLine(String.Join(vbTab, "FVC", "L", Num(fvc), Num(predFvc), Num(fvc / predFvc * 100)))
            w.WriteLine(String.Join(vbTab, "FEV1", "L", Num(fev1), Num(predFev1), Num(fev1 / predFev1 * 100)))
            w.WriteLine(String.Join(vbTab, "FEV1/FVC", "%", Num(ratio), Num(predRatio), Num(ratio / predRatio * 100)))
        End Using
        DrawCurve(Path.Combine(home, "FVC.jpg"), fvc, fev1)
        Return 0
    End Function

    ''' <summary>Volume against time over 6 s, V(t) = FVC (1 - e^-kt) with V(1 s) = FEV1.</summary>
    Private Sub DrawCurve(ByVal file As String, ByVal fvc As Double, ByVal fev1 As Double)
        Dim k As Double = -Math.Log(1 - fev1 / fvc)
        Using bmp As New System.Drawing.Bitmap(300, 200)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                g.Clear(System.Drawing.Color.White)
                Dim pts(60) As System.Drawing.PointF
                For i As Integer = 0 To 60
                    Dim t As Double = i / 10
                    pts(i) = New System.Drawing.PointF(CSng(i * 5), CSng(190 - 180 * (1 - Math.Exp(-k * t)) * fvc / 8))
                Next
                g.DrawLines(System.Drawing.Pens.Black, pts)
            End Using
            bmp.Save(file, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    Private Function SpiroView(ByVal home As String) As Integer
        Dim pat = ReadEntries(Path.Combine(home, "Patient.srv"))
        If Not pat.ContainsKey("SESSIONDATE") Then Return 1
        For Each f As String In Directory.GetFiles(home)
            If String.Equals(Path.GetFileName(f), "FVC.jpg", StringComparison.OrdinalIgnoreCase) Then Return 0
        Next
        Return 1
    End Function

    Private Function Strip(ByVal p As String) As String
        Return p.Replace("/", "").Replace("\", "")
    End Function

    ''' <summary>The path as given, or the file of that name in the folder under home it names.</summary>
    Private Function Resolve(ByVal given As String, ByVal home As String) As String
        Dim p As String = given.Replace("\", "/")
        If IO.File.Exists(p) Then Return p
        Dim best As String = Path.GetDirectoryName(p)
        For Each d As String In Directory.GetDirectories(home, "*", SearchOption.AllDirectories)
            Dim s As String = Strip(d)
            If Strip(given).StartsWith(s) AndAlso s.Length > Strip(best).Length Then best = d
        Next
        Return Path.Combine(best, Strip(given).Substring(Strip(best).Length))
    End Function

    Private Function PatientFile(ByVal args As String(), ByVal home As String) As String
        For Each a As String In args
            If a.StartsWith("-P") Then Return Resolve(a.Substring(2), home)
        Next
        Return Nothing
    End Function

    Private Function EcgNew(ByVal home As String, ByVal args As String()) As Integer
        Dim recording As String = Resolve(args(1), home)
        Dim patFile As String = PatientFile(args, home)
        Dim pat = ReadEntries(patFile)
        Dim now As Date = Date.Now
        Using w As New StreamWriter(recording)
            w.WriteLine("SCP-ECG")
            w.WriteLine("PATIENT=" & pat("NUMBER"))
            w.WriteLine("NAME=" & pat("LASTNAME") & ", " & pat("FIRSTNAME"))
            w.WriteLine("ACQUIRED=" & now.ToString("yyyyMMddHHmmss", Inv))
            w.WriteLine("LEADS=I,II,III,aVR,aVL,aVF,V1,V2,V3,V4,V5,V6")
        End Using
        Using w As New StreamWriter(patFile, True)
            w.WriteLine("[ECG]")
            w.WriteLine("DEVICE=STANDIN-ECG")
            w.WriteLine("DATE=" & now.ToString("yyyyMMdd", Inv))
            w.WriteLine("TIME=" & now.ToString("HHmmss", Inv))
            w.WriteLine("TYPE=RESTING")
        End Using
        Return 0
    End Function

    Private Function EcgOpen(ByVal home As String, ByVal args As String()) As Integer
        If PatientFile(args, home) Is Nothing Then Return 1
        Dim n As Integer = 0
        For i As Integer = 1 To args.Length - 1
            If args(i).StartsWith("-") Then Exit For
            If Not IO.File.Exists(Resolve(args(i), home)) Then Return 1
            n += 1
        Next
        Return If(n > 0, 0, 1)
    End Function
End Module
