''' <summary>
''' Wraps a single untyped value in the public Data field, which callers read and set directly.
''' </summary>
Public Class returndata
#Region "Members"
    Public Data As Object
#End Region
End Class
