''' <summary>
''' Wraps an Association value and renders it as the SQL keyword AND or OR through ToString; any
''' other value makes ToString return Nothing.
''' </summary>
Public Class SearchAssociation

    Private ass As Association

    Public Sub New(ByVal asso As Association)
        Me.ass = asso
    End Sub


    Public Property Association() As Association
        Get
            Return ass
        End Get
        Set(ByVal Value As Association)
            ass = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Select Case ass
            Case Association.AAnd
                Return "AND"
            Case Association.AOr
                Return "OR"
        End Select
    End Function
End Class
