''' <summary>
''' Holds one correspondence event of an encounter: which document was added, changed, deleted or
''' seen, by whom and when. Carried by DocSeenEventArgs and printed by EncounterTextManager. Every
''' property stores and returns its value unchanged.
''' </summary>
Public Class DocSeen
    ''' <summary>
    ''' Each field keeps its type's default until it is set: the strings are Nothing, the two dates
    ''' are Date.MinValue, and the event type holds the enum's zero value.
    ''' </summary>
    Private mvarName As String
    Private mvarDocumentType As String
    Private mvarCorrType As String
    Private mvarSeenByCode As String
    Private mvarSeenByName As String
    ''' <summary>
    ''' The date and the time are held in two separate Date fields, and nothing in this class joins
    ''' them, so each is read and written on its own.
    ''' </summary>
    Private mvarSeenDate As Date
    Private mvarSeenTime As Date
    Private mvarType As DocumentEventType

    ''' <summary>
    ''' Each setter takes any value, including Nothing or an empty string, without checking it and
    ''' without raising a change notification.
    ''' </summary>
    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal value As String)
            mvarName = value
        End Set
    End Property

    Public Property DocumentType() As String
        Get
            Return mvarDocumentType
        End Get
        Set(ByVal value As String)
            mvarDocumentType = value
        End Set
    End Property

    Public Property CorrType() As String
        Get
            Return mvarCorrType
        End Get
        Set(ByVal value As String)
            mvarCorrType = value
        End Set
    End Property

    Public Property SeenByCode() As String
        Get
            Return mvarSeenByCode
        End Get
        Set(ByVal value As String)
            mvarSeenByCode = value
        End Set
    End Property

    Public Property SeenByName() As String
        Get
            Return mvarSeenByName
        End Get
        Set(ByVal value As String)
            mvarSeenByName = value
        End Set
    End Property

    Public Property SeenDate() As Date
        Get
            Return mvarSeenDate
        End Get
        Set(ByVal value As Date)
            mvarSeenDate = value
        End Set
    End Property

    Public Property SeenTime() As Date
        Get
            Return mvarSeenTime
        End Get
        Set(ByVal value As Date)
            mvarSeenTime = value
        End Set
    End Property

    Public Property Type() As DocumentEventType
        Get
            Return mvarType
        End Get
        Set(ByVal value As DocumentEventType)
            mvarType = value
        End Set
    End Property
End Class
