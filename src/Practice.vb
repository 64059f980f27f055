' Holds one practice's details together with the new and dirty flags that save code reads and
' resets. Most setters mark the record dirty, some only when the value actually changes and some
' on every assignment. The id can be read publicly but is set only by the id constructor or the
' Friend setId. PracticeCollection wraps the practices in a binding list, creating new blank
' practices when a bound control asks for one, and getSearchableObject returns a PracticeFactory
' whatever type is requested.
Imports SearchObject
Imports HWSCommon
Imports System.ComponentModel

''' <summary>
''' Serializable, so the referenced Address object must also be serializable for a practice to be
''' serialized.
''' </summary>
<Serializable()> Public Class Practice
    Implements ISearchableObjectProvider
    Private mvarID As Integer = -1
    Private mvarABN As String
    Private mvarName As String
    Private mvarManager As String
    Private mvarAddress As AllDataObjects.Address
    Private mvarPhone1 As String
    Private mvarPhone2 As String
    Private mvarFax As String
    Private mvarEmail As String
    Private mvarWeb As String
    ''' <summary>
    ''' Held as a string, not a Boolean, and compared case-insensitively in its setter.
    ''' </summary>
    Private mvarisDefault As String
    ''' <summary>
    ''' Starts True for every new practice until a caller sets it otherwise.
    ''' </summary>
    Private mvarIsRRMAGreaterThan2 As Boolean = True
    Private mvarLSPN As String
    ''' <summary>
    ''' New practices start flagged new and clean; clearNew, makeNew, makeDirty and clearDirty are
    ''' how callers move the flags after loading or saving.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False
    Private mvarisDeleted As Boolean = False
    Private mvarCreateDate As Date
    Private mvarMinorID As String
    Private mvarPKIEmail As String
    Private _HPIO As String
    ''' - Start of updates for Product "Management Software Practice database implementation down to addressee level"
    Private _PractiveType As String
    Private _PractiveTypeService As String
    Private _PractiveTypeServiceUnit As String
    ''' <summary>
    ''' Nullable, so a practice can carry no responsible staff member at all; setting the value,
    ''' Nothing included, marks dirty.
    ''' </summary>
    Private _ResponsibleStaffID As Nullable(Of Integer)
    ''' - End of updates for Product "Management Software Practice database implementation down to addressee level"

    Public Property isDeleted() As Boolean
        Get
            isDeleted = mvarisDeleted
        End Get
        Set(ByVal Value As Boolean)
            ' Compare-then-store: assigning the same deleted state does not mark dirty.
            If Value <> isDeleted Then
                mvarisDeleted = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property CreateDate() As Date
        Get
            CreateDate = mvarCreateDate
        End Get
        Set(ByVal Value As Date)
            If Value <> CreateDate Then
                mvarCreateDate = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property MinorID() As String
        Get
            MinorID = mvarMinorID
        End Get
        Set(ByVal Value As String)
            ' MinorID, PKIEmail, HPIO, the type fields, ResponsibleStaffID, Name and address mark
            ' dirty on every assignment, even with an unchanged value.
            mvarMinorID = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property PKIEmail() As String
        Get
            PKIEmail = mvarPKIEmail
        End Get
        Set(ByVal Value As String)
            mvarPKIEmail = Value
            mvarIsDirty = True
        End Set
    End Property
    'HW#330
    Public Property HPIO As String
        Get
            Return _HPIO
        End Get
        Set(ByVal Value As String)
            _HPIO = Value
            mvarIsDirty = True
        End Set
    End Property
    ''' - Start of updates for Product "Management Software Practice database implementation down to addressee level"
    Public Property PractiveType As String
        Get
            Return _PractiveType
        End Get
        Set(ByVal Value As String)
            _PractiveType = Value
            mvarIsDirty = True
        End Set
    End Property
    Public Property PractiveTypeService As String
        Get
            Return _PractiveTypeService
        End Get
        Set(ByVal Value As String)
            _PractiveTypeService = Value
            mvarIsDirty = True
        End Set
    End Property
    Public Property PractiveTypeServiceUnit As String
        Get
            Return _PractiveTypeServiceUnit
        End Get
        Set(ByVal Value As String)
            _PractiveTypeServiceUnit = Value
            mvarIsDirty = True
        End Set
    End Property
    Public Property ResponsibleStaffID As Nullable(Of Integer)
        Get
            Return _ResponsibleStaffID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _ResponsibleStaffID = Value
            mvarIsDirty = True
        End Set
    End Property
    ''' - End of updates for Product "Management Software Practice database implementation down to addressee level"
    Public ReadOnly Property ID() As Integer
        Get
            ' Read-only publicly; only the id constructor or setId changes it.
            ID = mvarID
        End Get
    End Property

    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            mvarName = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property ABN() As String
        Get
            ABN = mvarABN
        End Get
        Set(ByVal Value As String)
            ' Unlike most string setters here, ABN uses the plain <> operator rather than StrComp
            ' with CompareMethod.Text.
            If Value <> ABN Then
                mvarABN = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Manager() As String
        Get
            Manager = mvarManager
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text ignores case, so changing only the letter case of the manager,
            ' phones, fax, email, web, LSPN or isDefault is not stored and does not mark dirty.
            If StrComp(Value, Manager, CompareMethod.Text) <> 0 Then
                mvarManager = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property isDefault() As String
        Get
            isDefault = mvarisDefault
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, isDefault, CompareMethod.Text) <> 0 Then
                mvarisDefault = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property IsRRAMGreaterThan2() As Boolean
        Get
            IsRRAMGreaterThan2 = mvarIsRRMAGreaterThan2
        End Get
        Set(ByVal Value As Boolean)
            If Value <> mvarIsRRMAGreaterThan2 Then
                mvarIsRRMAGreaterThan2 = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property address() As Address
        Get
            address = mvarAddress
        End Get
        Set(ByVal Value As Address)
            ' The Address object is stored by reference; changes made inside it later do not mark
            ' the practice dirty.
            mvarAddress = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property Phone1() As String
        Get
            Phone1 = mvarPhone1
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Phone1, CompareMethod.Text) <> 0 Then
                mvarPhone1 = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Phone2() As String
        Get
            Phone2 = mvarPhone2
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Phone2, CompareMethod.Text) <> 0 Then
                mvarPhone2 = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            Fax = mvarFax
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Fax, CompareMethod.Text) <> 0 Then
                mvarFax = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Email() As String
        Get
            Email = mvarEmail
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Email, CompareMethod.Text) <> 0 Then
                mvarEmail = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Web() As String
        Get
            Web = mvarWeb
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Web, CompareMethod.Text) <> 0 Then
                mvarWeb = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property LSPN() As String
        Get
            LSPN = mvarLSPN
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, mvarLSPN, CompareMethod.Text) <> 0 Then
                mvarLSPN = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            isDirty = mvarIsDirty
        End Get
    End Property

    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub

    Public Sub makeNew()
        mvarIsNew = True
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can give a practice its id, typically after a
    ''' save; the dirty flag is not touched.
    ''' </summary>
    Friend Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub

    ''' <summary>
    ''' A new practice gets today's date as its creation date; the id stays -1.
    ''' </summary>
    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
        mvarCreateDate = Today
    End Sub

    ''' <summary>
    ''' Loading an existing practice leaves CreateDate at its default until a caller assigns it.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        mvarIsNew = False
        mvarID = id
        mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Ignores the requested type and always returns a new PracticeFactory, unlike the Patient
    ''' version, which checks the type first.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New PracticeFactory
    End Function
End Class

''' <summary>
''' Typed wrapper over the inner List of the binding list base; Item casts each stored object back
''' to Practice.
''' </summary>
Public Class PracticeCollection
    Inherits BindingListAdapter
    Public Sub Add(ByVal item As Practice)
        Me.List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As Practice)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Practice
        Get
            Item = CType(List.Item(index), Practice)
        End Get
    End Property

    ''' <summary>
    ''' Creates a blank Practice, flagged new with today's creation date, appends it and returns it
    ''' so a bound grid can edit it.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New Practice
        List.Add(item)
        Return item
    End Function

End Class
