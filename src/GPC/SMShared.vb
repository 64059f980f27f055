Imports System.Collections.Generic

Namespace Global.GPC.SMShared

    ''' <summary>
    ''' The kind of a contact number or address. Several names stand for one kind: Mobile is the
    ''' cell phone, Fax the facsimile and Internet the e-mail address.
    ''' </summary>
    Public Enum TelecomType
        WorkPhone = 0
        PrimaryHome = 1
        CellPhone = 2
        Mobile = 2
        Facsimile = 3
        Fax = 3
        Email = 4
        Internet = 4
    End Enum

    ''' <summary>
    ''' Whether a directory entry is a practice (an organisation) or a practitioner (a person).
    ''' </summary>
    Public Enum SMSourceType
        None = 0
        Practice = 1
        Practitioner = 2
    End Enum

    ''' <summary>
    ''' One contact number or address of a directory entry.
    ''' </summary>
    Public Class Telecom
        Private _TelecomType As TelecomType
        Private _Value As String

        Public Property TelecomType() As TelecomType
            Get
                Return _TelecomType
            End Get
            Set(ByVal value As TelecomType)
                _TelecomType = value
            End Set
        End Property

        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal value As String)
                _Value = value
            End Set
        End Property

        ''' <summary>
        ''' The value of the first telecom of the type in the list, or Nothing when there is none.
        ''' </summary>
        Public Shared Function SelectTelecom(ByVal telecoms As List(Of Telecom), ByVal type As TelecomType) As String
            If telecoms Is Nothing Then Return Nothing
            For Each t As Telecom In telecoms
                If t IsNot Nothing AndAlso t.TelecomType = type Then Return t.Value
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' An entry of the secure-messaging directory: what a practice and a practitioner share.
    ''' LocalID is the ID of the entry in the local address book, SourceID its ID in the source it
    ''' came from.
    ''' </summary>
    Public MustInherit Class SMObject
        Public Property Active As Nullable(Of Boolean)
        Public Property AddressLine1 As String
        Public Property AddressLine2 As String
        Public Property AddressCity As String
        Public Property AddressState As String
        Public Property AddressPostCode As String
        Public Property AddressCountry As String
        Public Property ConnectionType As String
        Public Property EndpointIdentifierHL7 As String
        Public Property IdentifierListHL7 As String
        Public Property LocalID As String
        Public Property Organization As String
        Public Property PracticeName As String
        Public Property SpecialityText As String
        Public Property Source As String
        Public Property SourceID As String
        Public Property Telecoms As New List(Of Telecom)
    End Class

    ''' <summary>
    ''' A practice (an organisation) of the directory.
    ''' </summary>
    Public Class SMPractice
        Inherits SMObject
        Public Property Name As String
            Get
                Return PracticeName
            End Get
            Set(ByVal value As String)
                PracticeName = value
            End Set
        End Property
        Public Property HPIO As String
        Public Property ServiceTypeText As String
    End Class

    ''' <summary>
    ''' A practitioner (a person) of the directory.
    ''' </summary>
    Public Class SMPractioner
        Inherits SMObject
        Public Property Title As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property PrefferedName As String
        Public Property HPII As String
        Public Property ProviderNumber As String
    End Class

    ''' <summary>
    ''' What to look for in the directory. Active is only a criterion when it has been set.
    ''' </summary>
    Public Class SMSearchCriteria
        Private _Active As Nullable(Of Boolean)

        Public Property Active As Boolean
            Get
                Return _Active.GetValueOrDefault()
            End Get
            Set(ByVal value As Boolean)
                _Active = value
            End Set
        End Property

        Public ReadOnly Property ActiveHasValue As Boolean
            Get
                Return _Active.HasValue
            End Get
        End Property

        Public Property SearchCriteriaType As Common.Enums.SearchCriteriaType
        Public Property Name As String
        Public Property OrganizationName As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property Identifier As String
        Public Property IdentifierType As String
        Public Property ConnectionType As String
        Public Property ServiceType As String
        Public Property Speciality As String
        Public Property City As String
        Public Property State As String
        Public Property Postcode As String
    End Class

    ''' <summary>
    ''' One page of directory entries found, with the links to the other pages.
    ''' </summary>
    Public Class SMSearchResult
        Public Property SMObjects As New List(Of SMObject)
        Public Property CurrUrl As String
        Public Property PrevUrl As String
        Public Property NextUrl As String
        Public Property FirstUrl As String
        Public Property LastUrl As String
    End Class

    ''' <summary>
    ''' The local address book as the directory sees it.
    ''' </summary>
    Public Interface ILocalAddressBookDB
        Function GetAllLocalSMObjects() As List(Of SMObject)
        Function GetLocalSMObjectsBySourceID(ByVal sourceID As String) As List(Of SMObject)
        Sub UpdateSMObject(ByVal sm As SMObject)
    End Interface

    Namespace Common.Enums

        ''' <summary>
        ''' Whether a directory search looks for organisations or for people.
        ''' </summary>
        Public Enum SearchCriteriaType
            Person = 0
            Organization = 1
        End Enum

    End Namespace

End Namespace
