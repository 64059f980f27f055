''' <summary>
''' One annotation added to an encounter after it was written: who added it, when, and the text.
''' EncounterTextManager prints each one under an "Annotation:" line.
''' </summary>
Public Class EncounterAnnotate
    Private mvarDoctor As String
    Private mvarEDate As Date
    Private mvarETime As Date
    Private mvarNotes As String

    Public Property Doctor() As String
        Get
            Return mvarDoctor
        End Get
        Set(ByVal value As String)
            mvarDoctor = value
        End Set
    End Property

    Public Property EDate() As Date
        Get
            Return mvarEDate
        End Get
        Set(ByVal value As Date)
            mvarEDate = value
        End Set
    End Property

    Public Property ETime() As Date
        Get
            Return mvarETime
        End Get
        Set(ByVal value As Date)
            mvarETime = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal value As String)
            mvarNotes = value
        End Set
    End Property
End Class
