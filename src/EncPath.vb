''' <summary>
''' Holds a name and also acts as an IComparer that orders EncPath objects by name, ignoring case
''' and surrounding spaces.
''' </summary>
Public Class EncPath
    Implements IComparer
    Private mvarName As String

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal value As String)
            mvarName = value
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If TypeOf (x) Is EncPath AndAlso TypeOf (y) Is EncPath Then
            ' For example, " abc" and "ABC" both become "ABC" and compare as 0.
            Return UCase(Trim(CType(x, EncPath).Name)).CompareTo(UCase(Trim(CType(y, EncPath).Name)))
        End If
        ' Any argument that is not an EncPath compares as equal.
        Return 0
    End Function
End Class
