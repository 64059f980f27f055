''' <summary>
''' One entry of the clinical-search pick lists (SearchListFactory): a medical-history term, a
''' vaccine, a Pap result or a drug class. A criterion (SearchCriteria.CriteriaListItems) matches
''' on CriteriaListID when it is positive, else on CriteriaListRef, or on every code in
''' CriteriaListRefList when one name stands for several codes.
''' </summary>
Public Class SearchListItem
    Private mvarCriteriaListID As Integer
    Private mvarCriteriaListName As String
    Private mvarCriteriaListRef As String
    Private mvarCriteriaListRefList As New ArrayList
    Private mvarCriteriaOther As String
    Private mvarCriteriaType As String

    Public Property CriteriaListID() As Integer
        Get
            Return mvarCriteriaListID
        End Get
        Set(ByVal Value As Integer)
            mvarCriteriaListID = Value
        End Set
    End Property

    Public Property CriteriaListName() As String
        Get
            Return mvarCriteriaListName
        End Get
        Set(ByVal Value As String)
            mvarCriteriaListName = Value
        End Set
    End Property

    Public Property CriteriaListRef() As String
        Get
            Return mvarCriteriaListRef
        End Get
        Set(ByVal Value As String)
            mvarCriteriaListRef = Value
        End Set
    End Property

    ''' <summary>
    ''' Every code filed under this name; SearchListFactory adds to it, so it is never Nothing.
    ''' </summary>
    Public ReadOnly Property CriteriaListRefList() As ArrayList
        Get
            Return mvarCriteriaListRefList
        End Get
    End Property

    Public Property CriteriaOther() As String
        Get
            Return mvarCriteriaOther
        End Get
        Set(ByVal Value As String)
            mvarCriteriaOther = Value
        End Set
    End Property

    Public Property CriteriaType() As String
        Get
            Return mvarCriteriaType
        End Get
        Set(ByVal Value As String)
            mvarCriteriaType = Value
        End Set
    End Property

    ''' <summary>
    ''' The pick lists show the name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarCriteriaListName
    End Function
End Class
