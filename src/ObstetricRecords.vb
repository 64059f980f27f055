Imports System.ComponentModel

''' <summary>
''' The antenatal visits of one pregnancy (Obstetric.Records). Any change to the list or to one of
''' its records marks it dirty until clearDirty.
''' </summary>
Public Class ObstetricRecords
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Becomes True on any ListChanged this class sees, whether an insert, a removal or an
    ''' ItemChanged forwarded from a record. It returns to False only through clearDirty, which
    ''' ObstetricRecordDBLayer.Save calls after it has saved each visit.
    ''' </summary>
    Private mvarIsDirty As Boolean = False

    ''' <summary>
    ''' Fires only when the flag actually flips. A burst of edits therefore raises it once, when the
    ''' first edit makes the list dirty, and not once per edit.
    ''' </summary>
    Public Event IsDirtyChanged As EventHandler

    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Sub Add(ByVal item As ObstetricRecord)
        Me.List.Add(item)
    End Sub

    Sub Remove(ByVal item As ObstetricRecord)
        Me.List.Remove(item)
    End Sub

    Default Property Item(ByVal index As Integer) As ObstetricRecord
        Get
            Return CType(Me.List.Item(index), ObstetricRecord)
        End Get
        Set(ByVal Value As ObstetricRecord)
            Me.List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new record is added through Add. OnInsertComplete then hooks its events, and the list
    ''' becomes dirty before the record is even edited.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim rec As New ObstetricRecord
        Me.Add(rec)
        Return rec
    End Function

    ''' <summary>
    ''' Attached on each insert and detached in removeHandlers on removal. A record taken out of the
    ''' list therefore stops marking it dirty.
    ''' </summary>
    Private Sub addhandlers(ByVal item As ObstetricRecord)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ObstetricRecord)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' A record that raises RemoveMe is removed from this list. Its handlers are detached and the
    ''' list is marked dirty as part of that removal.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ObstetricRecord))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' A changed record is a change of the pregnancy's visits, so it goes through this class's
        ' OnListChanged and marks the list dirty.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached before the base class reports the insert. Listeners reacting to
        ' that notice already see a fully wired record.
        addhandlers(CType(value, ObstetricRecord))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ObstetricRecord))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Listeners get the change first. The dirty flag follows, so IsDirtyChanged comes after
        ' ListChanged for the same change.
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' Comparing first keeps IsDirtyChanged to real transitions. For example, a second change
        ' while already dirty raises nothing.
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    Sub clearDirty()
        setIsDirty(False)
    End Sub
End Class
