''' <summary>
''' Extends ContactDetails with agency fields, two phones and a fax, that have their own dirty flag,
''' and declares a Yes/No enum used nowhere in this code. Inside this class the names emgctc,
''' hphone, wphone, mobile and pager resolve to private properties that return Nothing and discard
''' values. isDirty combines this class's flag with the inherited one.
''' </summary>
Public Enum EmgCntct
    Yes
    No
End Enum

Public Class ContactDetailsAgency
    Inherits ContactDetails
    Private _Phone1 As String
    Private _Phone2 As String
    Private _Fax As String
    ''' <summary>
    ''' Separate from the base flag: only the Phone1, Phone2 and Fax setters set it, and nothing
    ''' here clears it, so after clearDirty isDirty still reports true.
    ''' </summary>
    Private m_isDirty As Boolean

    ''' <summary>
    ''' The getter is empty, so it returns Nothing, and the setter ignores its value; the same holds
    ''' for the four private properties below.
    ''' </summary>
    Private Property emgctc() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property


    Private Property hphone() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property


    Private Property wphone() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private Property mobile() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private Property pager() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property Phone1() As String
        Get
            Return _Phone1
        End Get
        Set(ByVal value As String)
            ' Case-insensitive, as in the base setters, so a change of case alone is not stored.
            If StrComp(_Phone1, value, CompareMethod.Text) <> 0 Then
                _Phone1 = value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property Phone2() As String
        Get
            Return _Phone2
        End Get
        Set(ByVal value As String)
            If StrComp(_Phone2, value, CompareMethod.Text) <> 0 Then
                _Phone2 = value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal value As String)
            If StrComp(_Fax, value, CompareMethod.Text) <> 0 Then
                _Fax = value
                m_isDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared with Shadows rather than Overrides, so the combined result appears only through a
    ''' ContactDetailsAgency reference; a ContactDetails reference reads only the base flag.
    ''' </summary>
    Public Shadows ReadOnly Property isDirty() As Boolean
        Get
            If m_isDirty = True Then
                Return True
            ElseIf MyBase.isDirty = True Then
                Return True
            Else
                Return False
            End If
        End Get

    End Property

End Class
