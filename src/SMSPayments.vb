' Typed binding list of SMSPayment objects with a cached collection-level dirty flag. Add and
' Remove mark the list as changed, and IsDirty rescans the items only after such a change,
' otherwise returning the cached answer. ClearDirty and SetDirty push a flag down to every
' payment.
Option Strict Off
Option Explicit On

Imports HWSCommon

Public Class SMSPayments
   Inherits BindingListAdapter

 Private Property IsChanged() As Boolean

 Default Public ReadOnly Property Item(ByVal index As Integer) As SMSPayment
   Get
     Return CType(List.Item(index), SMSPayment)
   End Get
 End Property

 Public Overloads Sub Add(ByVal item As SMSPayment)
   MyBase.List.Add(item)
   Me.IsChanged = True
 End Sub

 Public Overloads Sub Remove(ByVal item As SMSPayment)
   MyBase.List.Remove(item)
   Me.IsChanged = True
 End Sub

 Private Sub ListChangedHandler(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs)
   ' Re-raises a change from one payment as ItemChanged at that payment's position in the list.
   MyBase.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
   Me.IsChanged = True
 End Sub

 Public Overrides Function AddNew() As Object
   Dim o As SMSPayment = New SMSPayment
   Me.Add(o)
   Return o
 End Function

 Dim _isdirty As Boolean
 Public Sub ClearDirty()
   _isdirty = False
   Dim payment As SMSPayment
   Dim e As IEnumerator
   e = Me.List.GetEnumerator
   While e.MoveNext
     payment = CType(e.Current, SMSPayment)
     payment.IsDirty = False
   End While

 End Sub

 Public ReadOnly Property IsDirty() As Boolean
   Get
     ' The scan stops at the first dirty payment. _isdirty is only raised to True here and goes
     ' back to False through ClearDirty.
     If Me.IsChanged Then
       Dim payment As SMSPayment
       Dim e As IEnumerator
       e = Me.List.GetEnumerator
       While e.MoveNext

         payment = CType(e.Current, SMSPayment)
         If payment.IsDirty Then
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
   Dim payment As SMSPayment
   Dim e As IEnumerator
   e = Me.List.GetEnumerator
   While e.MoveNext

     payment = CType(e.Current, SMSPayment)
     payment.IsDirty = val
   End While
 End Sub


End Class
