Imports System
Imports System.Xml.Serialization

Public Class ElectronicAddress
    ''' <summary>
    ''' Holds 0 until AddressType is set.
    ''' </summary>
    Private mAddressType As ElectronicAddressType
    ''' <summary>
    ''' Nothing until set, and the content is never checked.
    ''' </summary>
    Private mValue As String

    'this is the type of electronic address
    Public Property AddressType() As ElectronicAddressType
        Get
            Return mAddressType
        End Get
        Set(ByVal Value As ElectronicAddressType)
            mAddressType = Value
        End Set
    End Property

    'this is the electronic address value
    Public Property Value() As String
        Get
            Return mValue
        End Get
        Set(ByVal Value As String)
            ' Value here is the setter parameter, which hides the property of the same name.
            mValue = Value
        End Set
    End Property

End Class
