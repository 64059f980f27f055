''' <summary>
''' Holds one vaccination entry's name and event type as plain get/set properties, with no
''' validation or change notification.
''' </summary>
Public Class EncImmu
    Private mvarName As String
    Private mvarType As VaccinationEventType

    Public Property Type() As VaccinationEventType
        Get
            Return mvarType
        End Get
        Set(ByVal value As VaccinationEventType)
            mvarType = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal value As String)
            mvarName = value
        End Set
    End Property
End Class
