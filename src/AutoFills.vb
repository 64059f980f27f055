' Keeps autofill entries in a bindable list plus a hashtable keyed by uppercased shortcut, so Find
' can look entries up by shortcut. Add, Remove and the shortcut-change handler keep the list and
' the hashtable in step.
Imports HWSCommon

Public Class AutoFills
    Inherits BindingListAdapter

#Region " Declarations "

    Private hash As New Hashtable

#End Region

#Region " Properties "

    Default Public ReadOnly Property Item(ByVal index As Integer) As AutoFill
        Get
            Return Me.List.Item(index)
        End Get
    End Property

#End Region

#Region " Functions "

#Region " public "

    Public Sub Add(ByVal item As AutoFill)
        ' Hashtable.Add throws if the shortcut is already a key. The item is not in the list yet.
        hash.Add(UCase(item.Shortcut), item)
        Me.List.Add(item)
        AddHandler item.ShortcutChanged, AddressOf Item_ShortcutChanged
    End Sub

    Public Sub Remove(ByVal item As AutoFill)
        Me.List.Remove(item)
        RemoveHandler item.ShortcutChanged, AddressOf Item_ShortcutChanged
        hash.Remove(UCase(item.Shortcut))
    End Sub

    ''' <summary>
    ''' Shortcut already holds the new value here, so Remove takes the entry out of the list but not
    ''' its old key. The explicit remove clears the old key, and Add reindexes the entry under the
    ''' new one.
    ''' </summary>
    Private Sub Item_ShortcutChanged(ByVal sender As Object, ByVal oldvalue As String, ByVal newvalue As String)
        Dim tmp As AutoFill = Find(oldvalue)
        Me.Remove(tmp)
        hash.remove(UCase(oldvalue))
        Me.Add(tmp)
    End Sub

    Public Overrides Function AddNew() As Object
        Dim o As New AutoFill
        Me.Add(o)
        Return o
    End Function

    Public Function Find(ByVal shrtcut As String) As AutoFill
        Try
            ' Returns Nothing when no entry has that key.
            Return hash.Item(UCase(Trim(shrtcut)))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#End Region

End Class
