''' <summary>
''' Stores one string in a private field, read and written unchanged through the Type property.
''' </summary>
Public Class CorrespondenceType
    Private mvarType As String
    Public Property Type() As String
        Get
            Return mvarType
        End Get
        Set(ByVal Value As String)
            mvarType = Value
        End Set
    End Property


End Class
