' Holds a bindable list of EncSymptom items with lookup by type and filtering by group flags,
' where an item matches a group only if its flags contain every bit of that group. The insert and
' remove completion hooks attach and detach each item's RemoveMe and PropertyChanged handlers.
' Through them an item can take itself out of the list, and its property edits are raised as
' ItemChanged list notifications.
Imports System.ComponentModel

Public Class EncSymptoms
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As EncSymptom)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As EncSymptom)
        Me.List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As EncSymptom
        Get
            Return Me.List.Item(index)
        End Get
        Set(ByVal Value As EncSymptom)
            Me.List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first item of the given type, or Nothing when none matches.
    ''' </summary>
    Public Function GetByEnm(ByVal enm As EnmEncSymptomType) As EncSymptom
        Dim ai As EncSymptom
        For Each ai In List
            If ai.EnmEncSymptomType = enm Then
                Return ai
            End If
        Next ''ai
    End Function

    Public Function GetByGroup(ByVal grp As SymptomGroup) As EncSymptoms
        Dim new_l As New EncSymptoms, ai As EncSymptom
        For Each ai In List
            ' Requires all bits of grp, e.g. grp 3 matches an item group of 7 but not 1; a grp of
            ' 0 matches every item.
            If (ai.SymptomGroup And grp) = grp Then
                new_l.Add(ai)
            End If
        Next ''ai
        Return new_l
    End Function

    Public Function GetXMLByGroup(ByVal grp As SymptomGroup, ByVal root_tag As String) As String
        GetXMLByGroup = ""
        For Each ai As EncSymptom In List
            If (ai.SymptomGroup And grp) = grp Then
                GetXMLByGroup &= ai.GetXML
            End If
        Next ''ai
        ' The root tag is added only when some item produced non-blank XML, so no match yields an
        ' empty string.
        If Trim(GetXMLByGroup) <> "" Then
            GetXMLByGroup = "<" & root_tag & ">" & GetXMLByGroup & "</" & root_tag & ">"
        End If
    End Function

    Public Sub ClearByGroup(ByVal grp As SymptomGroup)
        Dim ai As EncSymptom, i As Integer = 0
        ' The index advances only when an item is kept, because RemoveAt shifts the later items
        ' down; Nothing entries are dropped as well.
        Do While i < List.Count
            ai = Item(i)
            If Not ai Is Nothing Then
                If (ai.SymptomGroup And grp) = grp Then
                    List.RemoveAt(i)
                Else
                    i += 1
                End If
            Else
                List.RemoveAt(i)
            End If
        Loop
    End Sub

    Public Overrides Function AddNew() As Object
        AddNew = New EncSymptom
        Add(AddNew)
    End Function

    Private Sub addhandlers(ByVal item As EncSymptom)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As EncSymptom)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove(sender)
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reports the sender's current position so bound views refresh that row.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(value)
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(value)
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
