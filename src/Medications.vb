' Keeps the medications shown in a bound list and records which ones were removed so
' MedicationDBLayer.save can delete them. Each inserted item has its PropertyChanged, RemoveMe and
' SelectedChanged events hooked, and each removed item is unhooked and reported through
' ItemRemoved. Property changes become ItemChanged list notifications at the item's index. The
' shadowing Remove, not plain list removal, is what puts stored items in ItemsDeleted and flags
' their stored child records for deletion. The lookup helpers scan from index 0 and stop at the
' first match.
Imports System.Collections

Public Class Medications
    Inherits HWSCommon.BindingListAdapter


    Public Event ItemRemoved(ByVal sender As Object, ByVal e As IMedication)
    Public Event ItemSelected(ByVal sender As Object, ByVal e As IMedication)
    ''' <summary>
    ''' Holds removed items that had been stored; MedicationDBLayer.save reads it and clears it
    ''' after a successful save.
    ''' </summary>
    Private mvarItemsDeleted As ArrayList = New ArrayList

    Public ReadOnly Property ItemsDeleted() As ArrayList
        Get
            ItemsDeleted = mvarItemsDeleted
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As IMedication
        Get
            Return CType(Me.List.Item(index), IMedication)
        End Get
        Set(ByVal Value As IMedication)
            Me.List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through Add, so the insert hook attaches the new item's event handlers.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim m As Medication = New Medication()
        Me.Add(m)
        Return m
    End Function


    Public Sub Add(ByVal md As IMedication)
        Me.List.Add(md)
    End Sub


    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, IMedication))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are detached first, so the removed item no longer drives this list's events.
        removeHandlers(CType(value, IMedication))
        MyBase.OnRemoveComplete(index, value)
        RaiseEvent ItemRemoved(Me, CType(value, IMedication))
    End Sub

    Private Sub addHandlers(ByVal md As IMedication)
        AddHandler md.PropertyChanged, AddressOf ItemPropertyChanged
        AddHandler md.RemoveMe, AddressOf ItemRemoveMe
        AddHandler md.SelectedChanged, AddressOf ItemSelectedHnd
    End Sub

    Private Sub removeHandlers(ByVal md As IMedication)
        RemoveHandler md.PropertyChanged, AddressOf ItemPropertyChanged
        RemoveHandler md.RemoveMe, AddressOf ItemRemoveMe
        RemoveHandler md.SelectedChanged, AddressOf ItemSelectedHnd
    End Sub

    Private Sub ItemSelectedHnd(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ItemSelected(Me, CType(sender, IMedication))
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf gives -1 if the sender is no longer in the list.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        ' Removing straight from List skips the shadowing Remove below, so an item that asks to
        ' remove itself is not added to ItemsDeleted and its child records are not flagged.
        Me.List.Remove(sender)
    End Sub

    ''' <summary>
    ''' As a Shadows member this runs only when called through a Medications reference. The cast to
    ''' Medication comes before the Contains check, so another IMedication class fails even when it
    ''' is absent. New items are simply dropped; for stored ones, new child records are detached so
    ''' they are never saved, and stored child records are flagged for deletion.
    ''' </summary>
    Public Shadows Sub Remove(ByVal item As IMedication)
        Dim med As Medication = CType(item, Medication)
        If Me.List.Contains(item) Then
            If Not item.IsNew Then
                ItemsDeleted.Add(item)
                If Not med.PrescriptionItem Is Nothing Then
                    If med.PrescriptionItem.IsNew Then
                        med.PrescriptionItem = Nothing
                    Else
                        med.PrescriptionItem.ToBeDeleted = True
                    End If
                End If

                If Not med.CurrentMedication Is Nothing Then
                    If med.CurrentMedication.IsNew Then
                        med.CurrentMedication = Nothing
                    Else
                        med.CurrentMedication.IsDeleted = True
                    End If
                End If

            End If
            Me.List.Remove(item)
        End If
    End Sub

    Public Function getMedicationByIds(ByVal productId As Integer, ByVal formulationID As Integer, ByVal packSizeID As Integer, ByVal type As MedType) As IMedication
        Dim n As Integer
        Do While n < Count
            Dim item As IMedication = Me(n)
            ' Only items without a positive OwnRxId match here; the overload below looks up those
            ' that have one.
            If item.OwnRxId <= 0 AndAlso item.MIMSProductCode = productId AndAlso item.MIMSFormulationCode = formulationID AndAlso item.MIMSPackSizeCode = packSizeID AndAlso item.MedType = type Then
                Return item
            End If
            n += 1
        Loop
        Return Nothing
    End Function

    Public Function getMedicationByIds(ByVal userid As Integer) As IMedication
        Dim n As Integer
        Do While n < Count
            Dim item As IMedication = Me(n)
            ' A userid of zero or less never matches, because OwnRxId must be positive.
            If item.OwnRxId > 0 AndAlso item.OwnRxId = userid Then
                Return item
            End If
            n += 1
        Loop
        Return Nothing
    End Function

    Public Function hasIds(ByVal productId As Integer, ByVal formulationID As Integer) As Boolean
        Dim n As Integer
        Do While n < Count
            Dim item As IMedication = CType(Me.Item(n), IMedication)
            ' Unlike getMedicationByIds, this ignores OwnRxId, pack size and MedType.
            If item.MIMSProductCode = productId AndAlso item.MIMSFormulationCode = formulationID Then
                Return True
            End If
            n += 1
        Loop
        Return False
    End Function

    Public Function hasIds(ByVal productId As Integer) As Boolean
        Dim n As Integer
        Do While n < Count
            Dim item As IMedication = CType(Me.Item(n), IMedication)
            If item.MIMSProductCode = productId Then
                Return True
            End If
            n += 1
        Loop
        Return False
    End Function
End Class
