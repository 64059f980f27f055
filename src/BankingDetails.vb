Imports HWSCommon

''' <summary>
''' Typed binding list of BankingDetail. It subscribes to each row's PropertyChanged so that it can
''' raise ItemChanged and know when to rescan the rows for dirty state.
''' </summary>
Public Class BankingDetails : Inherits BindingListAdapter
    ''' <summary>
    ''' Set by Add, Remove and any row change, and cleared by the rescan in IsDirty.
    ''' </summary>
    Dim _ischanged As Boolean
    Dim _isdirty As Boolean
    Private Property IsChanged() As Boolean
        Get
            Return _ischanged
        End Get
        Set(ByVal Value As Boolean)
            _ischanged = Value

        End Set
    End Property

    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As BankingDetail
        Get
            Return CType(List(index), BankingDetail)

        End Get
    End Property

    ''' <summary>
    ''' Only Add and Remove attach and detach the row handler. Rows put straight into List raise no
    ''' list notifications.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As BankingDetail)
        List.Add(item)
        addHandlers(item)
        IsChanged = True
    End Sub
    Public Overloads Sub Remove(ByVal item As BankingDetail)
        List.Remove(item)
        removeHandlers(item)
        IsChanged = True

    End Sub

    Public Overrides Function AddNew() As Object
        Dim Banking As New BankingDetail
        Add(Banking)
        Return Banking
    End Function

    Private Sub addHandlers(ByVal item As BankingDetail)
        AddHandler item.PropertyChanged, AddressOf Me.ItemPropertyChangedMethod
    End Sub

    Private Sub removeHandlers(ByVal item As BankingDetail)
        RemoveHandler item.PropertyChanged, AddressOf Me.ItemPropertyChangedMethod
    End Sub

    Private Sub ItemPropertyChangedMethod(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        IsChanged = True
        ' The row's position comes from List.IndexOf(sender) at the moment the event is handled.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Private Sub removeChild(ByVal sender As Object, ByVal e As EventArgs)
        'remove the child
        Me.List.Remove(sender)
    End Sub

    Public Sub ClearDirty()
        _isdirty = False
    End Sub
    ''' <summary>
    ''' Rescans rows only after a change, and once the flag is True the rescan never sets it back.
    ''' ClearDirty resets only this cached flag, so IsDirty then reports False until a further add,
    ''' remove or row change.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            If (IsChanged) Then
                For Each BankingDetail As BankingDetail In Me.List
                    If BankingDetail.IsDirty Then
                        _isdirty = True
                        Exit For
                    End If
                Next
                IsChanged = False
            End If
            Return _isdirty
        End Get
    End Property
    ''' <summary>
    ''' Goes through each row's setter, so only rows that actually change are marked dirty and raise
    ''' events.
    ''' </summary>
    Public Sub ReconcileAll(ByVal val As Boolean)
        Dim bkDetail As BankingDetail
        For Each bkDetail In Me.List
            bkDetail.IsReconciled = val
        Next
    End Sub
    ''' <summary>
    ''' Adds the already-rounded row amounts, then rounds the total. For example, rows of 10.005 and
    ''' 5.125 read as 10.00 and 5.12, giving 15.12.
    ''' </summary>
    Public Function GetTotal(ByVal e As BankingDetail.EnumAmtType) As Decimal

        Dim total As Decimal
        Dim bd As BankingDetail
        For Each bd In Me.List
            If bd.AmtTypeDisplayEnm = e Then
                total = total + bd.Amt
            End If
        Next
        Return Decimal.Round(total, 2)
    End Function

    ''' <summary>
    ''' Sets every row's flag directly, and raises no change events.
    ''' </summary>
    Public Sub SetDirty(ByVal val As Boolean)
        Dim bkDetail As BankingDetail
        For Each bkDetail In Me.List
            bkDetail.SetDirty = val
        Next
    End Sub
End Class
