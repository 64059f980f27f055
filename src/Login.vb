''' <summary>
''' Holds one login account: name, password, registration date, status, staff link, active and
''' password-changed markers, an authorization set and an authorization template ID, with new and
''' dirty flags for the code that stores it. The parameterless constructor marks the login new, and
''' the one taking an ID marks it existing. Setters mark the login dirty only when the value
''' differs, except AuthTemplateID, which marks it dirty on every assignment. ID and Authorizations
''' are read-only and change only through setId and setAuthorization, which leave the dirty flag
''' alone. isAdmin is true when Status equals "A".
''' </summary>
Public Class Login
    Private mvarID As Integer
    Private mvarName As String
    Private mvarPassword As String
    Private mvarRegDate As Date
    Private mvarStatus As String
    Private mvarStaffID As Integer
    Private mvarStaffCode As String
    Private mvarPwdCh As String
    Private mvarActive As String
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False
    Private mvarAuthorizations As HWSCommon.Authorizations
    Private mvarAuthTemplateID As Integer = -1
    '----------------------------------------------------------------------

    Public Sub New()
        mvarIsNew = True : mvarRegDate = Nothing
    End Sub
    Public Sub New(ByVal id As Integer)
        mvarIsNew = False : mvarID = id : mvarRegDate = Nothing
    End Sub
    Public ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property
    '-----------------------------------------------------------------------
    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            If Value <> Me.Name Then
                mvarName = Value
                mvarIsDirty = True
            End If
        End Set
    End Property
    '-----------------------------------------------------------------------
    Public Property Password() As String
        Get
            Return mvarPassword
        End Get
        Set(ByVal Value As String)
            ' StrComp with Binary respects case, so changing only the case, such as "abc" to "ABC",
            ' stores the new value and sets the dirty flag. PwdChanged, Active, Status and
            ' StaffCode compare with Text and ignore case.
            If StrComp(Value, Password, CompareMethod.Binary) Then
                mvarPassword = Value
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public Property PwdChanged() As String
        Get
            Return mvarPwdCh
        End Get
        Set(ByVal Value As String)
            If StrComp(value, PwdChanged, CompareMethod.Text) Then
                mvarPwdCh = value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Active() As String
        Get
            Return mvarActive
        End Get
        Set(ByVal Value As String)
            If StrComp(value, Active, CompareMethod.Text) Then
                mvarActive = value
                mvarIsDirty = True
            End If
        End Set
    End Property
    '-----------------------------------------------------------------------
    Public Property RegDate() As Date
        Get
            Return mvarRegDate
        End Get
        Set(ByVal Value As Date)
            If value <> RegDate Then
                mvarRegDate = value
                mvarIsDirty = True
            End If
        End Set
    End Property
    '-----------------------------------------------------------------------
    Public Property Status() As String
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(value, Status, CompareMethod.Text) Then
                mvarStatus = value
                mvarIsDirty = True
            End If
        End Set
    End Property
    '-----------------------------------------------------------------------
    Public Property StaffID() As Integer
        Get
            Return mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            If value <> StaffID Then
                mvarStaffID = value
                mvarIsDirty = True
            End If
        End Set

    End Property
    '-----------------------------------------------------------------------
    Public Property StaffCode() As String
        Get
            Return mvarStaffCode
        End Get
        Set(ByVal Value As String)
            If StrComp(value, StaffCode, CompareMethod.Text) Then
                mvarStaffCode = value
                mvarIsDirty = True
            End If
        End Set
    End Property
    '-----------------------------------------------------------------------
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property
    '-----------------------------------------------------------------------
    Public ReadOnly Property isDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public ReadOnly Property Authorizations() As HWSCommon.Authorizations
        Get
            Return mvarAuthorizations
        End Get
    End Property

    Public Property AuthTemplateID() As Integer
        Get
            Return mvarAuthTemplateID
        End Get
        Set(ByVal value As Integer)
            mvarAuthTemplateID = value
            mvarIsDirty = True
        End Set
    End Property

    Public ReadOnly Property isAdmin() As Boolean
        Get
            Return Status = "A"
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub

    Public Sub makeNew()
        mvarIsNew = True
    End Sub
    '-----------------------------------------------------------------------

    Public Sub clearNew()
        mvarIsNew = False
    End Sub
    '-----------------------------------------------------------------------

    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub

    Public Sub setAuthorization(ByVal a As HWSCommon.Authorizations)
        mvarAuthorizations = a
    End Sub
End Class
