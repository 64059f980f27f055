Imports HWSCommon

''' <summary>
''' Problem entry for an encounter. IsRFE is kept apart from Type, and setting either changes no
''' other field.
''' </summary>
Public Class ProblemItem

    Private mvarName As String
    Private mvarCode As String
    Private mvarType As ProblemItemType
    Private mvarIsRFE As Boolean

    Public Property IsRFE() As Boolean
        Get
            Return mvarIsRFE
        End Get
        Set(ByVal value As Boolean)
            mvarIsRFE = value
        End Set
    End Property

    Public Property Type() As ProblemItemType
        Get
            Return mvarType
        End Get
        Set(ByVal value As ProblemItemType)
            mvarType = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal value As String)
            mvarName = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal value As String)
            mvarCode = value
        End Set
    End Property

#Region " Fired Events "
    ''' <summary>
    ''' These are declared only to meet IDataObject. Nothing shown raises them, and the setters
    ''' above never fire PropertyChanged.
    ''' </summary>
    Public Event RemoveMe(ByVal objero As HWSCommon.IDataObject)
    Public Event PropertyChanged(ByVal propertyDescription As String)
#End Region

End Class
