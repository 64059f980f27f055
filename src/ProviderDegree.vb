' Holds a provider degree as three strings (code, type and mnemonic) that can be read and set
' through properties.
Imports System
Imports System.Xml.Serialization

Public Class ProviderDegree
    Private mCode As String
    Private mType As String
    Private mMnemonic As String


    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal Value As String)
            mCode = Value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return mType
        End Get
        Set(ByVal Value As String)
            mType = Value
        End Set
    End Property

    Public Property Mnemonic() As String
        Get
            Return mMnemonic
        End Get
        Set(ByVal Value As String)
            mMnemonic = Value
        End Set
    End Property


    ''' <summary>
    ''' Chains to the three-argument constructor with empty strings, so no field starts as Nothing.
    ''' </summary>
    Public Sub New()
        Me.New("", "", "")
    End Sub

    ''' <summary>
    ''' Stores the arguments as given, without checks, so Nothing or empty input passes straight
    ''' through.
    ''' </summary>
    Public Sub New(ByVal aProvDegree As String, ByVal aProvType As String, ByVal aProvMnemonic As String)
        Me.mCode = aProvDegree
        Me.mType = aProvType
        Me.mMnemonic = aProvMnemonic
    End Sub

End Class
