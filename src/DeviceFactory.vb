' it's a singleton class that will be used to spawn Device handlers.'

Public Class DeviceFactory


    ''' <summary>
    ''' Caches one handler per device type, so every patient uses the same handler for a given type.
    ''' </summary>
    Private hash As Hashtable
    Private Shared _me As DeviceFactory
    Private Sub New()
        hash = New Hashtable()
    End Sub

    ''' <summary>
    ''' Creates the single instance on first call.
    ''' </summary>
    Public Shared Function GetInstance() As DeviceFactory
        If _me Is Nothing Then
            _me = New DeviceFactory
        End If
        Return _me
    End Function

    ''' <summary>
    ''' The first request for a type creates and caches a handler, and an unknown type yields
    ''' Nothing. A cached handler that is not free throws instead of being reused; otherwise it is
    ''' rebound to the new properties and patient.
    ''' </summary>
    Public Function GetDevice(ByVal d As DeviceProperties, ByVal pat As PatientDetails) As DvHandler
        Dim dv As DvHandler
        dv = hash(d.DeviceType)
        If dv Is Nothing Then
            Select Case d.DeviceType
                Case DeviceProperties.EnmDeviceType.Cardioview
                    dv = New DvHandlerCardio
                Case DeviceProperties.EnmDeviceType.WinSpiro
                    dv = New DvHandlerSpiro

            End Select
            If dv IsNot Nothing Then hash.Add(d.DeviceType, dv)
        Else
            If dv.IsFree = False Then
                Throw New Exception("Device is being currently used for another Patient.")
            End If
        End If
        If dv IsNot Nothing Then
            dv.DeviceProperties = d
            dv.Patient = pat
        End If

        Return dv

    End Function


    ''' <summary>
    ''' Accepts Nothing and returns True in every case.
    ''' </summary>
    Public Function FreeDevice(ByVal dv As DvHandler) As Boolean
        If dv Is Nothing Then
            Return True
        End If
        dv.SetFree()
        Return True
    End Function

    ''' <summary>
    ''' Disposes each cached handler and empties the cache, so later requests create new handlers.
    ''' </summary>
    Public Sub Dispose()
        For Each i As Object In hash.Keys
            hash(i).dispose()
        Next
        hash.Clear()
    End Sub
End Class
