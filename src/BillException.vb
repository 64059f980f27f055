''' <summary>
''' Exception type whose parameterless constructor passes an empty message on.
''' </summary>
Public Class BillException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class
