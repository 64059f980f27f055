''' <summary>
''' Drives an external device program for one patient at a time. Assigning Patient builds
''' PatientContent through DvIO, which needs DeviceProperties already set because the factory
''' chooses the IO object from DeviceProperties.DeviceType. Subclasses supply the file names and
''' command strings. A typical run clears old files, writes the patient input file, starts the
''' executable through ExecuteCommand and starts a background thread. That thread waits for the
''' program to exit and then raises DataSaved or Closed.
''' </summary>
Public MustInherit Class DvHandler
	Private _p As Process
	Private _dvp As DeviceProperties
	Private objpatient As PatientDetails
	Private _dvw As IDeviceIO
	Private _patientcontent As String
	''' <summary>
	''' Cache for the option list; DvHandlerCardio fills it on the first read of OptionNames.
	''' </summary>
	Protected opts As Collections.Specialized.NameValueCollection
	Public Event DataSaved(ByVal sender As Object, ByVal e As DeviceEventArgs)
	Public Event Closed(ByVal sender As Object, ByVal e As EventArgs)

	Public MustOverride ReadOnly Property OptionNames() As Collections.Specialized.NameValueCollection
	''' <summary>
	''' Cleanup deletes every path returned here, and it also uses the first element's folder and
	''' extension for a wider sweep.
	''' </summary>
	Public MustOverride Function GetOutFilename() As String()
	Public MustOverride Function GetInFilename() As String
	''' <summary>
	''' Called by the Patient setter each time a non-null patient is assigned; implementations must
	''' fill PatientContent.
	''' </summary>
	Public MustOverride Sub setPatientContent()

	Public Property PatientContent() As String
		Get
			Return _patientcontent
		End Get
		Set(ByVal Value As String)
			_patientcontent = Value
		End Set
	End Property
	Public Property DeviceProperties() As DeviceProperties
		Get
			Return _dvp
		End Get
		Set(ByVal Value As DeviceProperties)
			_dvp = Value
		End Set
	End Property
	''' <summary>
	''' Created on first use and reused afterwards, so changing DeviceProperties later does not
	''' switch the IO implementation.
	''' </summary>
	Public ReadOnly Property DvIO() As IDeviceIO
		Get
			If _dvw Is Nothing Then
				_dvw = DvIOFactory.GetInstance.GetIO(Me)
			End If
			Return _dvw
		End Get
	End Property
	Public Property Prcs() As Process
		Get
			Return _p
		End Get
		Set(ByVal Value As Process)
			_p = Value
		End Set
	End Property
	Public Property Patient() As PatientDetails
		Get
			Return objpatient
		End Get
		Set(ByVal Value As PatientDetails)
			objpatient = Value
			' Clearing the patient empties the content, while a new patient regenerates it through
			' setPatientContent.
			If objpatient Is Nothing Then
				PatientContent = ""
			Else
				setPatientContent()
			End If
		End Set
	End Property
	''' <summary>
	''' A handler counts as free exactly when no patient is assigned.
	''' </summary>
	Public ReadOnly Property IsFree() As Boolean
		Get
			Return (Patient Is Nothing)
		End Get
	End Property
	''' <summary>
	''' Removes files left from an earlier run: each output file, the input file, then every file in
	''' the first output file's folder whose upper-cased name ends with that file's extension. For
	''' example, an output of C:\S\file.scp removes every .SCP file in C:\S. Each delete failure is
	''' swallowed so one locked file does not stop the rest.
	''' </summary>
	Protected Sub Cleanup()
		For Each f As String In GetOutFilename()
			Try
				System.IO.File.Delete(f)
			Catch ex As Exception
			End Try

		Next
		Try
			System.IO.File.Delete(GetInFilename)
		Catch ex As Exception
		End Try
		Dim ext As String
		' GetOutFilename must return at least one entry, or indexing element 0 throws.
		ext = UCase(IO.Path.GetExtension(GetOutFilename()(0)))
		For Each f As String In System.IO.Directory.GetFiles(IO.Path.GetDirectoryName(GetOutFilename()(0)))
			Try
				If UCase(f).EndsWith(ext) Then
					System.IO.File.Delete(f)
				End If
			Catch ex As Exception
			End Try

		Next

	End Sub
	''' <summary>
	''' Stopping the running program is not part of this; PatientContent ends as Nothing rather than
	''' the empty string the Patient setter assigns.
	''' </summary>
	Public Sub SetFree()
		Patient = Nothing
		PatientContent = Nothing
	End Sub
	''' <summary>
	''' Runs DeviceProperties.Exe with args in the executable's own folder. The result is True
	''' whenever the start does not throw, and start failures propagate to the caller.
	''' </summary>
	Protected Function ExecuteCommand(ByVal args As String) As Boolean
		Dim stinfo As New ProcessStartInfo
		Try
			stinfo = New ProcessStartInfo
			stinfo.WorkingDirectory = IO.Path.GetDirectoryName(Me.DeviceProperties.Exe) & IO.Path.DirectorySeparatorChar
			stinfo.FileName = Me.DeviceProperties.Exe
			stinfo.Arguments = args
			If Me.Prcs IsNot Nothing Then
				' Dispose releases the previous Process object only and does not terminate that
				' program.
				Me.Prcs.Dispose()
			End If
			Me.Prcs = Process.Start(stinfo)
		Catch ex As Exception
			Throw ex
		End Try
		Return True
	End Function

	''' <summary>
	''' Kill throws InvalidOperationException when the program has already exited; that case is
	''' ignored so the Process object is still disposed.
	''' </summary>
	Public Sub Dispose()
		If Me.Prcs IsNot Nothing Then
			Try
				Me.Prcs.Kill()
			Catch ex As InvalidOperationException
			End Try
			Me.Prcs.Dispose()
		End If
	End Sub

	Protected Sub OnDataSaved(ByVal sender As Object, ByVal e As DeviceEventArgs)
		RaiseEvent DataSaved(sender, e)
	End Sub
	Protected Sub OnClosed(ByVal sender As Object, ByVal e As EventArgs)
		RaiseEvent Closed(sender, e)
	End Sub
End Class

Public Class DvHandlerCardio : Inherits DvHandler
	''' <summary>
	''' Store folder cached by FileStorePath after the first successful computation.
	''' </summary>
	Private path As String

	Public Enum EnumCommand
		Start
		View
		Print
		ShowGeneralOptions
		ShowTTOptions
	End Enum

	Public Overrides ReadOnly Property OptionNames() As Collections.Specialized.NameValueCollection
		Get
			If opts Is Nothing Then
				opts = New Collections.Specialized.NameValueCollection
				opts.Add(EnumCommand.ShowGeneralOptions.ToString, "General Option")
				opts.Add(EnumCommand.ShowTTOptions.ToString, "Trans-Telephonic Option")
			End If
			Return opts
		End Get
	End Property
	Public Overrides Sub setPatientContent()
		PatientContent = DvIO.CreateContent(Me.Patient)
	End Sub
	''' <summary>
	''' opt must be an EnumCommand member name, such as a key from OptionNames; Enum.Parse throws
	''' for anything else.
	''' </summary>
	Public Function ExecuteOption(ByVal opt As String) As Boolean
		Dim c As EnumCommand = CType([Enum].Parse(GetType(EnumCommand), opt), EnumCommand)
		Return ExecuteCommand(GetCommand(c))
	End Function
	''' <summary>
	''' Builds &lt;exe folder&gt;\data\gpc_&lt;login prefix&gt;\ and creates it if missing. With
	''' executable C:\App\x.exe and login name ABCDE this gives C:\App\data\gpc_ABC\. A name of
	''' three characters or fewer is used whole, and an error reading the name gives TMP.
	''' </summary>
	Private ReadOnly Property FileStorePath() As String
		Get
			Try
				If Trim(path) = "" Then
					Try
						Dim tmp As String = System.IO.Path.GetDirectoryName(Me.DeviceProperties.Exe)
						Dim lgn3chr As String
						Try
							If mv_login.Name.Length > 3 Then
								lgn3chr = mv_login.Name.Substring(0, 3)
							Else
								lgn3chr = mv_login.Name
							End If
						Catch ex As Exception
							lgn3chr = "TMP"
						End Try
						tmp = Trim(tmp)
						If Not tmp.EndsWith("\") Then
							tmp = tmp & "\"
						End If

						path = tmp & "data\" & "gpc_" & lgn3chr & "\"
					Catch ex As Exception
						' Trim(Nothing) is empty, so after a failure the next read recomputes the
						' path.
						path = Nothing
					End Try
				End If
				If Not IO.Directory.Exists(path) Then
					IO.Directory.CreateDirectory(path)
				End If
				Return path
			Catch ex As Exception
				Throw ex
			End Try
		End Get

	End Property
	Public Overrides Function GetOutFilename() As String()
		Dim f(0) As String
		' This device has a single output file, file.scp, in the store folder.
		f(0) = HWSCommon.MdlCommon.getShortName(FileStorePath) & "file.scp"
		Return f
	End Function
	Public Overrides Function GetInFilename() As String
		Return HWSCommon.MdlCommon.getShortName(FileStorePath) & "pat.txt"
	End Function
	''' <summary>
	''' Returns True exactly when errMsg stays Nothing. UNC paths always fail, and a base name
	''' longer than eight characters fails when the extension test below holds.
	''' </summary>
	Private Function IsFilenameCorrect(ByVal filename As String, ByRef errMsg As String) As Boolean
		errMsg = Nothing
		If filename.StartsWith("\\") Then
			errMsg = "CardioView does not support UNC path names. " & _
			"If you want to access a network drive or path, you " & _
			"must first map the network path to a drive letter."
		Else
			Dim filenameNoExt As String
			Dim ext As String
			filenameNoExt = IO.Path.GetFileNameWithoutExtension(filename)
			ext = IO.Path.GetExtension(filename)
			If filenameNoExt.Length > 8 Then
				If ext.Length > 3 OrElse ext = 0 Then
					errMsg = "File names must be in the 8.3 DOS format. " & _
					"CardioView does not support long filenames."
				End If
			End If
		End If
		Return errMsg Is Nothing
	End Function
	''' <summary>
	''' Start command example: out C:\S\file.scp and in C:\S\pat.txt give "New C:\S\file.scp
	''' -PC:\S\pat.txt -L-A-M-". Returns False with errmsg set when a path is rejected, and returns
	''' before the program exits.
	''' </summary>
	Public Function NewFile(ByRef errmsg As String) As Boolean

		Dim outputfile As String
		Dim inputfile As String
		Dim cmd As String

		Try
			outputfile = GetOutFilename()(0)
			inputfile = GetInFilename()
		Catch ex As Exception
		End Try

		' Cleanup must precede Write, or the fresh patient file would be deleted with the old
		' ones.
		Cleanup()

		If DvIO.Write(inputfile, Me.PatientContent) Then

			' AndAlso stops at the first rejected path, so errmsg describes the output file when
			' both fail.
			If IsFilenameCorrect(outputfile, errmsg) AndAlso _
			 IsFilenameCorrect(inputfile, errmsg) Then
				cmd = GetCommand(EnumCommand.Start)
				If cmd IsNot Nothing Then
					cmd = String.Format(cmd, outputfile, inputfile)
				End If
				NewFile = ExecuteCommand(cmd)
				If NewFile Then
					Dim th As New System.Threading.Thread(AddressOf CheckProcessStatus)
					th.Start()
				End If
			Else
				NewFile = False
			End If

		End If
	End Function

	''' <summary>
	''' Polls every two seconds by opening the executable for writing. Opening fails while the
	''' program is running, so the first successful open is taken as exit. Only then are results
	''' read and DataSaved raised, on this background thread.
	''' </summary>
	Private Sub CheckProcessStatus()
		Dim La As Boolean = False
		While Not La
			Try
				System.Threading.Thread.Sleep(2000)
				Dim hkfile As System.IO.FileStream = System.IO.File.OpenWrite(Me.DeviceProperties.Exe)
				hkfile.Close()
				Dim res As DvResultCardio
				res = DvIO.GetResult
				La = True
				OnDataSaved(Me, New DeviceEventArgs(res))
			Catch ex As Exception
			End Try
		End While
	End Sub
	''' <summary>
	''' Copies each stored result document into the store folder, writes the patient file and starts
	''' the Print verb. IO.File.Copy throws if two documents share a file name, because the target
	''' already exists.
	''' </summary>
	Public Function Print(ByVal drs As DvResultCardios, ByRef errmsg As String)
		Cleanup()
		Dim paramfile As String
		Dim printfiles As String = ""
		Dim fr As String
		Dim tf As String
		Dim inputfilename As String = GetInFilename()
		For Each o As DvResultCardio In drs
			fr = HWSCommon.DocumentStoreManager.getDocument(o.DBFileName)
			tf = HWSCommon.MdlCommon.getShortName(FileStorePath) & IO.Path.GetFileName(fr)
			IO.File.Copy(fr, tf)
			printfiles = printfiles & tf & " "
		Next

		If DvIO.Write(inputfilename, PatientContent) Then

			' With copies C:\S\a.scp and C:\S\b.scp this gives "Print C:\S\a.scp C:\S\b.scp -S
			' -PC:\S\pat.txt -L-A"; Trim drops the trailing separator space.
			paramfile = String.Format(GetCommand(EnumCommand.Print), Trim(printfiles), inputfilename)
			Print = ExecuteCommand(paramfile)
			If Print Then
				Dim th As New System.Threading.Thread(AddressOf CheckViewStatus)
				th.Start()
			End If
			Return Print
		End If
	End Function
	''' <summary>
	''' Same flow as Print with the View verb, but a document that fails to copy is simply left out
	''' of the list. Content is rebuilt from Patient instead of PatientContent, and any other
	''' exception ends up in errmsg.
	''' </summary>
	Public Function View(ByVal drs As DvResultCardios, ByRef errmsg As String)
		Dim idx As Integer = 0
		Try
			Cleanup()
			idx += 1
			Dim printfiles As String = ""
			Dim inputfilename As String = GetInFilename()
			idx += 1
			Dim paramfile As String
			Try
				For Each o As DvResultCardio In drs
					Dim fr As String
					Dim tf As String
					fr = HWSCommon.DocumentStoreManager.getDocument(o.DBFileName)
					idx += 1
					Dim tmp As String
					Try
						tmp = FileStorePath
					Catch ex As Exception

					End Try
					Dim folder As String
					Try
						folder = HWSCommon.MdlCommon.getShortName(tmp)
					Catch ex As Exception

					End Try
					Try
						tf = folder & IO.Path.GetFileName(fr)
					Catch ex As Exception

					End Try

					Try
						IO.File.Copy(fr, tf)
						printfiles = printfiles & tf & " "
					Catch ex As Exception

					End Try
				Next
			Catch ex As Exception

			End Try


			If DvIO.Write(inputfilename, DvIO.CreateContent(Patient)) Then
				paramfile = String.Format(GetCommand(EnumCommand.View), Trim(printfiles), inputfilename)
			Else
				Return False
			End If

			View = ExecuteCommand(paramfile)
			If View Then
				Dim th As New System.Threading.Thread(AddressOf CheckViewStatus)
				th.Start()
			End If
		Catch ex As Exception
			errmsg = ex.Message
		End Try
	End Function

	''' <summary>
	''' Same exit detection as CheckProcessStatus, but it only raises Closed because viewing or
	''' printing produces no new result.
	''' </summary>
	Private Sub CheckViewStatus()
		Dim La As Boolean = False
		While Not La
			Try
				System.Threading.Thread.Sleep(2000)
				Dim hkfile As System.IO.FileStream = System.IO.File.OpenWrite(Me.DeviceProperties.Exe)
				hkfile.Close()
				La = True
				OnClosed(Me, EventArgs.Empty)
			Catch ex As Exception

			End Try
		End While
	End Sub
	''' <summary>
	''' {0} takes the space-separated data files and {1} the patient file. The option verbs have no
	''' placeholders and are passed to ExecuteCommand unformatted.
	''' </summary>
	Public Function GetCommand(ByVal e As EnumCommand) As String
		GetCommand = Nothing
		Select Case e
			Case EnumCommand.Start
				GetCommand = "New {0} -P{1} -L-A-M-"
			Case EnumCommand.View
				GetCommand = "View {0} -P{1} -L-A-"
			Case EnumCommand.Print
				GetCommand = "Print {0} -S -P{1} -L-A"
			Case EnumCommand.ShowGeneralOptions
				GetCommand = "ShowGeneralOptions -L-A"
			Case EnumCommand.ShowTTOptions
				GetCommand = "ShowTTOptions -L-A"
		End Select
	End Function
End Class

''' <summary>
''' All files sit directly in DeviceProperties.Dir under fixed names, and commands are bare switches
''' without file arguments.
''' </summary>
Public Class DvHandlerSpiro : Inherits DvHandler
	Public Enum EnumCommand
		Start
		View
		Print
	End Enum
	Public Overrides ReadOnly Property OptionNames() As Collections.Specialized.NameValueCollection
		Get
			Return Nothing
		End Get
	End Property
	Public Overrides Sub setPatientContent()
		PatientContent = DvIO.CreateContent(Me.Patient)
	End Sub
	Public Function ExecuteOption(ByVal opt As String) As Boolean
		Dim c As EnumCommand = CType([Enum].Parse(GetType(EnumCommand), opt), EnumCommand)
		Return ExecuteCommand(GetCommand(c))
	End Function
	
	''' <summary>
	''' Two result files followed by four images. Element 0 is Results.WSP, so Cleanup's extension
	''' sweep removes every .WSP file in Dir.
	''' </summary>
	Public Overrides Function GetOutFilename() As String()
		Dim f(5) As String
		Dim r() As String
		Dim i() As String
		r = GetOutFilenameResult()
		i = GetOutFilenameImg()
		f(0) = r(0)
		f(1) = r(1)
		f(2) = i(0)
		f(3) = i(1)
		f(4) = i(2)
		f(5) = i(3)
		Return f
	End Function
	Public Function GetOutFilenameResult() As String()
		Dim f(1) As String
		' Dir is concatenated directly and must already end with a path separator.
		f(0) = Me.DeviceProperties.Dir & "Results.WSP"
		f(1) = Me.DeviceProperties.Dir & "ResultsPostBD.WSP"
		Return f
	End Function
	Public Function GetOutFilenameImg() As String()
		Dim f(3) As String
		f(0) = Me.DeviceProperties.Dir & "FVC.jpg"
		f(1) = Me.DeviceProperties.Dir & "VC.jpg"
		f(2) = Me.DeviceProperties.Dir & "MVV.jpg"
		f(3) = Me.DeviceProperties.Dir & "FVC_POST.jpg"
		Return f
	End Function
	Public Overrides Function GetInFilename() As String
		Return Me.DeviceProperties.Dir & "Patient.srv"
	End Function

	''' <summary>
	''' Unlike the cardio handler, no path validation runs and errmsg is left untouched.
	''' </summary>
	Public Function NewFile(ByRef errmsg As String) As Boolean
		Dim cmd As String = GetInFilename()

		Cleanup()
		If DvIO.Write(cmd, PatientContent) Then
			cmd = GetCommand(EnumCommand.Start)
			NewFile = ExecuteCommand(cmd)
			If NewFile Then
				Dim th As New System.Threading.Thread(AddressOf CheckProcessStatus)
				th.Start()
			End If
		End If
	End Function


	Private Sub CheckProcessStatus()
		Dim la As Boolean = False
		While Not la
			Try
				System.Threading.Thread.Sleep(2000)
				Dim hkfile As System.IO.FileStream = System.IO.File.OpenWrite(Me.DeviceProperties.Exe)
				hkfile.Close()
				Dim res As DvResultSpiro
				res = DvIO.GetResult
				la = True
				OnDataSaved(Me, New DeviceEventArgs(res))
			Catch ex As Exception
			End Try
		End While
	End Sub

	''' <summary>
	''' Restores each stored file under its original device name in Dir, then writes view-specific
	''' patient content and starts the View switch.
	''' </summary>
	Public Function View(ByVal drs As DvResultSpiro, ByRef errmsg As String) As Boolean
		Cleanup()
		Dim fr As String
		Dim spiroIO As DvIOSpiro
		For Each o As DevResultFile In drs.DBFiles
			fr = HWSCommon.DocumentStoreManager.getDocument(o.DevFileName)
			IO.File.Copy(fr, Me.DeviceProperties.Dir & o.DevOriginalFilename)
		Next

		' The cast throws unless the factory created the spiro IO for this DeviceType.
		spiroIO = CType(DvIO, DvIOSpiro)
		spiroIO.Write(GetInFilename, spiroIO.CreateViewContent(Patient, drs))

		Dim cmd As String = GetCommand(EnumCommand.View)
		View = ExecuteCommand(cmd)

		If View Then
			Dim th As New System.Threading.Thread(AddressOf CheckViewStatus)
			th.Start()
		End If

	End Function

	Private Sub CheckViewStatus()
		Dim la As Boolean = False
		While Not la
			Try
				System.Threading.Thread.Sleep(2000)
				Dim hkfile As System.IO.FileStream = System.IO.File.OpenWrite(Me.DeviceProperties.Exe)
				hkfile.Close()
				la = True
				OnClosed(Me, EventArgs.Empty)
			Catch ex As Exception

			End Try
		End While
	End Sub
	''' <summary>
	''' Print has no switch here, so it yields Nothing.
	''' </summary>
	Public Function GetCommand(ByVal e As EnumCommand) As String
		GetCommand = Nothing
		Select Case e
			Case EnumCommand.Start
				GetCommand = "/X"
			Case EnumCommand.View
				GetCommand = "/V"
		End Select
	End Function
End Class
