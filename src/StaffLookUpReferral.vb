''' <summary>
''' Holds a key and description pair, exposing the key through IHaveKey.Key so it can be handled
''' like other keyed items. The parameterless constructor leaves both values Nothing until the
''' properties are set.
''' </summary>
Public Class StaffLookUpReferral
    Implements HWSCommon.IHaveKey

    Private myKey As String
    Private myDescription As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal pCode As String, ByVal pDescription As String)
        myKey = pCode
        myDescription = pDescription
    End Sub

    ''' <summary>
    ''' Set via Factory fr a GUID 8 character 
    ''' </summary>
    Public Property isdR_Key() As String Implements HWSCommon.IHaveKey.Key
        Get
            Return myKey
        End Get
        Set(ByVal value As String)
            myKey = value
        End Set
    End Property

    Public Property isdR_Description() As String
        Get
            Return myDescription
        End Get
        Set(ByVal value As String)
            myDescription = value
        End Set
    End Property

End Class
