''' <summary>
''' Wraps one EncounterNote together with notes and selection flags, and exposes the encounter's
''' problems instead of keeping its own list. Problems returns the encounter's ProblemList, or
''' Nothing while no encounter is set. Display joins the names of the non-RFE problems with commas,
''' trims the trailing comma, and gives an empty string when there is no encounter. Because
''' mEncounter is declared WithEvents, setting Encounter moves the ProblemAdded subscription to the
''' new note, and each ProblemAdded is raised again with this object as sender. Dispose drops the
''' encounter reference, which also ends that subscription.
''' </summary>
Public Class ProblemRelatedEncounter
    Implements IDisposable

    Dim mRTFNotes As String
    Dim mSystemNotes As String
    Private WithEvents mEncounter As EncounterNote
    Dim mIsDefault As Boolean
    Dim mIsSelected As Boolean

    Public Property IsSelected() As Boolean
        Get
            Return mIsSelected
        End Get
        Set(ByVal Value As Boolean)
            mIsSelected = Value
        End Set
    End Property
    'have to forward linklist to the encounter to avoide double ups
    Public ReadOnly Property Problems() As IList
        Get
            If Not (mEncounter Is Nothing) Then
                Return mEncounter.ProblemList
            End If
            Return Nothing
        End Get

    End Property
    Public ReadOnly Property Display() As String
        Get
            Display = ""
            Dim item As ProblemItem
            If Not (Problems Is Nothing) Then
                For Each item In Problems
                    If Not item.IsRFE Then Display = Display & item.Name & ","
                Next
                Display = Display.TrimEnd(","c)
            End If
        End Get
    End Property
    Public Property RTFNotes() As String
        Get
            Return mRTFNotes
        End Get
        Set(ByVal Value As String)
            mRTFNotes = Value
        End Set
    End Property

    Public Property SystemNotes() As String
        Get
            Return mSystemNotes
        End Get
        Set(ByVal Value As String)
            mSystemNotes = Value
        End Set
    End Property


    Public Property IsDefault() As Boolean
        Get
            Return mIsDefault
        End Get
        Set(ByVal Value As Boolean)
            mIsDefault = Value
        End Set
    End Property

    Public Property Encounter() As EncounterNote
        Get
            Return mEncounter
        End Get
        Set(ByVal Value As EncounterNote)
            mEncounter = Value

        End Set
    End Property

    Public Event ProblemAdded As EventHandler

    Private Sub EncounterProblemAdded(ByVal sender As Object, ByVal e As EventArgs) Handles mEncounter.ProblemAdded
        RaiseEvent ProblemAdded(Me, e)
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            mEncounter = Nothing
        End If
        Me.disposedValue = True
    End Sub
End Class
