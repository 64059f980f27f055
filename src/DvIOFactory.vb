''' <summary>
''' Lazily created shared factory that picks the IO class from the handler's DeviceType and returns
''' Nothing for any other type.
''' </summary>
Public Class DvIOFactory
	Private Shared _me As DvIOFactory
	Private Sub New()

	End Sub

	Public Shared Function GetInstance() As DvIOFactory
		If _me Is Nothing Then
			_me = New DvIOFactory
		End If
		Return _me
	End Function

	Public Function GetIO(ByVal dv As DvHandler) As IDeviceIO
		Select Case dv.DeviceProperties.DeviceType
			Case DeviceProperties.EnmDeviceType.Cardioview
				Return New DvIOCardio(dv)
			Case DeviceProperties.EnmDeviceType.WinSpiro
				Return New DvIOSpiro(dv)
		End Select
	End Function
End Class
