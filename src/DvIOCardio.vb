''' <summary>
''' Converts between handler state and the device's INI-style files. CreateContent renders the
''' patient as a [Patient] section of "key = value" lines, and Write saves that text. After the
''' program exits, GetResult reads the handler's input file back and collects fields under an [ECG]
''' header into a DvResultCardio. The nested converter shapes names, sex and dates going out and
''' parses date and time coming in.
''' </summary>
Public Class DvIOCardio : Implements IDeviceIO

	Public Const C_DEVICEID As String = "DEVICE"
	Public Const C_DEVICEDATE As String = "DATE"
	Public Const C_DEVICETIME As String = "TIME"
	Public Const C_DEVICETYPE As String = "TYPE"

	''' <summary>
	''' Format templates: section gives "[Patient]" and entry gives "Number = 42", each followed by
	''' a newline.
	''' </summary>
	Private section As String = "[{0}]" & Environment.NewLine
	Private entry As String = "{0} = {1}" & Environment.NewLine

	Private dvcon As New DeviceWriterCardioConverter

	Private _device As DvHandler
	Public Property Device() As DvHandler Implements IDeviceIO.Device
		Get
			Return _device
		End Get
		Set(ByVal Value As DvHandler)
			_device = Value
		End Set
	End Property
	
	Sub New(ByVal dv As DvHandler)
		Me.Device = dv
	End Sub
	''' <summary>
	''' Names are cut to 40 characters, DOB and sex are converted, and weight and height are written
	''' unchanged.
	''' </summary>
	Public Function CreateContent(ByVal patient As Object) As String Implements IDeviceIO.CreateContent
		Dim content As String
		Dim pat As PatientDetails
		pat = CType(patient, PatientDetails)
		content = ""
		content = content & CreateSection("Patient")
		content = content & CreateEntry("Number", pat.ID)
		content = content & CreateEntry("LastName", dvcon.ToName(pat.LastName))
		content = content & CreateEntry("FirstName", dvcon.ToName(pat.FirstName))
		content = content & CreateEntry("Sex", dvcon.ToGender(pat.sex))
		content = content & CreateEntry("DOB", dvcon.ToDate(pat.DOB))
		content = content & CreateEntry("Weight", pat.LastWt)
		content = content & CreateEntry("Height", pat.LastHt)
		Return content
	End Function
	Private Function CreateSection(ByVal sec As String) As String
		Return String.Format(section, sec)
	End Function
	Private Function CreateEntry(ByVal type As String, ByVal value As String) As String
		Return String.Format(entry, type, value)
	End Function
	''' <summary>
	''' Returns True or throws; FileMode.Create replaces any existing file.
	''' </summary>
	Public Function Write(ByVal filenm As String, ByVal content As String) As Boolean Implements IDeviceIO.Write
		Dim strWrt As IO.StreamWriter
		Try
			Dim ft As IO.FileStream = HWSCommon.MdlCommon.GetFilestream(filenm, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 0, 0, False, False)
			strWrt = New System.IO.StreamWriter(ft)
			strWrt.Write(content)
		Catch ex As Exception

			Throw ex
		Finally
			If strWrt IsNot Nothing Then
				strWrt.Close()
			End If
		End Try
		Return True
	End Function
	''' <summary>
	''' Reads the input file, not file.scp. Lines are trimmed and upper-cased, and KEY=VALUE lines
	''' are parsed only after an [ECG] header. The result is Nothing without that header, and any
	''' error, such as a line lacking "=", also leaves Nothing.
	''' </summary>
	Public Function GetResult() As Object Implements IDeviceIO.GetResult
		Dim rect_ecg As Boolean
		Dim rc As New DvResultCardio
		Try
			rc.PatientID = Device.Patient.ID
			rc.PatientNumber = CStr(Device.Patient.PatientNumber)
			rc.LocalFileName = Device.GetOutFilename()(0)
			Dim fProp As System.IO.StreamReader
			Try
				Dim fs As New System.IO.FileStream(Device.GetInFilename, IO.FileMode.Open)
				fProp = New IO.StreamReader(fs)
				Dim linipars As String
				Dim inipars() As String
				Dim nmv As String
				Dim vlu As String
				While fProp.Peek > -1
					linipars = UCase(Trim(fProp.ReadLine))
					Debug.WriteLine(linipars)
					If rect_ecg Then
						inipars = linipars.Split("=")
						nmv = inipars(0)
						vlu = inipars(1)
						Select Case nmv
							Case C_DEVICEID
								rc.DeviceID = vlu
							Case C_DEVICEDATE
								rc.Dt = dvcon.StringToDate(vlu)
							Case C_DEVICETIME
								rc.Time = dvcon.StringToTime(vlu)
							Case C_DEVICETYPE
								rc.ECGType = vlu
						End Select
					ElseIf Not rect_ecg AndAlso (linipars = "[ECG]") Then
						rect_ecg = True
					End If

				End While
			Catch ex As Exception
				Throw ex
			Finally
				If fProp IsNot Nothing Then
					fProp.Close()
				End If
			End Try
			GetResult = IIf(rect_ecg, rc, Nothing)
		Catch ex As Exception
		End Try
	End Function

	Private Class DeviceWriterCardioConverter
		Private fmt As Globalization.DateTimeFormatInfo
		Public Sub New()
			fmt = New Globalization.DateTimeFormatInfo
			' StringToDate and StringToTime parse with "d" and "t", which resolve to these
			' patterns, so 143000 parses as 14:30:00.
			fmt.ShortDatePattern = "yyyyMMdd"
			fmt.ShortTimePattern = "HHmmss"
		End Sub

		Public Function ToName(ByVal nm As String) As String
			If nm Is Nothing Then
				nm = ""
			End If
			If nm.Length > 40 Then
				nm = nm.Substring(0, 40)
			End If
			Return nm
		End Function
		Public Function ToDate(ByVal dt As String) As String
			If dt Is Nothing Then
				dt = ""
			End If
			If dt.Length > 8 Then
				dt = dt.Substring(0, 8)
			End If
			Return dt
		End Function
		Public Function ToGender(ByVal val As String) As String
			' Only a value equal to "M" maps to 1; anything else, Nothing included, gives 2.
			Return CStr(IIf(val = "M", "1", "2"))
		End Function
		Public Function ToDate(ByVal dt As Date) As String
			Return dt.ToString("yyyyMMdd")
		End Function
		Public Function StringToDate(ByVal str As String) As Date
			Return Date.ParseExact(str, "d", fmt)
		End Function
		Public Function StringToTime(ByVal str As String) As Date
			Return Date.ParseExact(str, "t", fmt)
		End Function
	End Class

End Class
