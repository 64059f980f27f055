' Keeps one process-wide, bindable list of practice rooms, loaded from the database on first
' request and reloadable with refresh. Each inserted room is wired so that its PropertyChanged
' becomes an ItemChanged list notice at its position. Its RemoveMe, raised when a new row's edit
' is cancelled, removes it from the list. Lookup helpers match codes case-insensitively after
' trimming.
Imports HWSCommon
Imports System.ComponentModel

Public Class PracticeRooms : Inherits BindingListAdapter

    Private Shared mvarMyInstance As PracticeRooms

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Does nothing until getInstance has created the list.
    ''' </summary>
    Public Shared Sub refresh()
        If Not mvarMyInstance Is Nothing Then
            mvarMyInstance.Clear()
            PracticeRoomDBLayer.loadAllRooms(mvarMyInstance)
        End If
    End Sub

    Public Shared Function getInstance() As PracticeRooms

        If mvarMyInstance Is Nothing Then
            Dim newInstance As New PracticeRooms()
            PracticeRoomDBLayer.loadAllRooms(newInstance)
            ' Assigned only after a successful load, so a failed load leaves the field Nothing and
            ' the next call retries.
            mvarMyInstance = newInstance
        End If

        Return mvarMyInstance

    End Function

    Default Public Shadows Property Item(ByVal index As Integer) As PracticeRoom
        Get
            Return CType(List.Item(index), PracticeRoom)
        End Get
        Set(ByVal Value As PracticeRoom)
            List.Item(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object

        ' A fresh room is new and not yet committed by EndEdit, so cancelling its first edit
        ' removes it again through RemoveMe.
        Dim itemToAdd As New PracticeRoom

        Me.Add(itemToAdd)

        Return itemToAdd
    End Function

    Public Overloads Sub Add(ByVal item As PracticeRoom)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As PracticeRoom)
        List.Remove(item)
    End Sub
    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        List.Remove(sender)
    End Sub

    Public Overloads Function Contains(ByVal item As PracticeRoom) As Boolean
        Return List.Contains(item)
    End Function
    Public Function checkCodes(ByVal str As String) As Integer
        Dim room As PracticeRoom

        ' Counts every match, for example 2 when the list holds "A1 " and "a1" and str is "A1";
        ' returns 0 when nothing matches.
        For Each room In Me
            If StrComp(Trim(room.Code), Trim(str), CompareMethod.Text) = 0 Then
                checkCodes = checkCodes + 1
            End If
        Next
    End Function

    Public Function getItemIDbyCode(ByVal code As String) As Integer

        Dim room As PracticeRoom

        ' -1 means no match; with duplicate codes, the ID of the last matching room wins.
        getItemIDbyCode = -1

        For Each room In Me
            If StrComp(Trim(room.Code), Trim(code), CompareMethod.Text) = 0 Then
                getItemIDbyCode = room.ID
            End If
        Next
    End Function
    Public Function getItemCode(ByVal id As Integer) As String

        ' Returns the first matching code, or Nothing when no room has this ID.
        For Each room As PracticeRoom In Me
            If room.ID = id Then
                Return room.Code
            End If
        Next
    End Function
    Protected Overloads Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        If value IsNot Nothing Then
            Dim room As PracticeRoom = DirectCast(value, PracticeRoom)
            AddHandler room.PropertyChanged, AddressOf ItemPropertyChanged
            AddHandler room.RemoveMe, AddressOf ItemRemoveMe
        End If
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overloads Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Unhooking keeps a removed room's later changes and cancels from reaching this list.
        MyBase.OnRemoveComplete(index, value)
        If value IsNot Nothing Then
            Dim room As PracticeRoom = DirectCast(value, PracticeRoom)
            RemoveHandler room.PropertyChanged, AddressOf ItemPropertyChanged
            RemoveHandler room.RemoveMe, AddressOf ItemRemoveMe
        End If
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub
End Class
