' Typed binding list of SMS objects that listens to each item's ListChanged event. Add and Remove
' attach and detach the handler, so a change inside any SMS is re-raised as ItemChanged for its
' index and marks the list as changed. IsDirty recomputes from the items only after such a change
' and otherwise returns the cached result. ClearDirty and SetDirty delegate to each SMS.
Option Strict Off
Option Explicit On

Imports HWSCommon

Public Class SMSs
 Inherits BindingListAdapter

 Private Property IsChanged() As Boolean

 Default Public ReadOnly Property Item(ByVal index As Integer) As SMS
   Get
     Return CType(List.Item(index), SMS)
   End Get
 End Property

 Public Overloads Sub Add(ByVal item As SMS)
   MyBase.List.Add(item)
   addHandlers(item)
   Me.IsChanged = True
 End Sub

 Public Overloads Sub Remove(ByVal item As SMS)
   MyBase.List.Remove(item)
   removeHandlers(item)
   Me.IsChanged = True
 End Sub

 Private Sub addHandlers(ByVal item As SMS)
   AddHandler item.ListChanged, New SMS.ListChangedEventHandler(AddressOf ListChangedHandler)
 End Sub

 Private Sub removeHandlers(ByVal item As SMS)
   ' A new delegate to the same method on the same instance compares equal, so this detaches the
   ' handler added by addHandlers.
   RemoveHandler item.ListChanged, New SMS.ListChangedEventHandler(AddressOf ListChangedHandler)
 End Sub

 Private Sub ListChangedHandler(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs)
   ' IsChanged is set before the notification, so a listener that reads IsDirty in response gets a
   ' fresh scan.
   Me.IsChanged = True
   MyBase.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
 End Sub

 Public Overrides Function AddNew() As Object
   Dim o As SMS = New SMS
   Me.Add(o)
   Return o
 End Function

 Dim _isdirty As Boolean
 Public Sub ClearDirty()
   _isdirty = False
   Dim message As SMS
   Dim e As IEnumerator
   e = Me.List.GetEnumerator
   While e.MoveNext
     message = CType(e.Current, SMS)
     message.ClearDirty()
   End While

 End Sub

 Public ReadOnly Property IsDirty() As Boolean
   Get
     If Me.IsChanged Then
       ' The flag is reset before the rescan, so the result can fall back to False once no SMS
       ' reports dirty; the scan stops at the first dirty one.
       _isdirty = False
       Dim message As SMS
       Dim e As IEnumerator
       e = Me.List.GetEnumerator
       While e.MoveNext

         message = CType(e.Current, SMS)
         If message.IsDirty Then
           _isdirty = True
           Exit While
         End If
       End While
       Me.IsChanged = False
     End If
     Return _isdirty
   End Get
 End Property

 Public Sub SetDirty(ByVal val As Boolean)
   Dim message As SMS
   Dim e As IEnumerator
   e = Me.List.GetEnumerator
   While e.MoveNext

     message = CType(e.Current, SMS)
     message.SetDirty = val
   End While
 End Sub

End Class
