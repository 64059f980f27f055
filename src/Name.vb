Option Compare Text

Imports HWSCommon

''' <summary>
''' A person's name: title, first name, middle initial, last name and preferred name. Patient,
''' PatientTemp, Staff and Family hold one and fold its dirty flag into their own; Staff passes its
''' PropertyChanged on as NameChanged.
''' </summary>
Public Class Name
    Private mvarTitle As String
    Private mvarFirstName As String
    Private mvarMiddleInitial As String
    Private mvarLastName As String
    Private mvarPrefName As String
    Private mvarIsDirty As Boolean

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler

    Private Sub changed(ByVal propertyName As String)
        mvarIsDirty = True
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal Value As String)
            ' Under Option Compare Text a change of case only, or Nothing for "", is no change.
            If StrComp(mvarTitle, Value) <> 0 Then
                mvarTitle = Value
                changed("title")
            End If
        End Set
    End Property

    Public Property firstName() As String
        Get
            Return mvarFirstName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFirstName, Value) <> 0 Then
                mvarFirstName = Value
                changed("firstName")
            End If
        End Set
    End Property

    Public Property middleInitial() As String
        Get
            Return mvarMiddleInitial
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMiddleInitial, Value) <> 0 Then
                mvarMiddleInitial = Value
                changed("middleInitial")
            End If
        End Set
    End Property

    Public Property lastName() As String
        Get
            Return mvarLastName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLastName, Value) <> 0 Then
                mvarLastName = Value
                changed("lastName")
            End If
        End Set
    End Property

    Public Property prefName() As String
        Get
            Return mvarPrefName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPrefName, Value) <> 0 Then
                mvarPrefName = Value
                changed("prefName")
            End If
        End Set
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' The full name in the common form of NameFunctions.concatName.
    ''' </summary>
    Public ReadOnly Property concatName() As String
        Get
            Return NameFunctions.concatName(mvarTitle, mvarFirstName, mvarMiddleInitial, mvarLastName)
        End Get
    End Property

    ''' <summary>
    ''' Title, first initial and last name, e.g. "Dr J Smith"; blank parts are left out.
    ''' </summary>
    Public Function ShortFormalName() As String
        Dim parts As New List(Of String)
        If Trim(mvarTitle) <> "" Then parts.Add(Trim(mvarTitle))
        If Trim(mvarFirstName) <> "" Then parts.Add(Trim(mvarFirstName).Substring(0, 1))
        If Trim(mvarLastName) <> "" Then parts.Add(Trim(mvarLastName))
        Return String.Join(" ", parts.ToArray())
    End Function

    ''' <summary>
    ''' First name then last name, without title or initial, e.g. "John Smith".
    ''' </summary>
    Public Function IndianName() As String
        Return Trim(Trim(mvarFirstName) & " " & Trim(mvarLastName))
    End Function
End Class
