''' <summary>
''' Typed collection of Task objects for data binding that turns each item's PropertyChanged into a
''' ListChanged ItemChanged notification. The change handler is hooked when an insert completes and
''' unhooked when a removal completes. ITypedList tells binding controls which properties to show at
''' each nesting level.
''' </summary>
Public Class Tasks
    Inherits HWSCommon.BindingListAdapter
    Implements ComponentModel.ITypedList

    Public Sub Add(ByVal item As Task)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Task)
        Me.List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Task
        Get
            Return CType(List(index), Task)
        End Get
    End Property

    ''' <summary>
    ''' Creates a blank task through Task.GetTask with Task.Type.None and two zeros, then adds it to
    ''' the list.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim NewObj As Task = Task.GetTask(Task.Type.None, 0, 0)
        Me.List.Add(NewObj)
        Return NewObj
    End Function

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, Task))
    End Sub
    ''' <summary>
    ''' Unhooks before the base handling, so a removed task no longer raises list notifications.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, Task))
        MyBase.OnRemoveComplete(index, value)
    End Sub
    Private Sub addHandlers(ByVal r As Task)
        AddHandler r.PropertyChanged, AddressOf ItemPropertyChanged
    End Sub
    Private Sub removeHandlers(ByVal r As Task)
        RemoveHandler r.PropertyChanged, AddressOf ItemPropertyChanged
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        ' Looks up the sender's current position, so the reported index stays right even after
        ' earlier items are removed.
        OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, Task))
    End Sub

    Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) _
        As String Implements System.ComponentModel.ITypedList.GetListName
        Return Me.GetType().Name
    End Function

    Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) _
        As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        ' No accessors means the top level, which lists Task's properties. One accessor means a
        ' child list, which uses TaskAction's properties whichever property was followed. Deeper
        ' levels get an empty collection.
        If listAccessors Is Nothing OrElse listAccessors.Length = 0 Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Task))
        ElseIf listAccessors.Length = 1 Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(TaskAction))
        Else
            Dim coll As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.PropertyDescriptorCollection.Empty
            Return coll
        End If
    End Function
End Class

Public Class TaskSystem1

End Class
