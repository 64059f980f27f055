' Describes an agency record with its address and contact details, tracks new, deleted and dirty
' state, and supplies an AgencyDBLayer as its searchable object. Option Compare Text makes the
' StrComp checks in the setters case-insensitive, so string properties change, and mark the record
' dirty, only on a difference other than case. A record counts as new while AgencyID is -1, the
' value set by the constructor. isDirty reflects only this object's own flag and not changes made
' inside its Address.
Option Compare Text
Imports SearchObject
Public Class Agency
    Implements ISearchableObjectProvider

#Region "Membervariables"
    Private _agID As Integer
    Private _agCode As String
    Private _agName As String
    Private _agABN As String
    Private _agCtcName As String

    Private _agAddr As Address
    Private _agCtc As ContactDetailsAgency

    Private _isDeleted As Boolean
    Private _isdirty As Boolean
    Private _CostID As Integer
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The address and contact objects are created here so AgencyState and AgencyPh1 can read them
    ''' without a null check; assigning them through their properties does not mark the record
    ''' dirty.
    ''' </summary>
    Public Sub New()
        _agID = -1
        _isDeleted = False
        _isdirty = False
        _CostID = -1
        AgencyAddr = New Address
        AgencyCtcDetails = New ContactDetailsAgency
    End Sub
#End Region

#Region "Properties"
    Public Property AgencyID() As Integer
        Get
            Return _agID
        End Get
        Set(ByVal Value As Integer)
            ' Unlike the other setters, any assignment marks the record dirty, even one of the
            ' same ID; setting any ID other than -1 also ends isNew.
            _agID = Value
            SetDirty = True
        End Set
    End Property

    Public Property AgencyCode() As String
        Get
            Return _agCode
        End Get
        Set(ByVal Value As String)
            ' StrComp compares Nothing as an empty string, so assigning "" to a fresh record
            ' leaves the field Nothing and the record clean, while any non-empty value counts as a
            ' change.
            If StrComp(_agCode, Value) Then
                _agCode = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property AgencyName() As String
        Get
            Return _agName
        End Get
        Set(ByVal Value As String)
            If StrComp(_agName, Value) Then
                _agName = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property AgencyABN() As String
        Get
            Return _agABN
        End Get
        Set(ByVal Value As String)
            If StrComp(_agABN, Value) Then
                _agABN = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property AgencyCtcName() As String
        Get
            Return _agCtcName
        End Get
        Set(ByVal Value As String)
            If StrComp(_agCtcName, Value) Then
                _agCtcName = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property AgencyAddr() As Address
        Get
            Return _agAddr
        End Get
        Set(ByVal Value As Address)
            _agAddr = Value
        End Set
    End Property

    Public Property AgencyCtcDetails() As ContactDetailsAgency
        Get
            Return _agCtc
        End Get
        Set(ByVal Value As ContactDetailsAgency)
            _agCtc = Value
        End Set
    End Property

    Public Property isDeleted() As Boolean
        Get
            Return _isDeleted
        End Get
        Set(ByVal Value As Boolean)
            If (_isDeleted <> Value) Then
                _isDeleted = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property CostID() As Integer
        Get
            Return _CostID
        End Get
        Set(ByVal Value As Integer)
            If _CostID <> Value Then
                _CostID = Value
                SetDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The dirty flag can be changed from outside only through this property, which callers also
    ''' use to clear it by assigning False.
    ''' </summary>
    Public WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property

    Public ReadOnly Property AgencyState() As String
        Get
            Return AgencyAddr.state
        End Get
    End Property

    Public ReadOnly Property AgencyPh1() As String
        Get
            Return AgencyCtcDetails.Phone1
        End Get
    End Property

    Public ReadOnly Property isNew() As Boolean
        Get
            Return (AgencyID = -1)
        End Get
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            Return _isdirty
        End Get
    End Property

    Public ReadOnly Property isValid() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Overloads hides rather than overrides Object.ToString, so this text is produced only when
    ''' the call is made through an Agency reference; a call through an Object reference returns the
    ''' default type name.
    ''' </summary>
    Public Overloads Function ToString() As String
        Dim s As String
        s = Environment.NewLine & "Details of Existing Agency " & Environment.NewLine & Environment.NewLine
        s += "1. Agency Code: " & " " & AgencyCode & Environment.NewLine
        s += "2. Agency Name: " & " " & AgencyName & Environment.NewLine
        s += "3. Agency ABN : " & AgencyABN & Environment.NewLine
        s += "4. Agency Contact Name: " & " " & AgencyCtcName & Environment.NewLine
        Return s
    End Function
#End Region

#Region "ISearchableObjectProvider"
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Me.GetType() is the runtime type, so the data layer is returned for that exact type or
        ' any subclass of it, and Nothing for any other type.
        If (typ.Equals(Me.GetType()) Or typ.IsSubclassOf(Me.GetType())) Then
            Return New AgencyDBLayer
        Else
            Return Nothing
        End If
    End Function
#End Region

End Class
