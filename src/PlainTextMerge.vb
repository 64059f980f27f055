''' <summary>
''' Pitt holds a message ID and a Collection that the constructor creates empty. Setting msgID
''' stores the value only when it differs from the current one ignoring case. PlainTextMerge
''' declares no members.
''' </summary>
Public Class Pitt
    Private _msgID As String
    Private _PittColl As Collection

    Public Sub New()
        PittColl = New Collection
    End Sub

    Public Property msgID() As String
        Get
            msgID = _msgID
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, msgID, CompareMethod.Text) <> 0 Then
                _msgID = Value
            End If
        End Set
    End Property

    Public Property PittColl() As Collection
        Get
            PittColl = _PittColl
        End Get
        Set(ByVal Value As Collection)
            _PittColl = Value
        End Set
    End Property

End Class

Public Class PlainTextMerge

End Class
