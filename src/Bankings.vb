' Keeps a bindable list of Banking objects alongside a Collection keyed by each item's BankCode,
' so an item can be reached by index or by code. Add and Remove update both stores and attach or
' detach a ListChanged handler, which marks the list changed and re-raises an ItemChanged event at
' the sender's index. IsDirty is worked out lazily and stays true until ClearDirty resets it.
' Reconcile and dirty operations are passed down to each item or its BankingDetails.
Imports System.ComponentModel
Imports HWSCommon


Public Class Bankings
    Inherits BindingListAdapter
    Dim col As Collection
    Dim _ischanged, _isdirty As Boolean
    Dim unrecount As Integer = -1

    Private Property IsChanged() As Boolean
        Get
            Return Me._ischanged
        End Get
        Set(ByVal Value As Boolean)
            Me._ischanged = Value
        End Set
    End Property

    Public Sub New()
        col = New Collection
    End Sub

    Public ReadOnly Property BankCodes() As Collection
        Get
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Returns the count of unreconciled details across all bankings and adds the reconciled ones
    ''' to reconciledcount, which is not reset here, so callers should pass zero. For example,
    ''' details 3 and 2 with one reconciled return 4 and add 1.
    ''' </summary>
    Public Function UnReconciledCount(ByRef reconciledcount As Integer) As Integer

        unrecount = 0

        Dim aBanking As Banking
        Dim aBankingDetail As BankingDetail

        For Each aBanking In List
            For Each aBankingDetail In aBanking.BankingDetails
                If Not aBankingDetail.IsReconciled Then
                    unrecount = unrecount + 1
                Else
                    reconciledcount += 1
                End If
            Next
        Next

        Return unrecount

    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As Banking
        Get
            Return CType(Me.List.Item(index), Banking)
        End Get
    End Property

    Public Sub Add(ByVal item As Banking)
        Me.List.Add(item)
        ' BankCode must be unique, because Collection.Add rejects a duplicate key.
        col.Add(item, item.BankCode)
        addHandlers(item)
        IsChanged = True
    End Sub

    Public Sub Remove(ByVal item As Banking)
        Me.List.Remove(item)
        col.Remove(item.BankCode)
        removeHandlers(item)
        IsChanged = True
    End Sub

    Private Sub addHandlers(ByVal item As Banking)
        AddHandler item.ListChanged, AddressOf ListChangedHandler
    End Sub

    Private Sub removeHandlers(ByVal item As Banking)
        RemoveHandler item.ListChanged, AddressOf ListChangedHandler
    End Sub

    Private Sub ListChangedHandler(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        IsChanged = True
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Public Overrides Function AddNew() As Object
        Dim aBanking As New Banking
        Add(aBanking)
        Return aBanking
    End Function

    Public Sub ClearDirty()
        _isdirty = False
        Dim aBanking As Banking
        For Each aBanking In List
            aBanking.BankingDetails.ClearDirty()
        Next
    End Sub


    Public ReadOnly Property IsDirty() As Boolean
        'criteria for returning true: if any objects within the collection is dirty, then any change to IsDirty at this level returns true.
        Get
            ' Items are scanned only after a change since the last read; once _isdirty is true, it
            ' stays true until ClearDirty.
            If IsChanged Then
                Dim aBanking As Banking
                For Each aBanking In List
                    If aBanking.IsDirty Then
                        _isdirty = True
                        Exit For
                    End If
                Next
                IsChanged = False
            End If
            Return _isdirty
        End Get

    End Property

    Public Sub ReconcileAll(ByVal val As Boolean)
        Dim aBanking As Banking
        For Each aBanking In List
            aBanking.BankingDetails.ReconcileAll(val)
        Next
        ' Reconciling leaves the list clean, so the dirty flags are reset afterwards.
        ClearDirty()
    End Sub

    Public Sub SetDirty(ByVal val As Boolean)
        Dim aBanking As Banking
        For Each aBanking In List
            aBanking.SetDirty = val
        Next
    End Sub

End Class
