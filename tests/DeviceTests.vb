Imports Xunit
Imports AllDataObjects

''' <summary>
''' Spirometry and ECG through the device handlers: the stand-in device program
''' (stubs/DeviceStandIn) plays the device, the library reads its exchange files and stores the
''' results and files.
''' </summary>
<Collection("Database")>
Public Class DeviceTests
    Implements IDisposable
    ''' <summary>
    ''' The store path is captured when the test class is built so that Dispose can put it back.
    ''' NewDevice points the store into each test's own temporary folder, and without this restore
    ''' that path would carry over into later tests that share the "Database" collection.
    ''' </summary>
    Private ReadOnly oldStore As String = HWSCommon.DocumentStoreManager.StorePath

    ''' <summary>
    ''' Asking for the TestDatabase fixture makes xUnit set up the shared collection fixture before
    ''' these tests run.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        HWSCommon.DocumentStoreManager.StorePath = oldStore
    End Sub

    ''' <summary>
    ''' Builds an unsaved patient who is 40 years old, 180 tall and weighs 80. The spirometry test's
    ''' predicted FVC depends on these values, with a height of 1.80 m and an age of 40. The ID goes
    ''' into the last name so each patient is distinct.
    ''' </summary>
    Private Function NewPatient(ByVal sex As String) As PatientDetails
        Dim pat As New PatientDetails
        pat.ID = NewPatientID()
        pat.name.firstName = "Dev"
        pat.name.lastName = "Patient" & pat.ID
        pat.DOB = Today.AddYears(-40)
        pat.sex = sex
        pat.LastHt = 180
        pat.LastWt = 80
        Return pat
    End Function

    ''' <summary>A device folder of its own holding the stand-in program.</summary>
    Private Shared Function NewDevice(ByVal type As DeviceProperties.EnmDeviceType) As DeviceProperties
        ' Each call gets a new folder named from a GUID, so the exchange files and stored
        ' documents of one test never mix with those of another.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "device" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim exe As String = IO.Path.Combine(dir, "DeviceStandIn.exe")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DeviceStandIn.exe"), exe)
        ' Every document the handler stores lands in this device's folder, and Dispose restores
        ' the earlier path afterwards.
        HWSCommon.DocumentStoreManager.StorePath = IO.Path.Combine(dir, "store")
        Dim props As New DeviceProperties
        props.DeviceType = type
        props.Exe = exe
        Return props
    End Function

    ''' <summary>
    ''' Waits at most 30000 ms, which is 30 seconds. A timeout returns False, so the Assert.True
    ''' around each call fails instead of hanging.
    ''' </summary>
    Private Shared Function Await(ByVal done As Threading.ManualResetEvent) As Boolean
        Return done.WaitOne(30000)
    End Function

    <Fact>
    Public Sub SpirometryIsRunReadStoredAndViewed()
        Dim pat As PatientDetails = NewPatient("M")
        Dim props As DeviceProperties = NewDevice(DeviceProperties.EnmDeviceType.WinSpiro)
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(props.Exe), "Manoeuvre.txt"), "FVC=4.50" & vbLf & "FEV1=3.60" & vbLf)
        ' The factory chooses the handler from the DeviceType. The cast throws if it returns a
        ' handler of another type.
        Dim dv As DvHandlerSpiro = CType(DeviceFactory.GetInstance().GetDevice(props, pat), DvHandlerSpiro)
        Dim result As DvResultSpiro = Nothing
        Dim saved As New Threading.ManualResetEvent(False)
        ' The result arrives through the DataSaved event. The lambda keeps the data and sets the
        ' event that the test waits on.
        AddHandler dv.DataSaved, Sub(s, e)
                                     result = CType(e.Data, DvResultSpiro)
                                     saved.Set()
                                 End Sub
        Try
            ' NewFile only starts the device run. The result comes later through DataSaved.
            Assert.True(dv.NewFile(Nothing))
            Assert.True(Await(saved))
            ' The event only hands over the result, so writing it to the database is a separate
            ' step here.
            DvResultSpiroDBLayer.Save(result)

            ' The patient is new, so the first record found for this ID is the one just saved.
            Dim stored As DvResultSpiro = DvResultSpiroDBLayer.GetByPatientID(pat.ID)(0)
            Dim fvc As DvResultSpiroRow = stored.Results(0)
            Assert.Equal("FVC", fvc.Parameter)
            Assert.Equal(4.5D, fvc.Result)
            ' ECCS 1993, man of 1.80 m aged 40: 5.76 * 1.8 - 0.026 * 40 - 4.34 = 4.99 l.
            Assert.Equal(4.99D, fvc.ResultPredicted)
            Assert.Equal(3, stored.Results.Count)
            ' The file keeps the name the device gave it, in capital letters.
            Assert.Equal("FVC.JPG", stored.DBFiles(0).DevOriginalFilename)

            Dim closed As New Threading.ManualResetEvent(False)
            AddHandler dv.Closed, Sub(s, e) closed.Set()
            IO.File.Delete(IO.Path.Combine(props.Dir.TrimEnd("\"c), "FVC.jpg"))
            Assert.True(dv.View(stored, Nothing))
            Assert.True(Await(closed))
            ' ExitCode can only be read once the process has exited, and Closed may be raised
            ' before that point, so the test waits for the exit first.
            dv.Prcs.WaitForExit()
            Assert.Equal(0, dv.Prcs.ExitCode)
        Finally
            ' The handler is returned to the factory even when an assertion fails partway through.
            DeviceFactory.GetInstance().FreeDevice(dv)
        End Try
    End Sub

    <Fact>
    Public Sub EcgIsRecordedStoredViewedAndPrinted()
        Dim pat As PatientDetails = NewPatient("F")
        Dim props As DeviceProperties = NewDevice(DeviceProperties.EnmDeviceType.Cardioview)
        Dim dv As DvHandlerCardio = CType(DeviceFactory.GetInstance().GetDevice(props, pat), DvHandlerCardio)
        Dim result As DvResultCardio = Nothing
        Dim saved As New Threading.ManualResetEvent(False)
        AddHandler dv.DataSaved, Sub(s, e)
                                     result = CType(e.Data, DvResultCardio)
                                     saved.Set()
                                 End Sub
        Try
            Assert.True(dv.NewFile(Nothing))
            Assert.True(Await(saved))
            DvResultCardioDBLayer.Save(result)

            Dim stored As DvResultCardios = DvResultCardioDBLayer.GetByPatientID(pat.ID)
            Assert.Equal("STANDIN-ECG", stored(0).DeviceID)
            Assert.Equal("RESTING", stored(0).ECGType)
            Assert.Equal(Today, stored(0).Dt)
            ' The stored document contains the patient ID, which shows that the patient was passed
            ' through to the device run.
            Assert.Contains("PATIENT=" & pat.ID, IO.File.ReadAllText(HWSCommon.DocumentStoreManager.getDocument(stored(0).DBFileName)))

            ' An edit of the stored ECG, and a second save of the recorded one, keep its one document.
            stored(0).ECGType = "EXERCISE"
            ' First the edited copy is saved, then the recorded object is saved again. After both
            ' saves the row still shows EXERCISE, both objects carry the same document name, and
            ' the store folder holds a single file.
            DvResultCardioDBLayer.Save(stored(0))
            DvResultCardioDBLayer.Save(result)
            Assert.Equal("EXERCISE", DvResultCardioDBLayer.GetByID(result.ID).ECGType)
            Assert.Equal(stored(0).DBFileName, result.DBFileName)
            Assert.Single(IO.Directory.GetFiles(HWSCommon.DocumentStoreManager.StorePath))

            Dim closed As New Threading.ManualResetEvent(False)
            AddHandler dv.Closed, Sub(s, e) closed.Set()
            ' View's return value is not checked here. Waiting for Closed and checking the exit
            ' code is what shows the run worked.
            dv.View(stored, Nothing)
            Assert.True(Await(closed))
            dv.Prcs.WaitForExit()
            Assert.Equal(0, dv.Prcs.ExitCode)
            ' The same event is used again for Print. Without the reset it would still be
            ' signalled from View, and Await would return at once.
            closed.Reset()
            Assert.True(dv.Print(stored, Nothing))
            Assert.True(Await(closed))
            dv.Prcs.WaitForExit()
            Assert.Equal(0, dv.Prcs.ExitCode)
        Finally
            DeviceFactory.GetInstance().FreeDevice(dv)
        End Try
    End Sub

    <Fact>
    Public Sub SpirometryRowIsReadByItsID()
        ' Next(900000) gives 0 to 899999, so the ID falls between 1000000 and 1899999, away from
        ' rows that other tests add.
        Dim id As Integer = 1000000 + New Random().Next(900000)
        ' Only the ID, parameter and change-percent columns are filled in, so the read is checked
        ' with every other column left unset.
        ExecuteSql("insert into DEV_PATIENT_SPIRO_ROW (DEV_PAT_SPIRO_ROW_ID, DEV_PAT_SPIRO_ROW_PARAMETER, DEV_PAT_SPIRO_ROW_CHG_PCNT) values (" & id & ", 'FEV1', 12.5)")
        Dim row As DvResultSpiroRow = DvResultSpiroRowDBLayer.GetByID(id)
        Assert.Equal("FEV1", row.Parameter)
        Assert.Equal(12.5D, row.ResultChangePcnt)
    End Sub

    <Fact>
    Public Sub DevicesAreKeptWithUniqueCodes()
        ' "SP" plus eight hex digits of a GUID gives a code that is most unlikely to be in the
        ' database already.
        Dim code As String = "SP" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim props As New DeviceProperties
        props.Name = "Spirometer"
        props.Code = code
        props.DeviceType = DeviceProperties.EnmDeviceType.WinSpiro
        props.DeviceCategory = DeviceProperties.EnmDeviceCategory.Spirometer
        props.Exe = "C:\DEVICES\SPIRO.EXE"
        ' Save fills in props.ID, which is used below to pick this device out of the full list.
        Assert.True(DevicesDBLayer.Save(props))
        Dim back As DeviceProperties = DevicesDBLayer.GetDeviceProperties().Cast(Of DeviceProperties)().Single(Function(d) d.ID = props.ID)
        Assert.Equal(DeviceProperties.EnmDeviceType.WinSpiro, back.DeviceType)
        Assert.Equal("C:\DEVICES\SPIRO.EXE", back.Exe)

        ' The twin is given only the repeated code. Saving it must fail on that code with this
        ' exact message.
        Dim twin As New DeviceProperties
        twin.Code = code
        ' ThrowsAny accepts any exception type, so the check rests on the message alone.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() DevicesDBLayer.Save(twin))
        Assert.Equal("Device Code: " & code & " already exists.", ex.Message)
    End Sub
End Class
