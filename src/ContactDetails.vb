' Holds phone, email, pager, fax and emergency-contact strings and tracks whether any changed
' since the last clearDirty call. Each setter compares case-insensitively and sets the dirty flag
' only on a real difference, so changing "abc" to "ABC" stores nothing. While the object is dirty,
' the mobile getter rewrites the stored mobile through ApplyMobileCheck, borrowing a home or work
' number that looks like a mobile. LivePhone picks the first non-blank of home, mobile and work.
Imports HWSCommon
Imports System.Runtime.Serialization
Imports System.ComponentModel

Public Class ContactDetails

#Region "Viewable Properities"

    Private m_hPhone As String
    Private m_wPhone As String
    Private m_mobile As String
    Private m_emgCtc As String
    Private m_Email As String
    Private m_pager As String
    Private m_fax As String

    ''' <summary>
    ''' Set by any setter that stores a new value and by makeDirty; cleared only by clearDirty.
    ''' </summary>
    Private m_isDirty As Boolean

    Public Property hPhone() As String
        Get
            Return m_hPhone
        End Get
        Set(ByVal Value As String)
            ' StrComp with a text comparison ignores case and treats Nothing like an empty string,
            ' so such pairs count as equal and leave both the field and the flag untouched.
            If StrComp(m_hPhone, Value, CompareMethod.Text) <> 0 Then
                m_hPhone = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property wPhone() As String
        Get
            Return m_wPhone
        End Get
        Set(ByVal Value As String)
            If StrComp(m_wPhone, Value, CompareMethod.Text) <> 0 Then
                m_wPhone = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property mobile() As String
        Get
            ' Reading mobile can change m_mobile: for example, a stored "0412 345 678" becomes
            ' "0412345678", and a blank mobile with home "0498765432" becomes that home number.
            If Me.isDirty Then
                m_mobile = ApplyMobileCheck(m_mobile, _
                        New String() {Me.hPhone, Me.wPhone})
            End If
            Return m_mobile
        End Get
        Set(ByVal Value As String)
            If StrComp(m_mobile, Value, CompareMethod.Text) <> 0 Then
                m_mobile = Value
                m_isDirty = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' Blank input counts as valid; otherwise the number is valid only when, after spaces are
    ''' removed, it starts with 04 and is 10 characters long, so "0412 345 678" passes and
    ''' "0312345678" fails.
    ''' </summary>
    Public Shared Function IsMobileValid(ByVal no As String) As Boolean
        If IsBlank(no) Then Return True

        Return Not IsBlank(ApplyMobileCheck(no, Nothing))
    End Function

    ''' <summary>
    ''' Returns the given mobile without spaces if it then matches the 04 and 10-character rule;
    ''' otherwise it returns a matching entry from nos, or an empty string when nothing fits.
    ''' </summary>
    Public Shared Function ApplyMobileCheck(ByVal mobile As String, ByVal nos As String()) As String
        Dim strMobile As String = ""

        If Not IsBlank(mobile) Then mobile = mobile.Replace(" ", "")
        If Not IsBlank(mobile) AndAlso mobile.StartsWith("04") AndAlso mobile.Length = 10 Then
            strMobile = mobile
        End If

        'lets look at the others
        If IsBlank(strMobile) AndAlso nos IsNot Nothing Then
            ' The loop does not stop at a match, so the last qualifying entry wins, and entries
            ' keep their spaces for the length test, so "0412 345 678" (12 characters) is rejected
            ' here.
            For i As Integer = 0 To nos.Length - 1
                If Not IsBlank(nos(i)) AndAlso Trim(nos(i)) <> "" _
                            AndAlso nos(i).StartsWith("04") AndAlso nos(i).Length = 10 Then
                    strMobile = nos(i)
                End If
            Next
        End If

        ' Strips any spaces from a fallback entry, whose length was counted with them.
        strMobile = strMobile.Replace(" ", "")

        Return strMobile
    End Function

    Public Property emgCtc() As String
        Get
            Return m_emgCtc
        End Get
        Set(ByVal Value As String)
            If StrComp(m_emgCtc, Value, CompareMethod.Text) <> 0 Then
                m_emgCtc = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property email() As String
        Get
            Return m_Email
        End Get
        Set(ByVal Value As String)
            If StrComp(m_Email, Value, CompareMethod.Text) <> 0 Then
                m_Email = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property pager() As String
        Get
            Return m_pager
        End Get
        Set(ByVal Value As String)
            If StrComp(m_pager, Value, CompareMethod.Text) <> 0 Then
                m_pager = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property FaxNo() As String
        Get
            Return m_fax
        End Get
        Set(ByVal value As String)
            If StrComp(m_fax, value, CompareMethod.Text) <> 0 Then
                m_fax = value
                m_isDirty = True
            End If
        End Set
    End Property
#End Region

#Region "Constructors etc"
    Public Sub New()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Not serialized. Reading mobile here can rewrite m_mobile while the object is dirty.
    ''' </summary>
    <IgnoreDataMember()> _
        Public ReadOnly Property LivePhone() As String
        Get
            If Not IsBlank(hPhone) Then Return hPhone
            If Not IsBlank(mobile) Then Return mobile
            If Not IsBlank(wPhone) Then Return wPhone
            Return ""
        End Get
    End Property

    <IgnoreDataMember()> Public ReadOnly Property isDirty() As Boolean
        Get
            Return m_isDirty
        End Get
    End Property
#End Region

    'Some properties can call this directly if they need to.
    Protected Friend Sub makeDirty()
        ' Lets derived or same-assembly code mark the object changed without going through a
        ' setter.
        m_isDirty = True
    End Sub

    Public Sub clearDirty()
        ' Resetting the flag also stops the mobile getter from rewriting m_mobile until the next
        ' real change.
        m_isDirty = False
    End Sub

End Class
