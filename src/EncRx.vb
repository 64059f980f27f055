''' <summary>
''' Holds one prescription entry: its event type, medication type, code and name. Each is a plain
''' get/set property over a private field, with no checks and no change notification.
''' </summary>
Public Class EncRx
    Private mvarType As PrescriptionEventType
    Private mvarMedType As MedType
    Private mvarCode As String
    Private mvarName As String

    Public Property Type() As PrescriptionEventType
        Get
            Return mvarType
        End Get
        Set(ByVal value As PrescriptionEventType)
            mvarType = value
        End Set
    End Property

    Public Property MedType() As MedType
        Get
            Return mvarMedType
        End Get
        Set(ByVal value As MedType)
            mvarMedType = value
        End Set
    End Property

    ''' <summary>
    ''' Code and Name are set independently, and nothing here keeps them consistent or non-empty.
    ''' </summary>
    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal value As String)
            mvarCode = value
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
