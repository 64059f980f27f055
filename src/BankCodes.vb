''' <summary>
''' Holds BankCode items for binding and keeps the list state in step with them. Add and AddNew
''' attach handlers so that an item's PropertyChanged becomes an ItemChanged list notification and
''' its RemoveMe takes it out of the list. Any add, remove or item change sets IsChanged, and
''' IsDirty and IsError rescan the items only while that flag is set, caching their answers until
''' the next change.
''' </summary>
Public Class BankCodes : Inherits HWSCommon.BindingListAdapter

    Private _ischanged As Boolean
    Private _isdirty As Boolean
    Private _iserr As Boolean
    Private intrans As Boolean

#Region "Private Enums"

    Private Enum Method
        IsError
        IsDirty
    End Enum

#End Region

#Region "Private Properties"

    Private Property IsChanged() As Boolean
        Get
            Return _ischanged
        End Get
        Set(ByVal Value As Boolean)
            _ischanged = Value
        End Set
    End Property

#End Region

#Region " Public Properties And Methods "

    Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As BankCode
        Get
            Return CType(Me.List(index), BankCode)
        End Get
    End Property

    Public Overloads Sub Add(ByVal item As BankCode)
        Me.List.Add(item)
        addHandlers(item)
        IsChanged = True
    End Sub

    Public Overloads Sub Remove(ByVal item As BankCode)
        Me.List.Remove(item)
        removeHandlers(item)
        IsChanged = True
    End Sub

    ''' <summary>
    ''' A fresh BankCode has ID -1 and so counts as new; if its edit is cancelled it raises
    ''' RemoveMe, and removeChild drops it again.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New BankCode
        Add(item)
        Return item
    End Function

    Private Sub addHandlers(ByVal item As BankCode)
        AddHandler item.RemoveMe, AddressOf Me.removeChild
        AddHandler item.PropertyChanged, AddressOf Me.ItemPropertyChangedMethod
    End Sub

    Private Sub removeHandlers(ByVal item As BankCode)
        RemoveHandler item.RemoveMe, AddressOf Me.removeChild
        RemoveHandler item.PropertyChanged, AddressOf Me.ItemPropertyChangedMethod
    End Sub

    Private Sub ItemPropertyChangedMethod(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        IsChanged = True
        ' IndexOf on the sender gives the row position reported to bound controls; items raise
        ' PropertyChanged only outside an edit, or once at EndEdit.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, _
                    Me.List.IndexOf(sender)))
    End Sub

    Private Sub removeChild(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This goes straight to the list rather than through Remove, so it detaches and sets IsChanged itself.
        Me.List.Remove(sender)
        removeHandlers(CType(sender, BankCode))
        IsChanged = True
    End Sub

    Public Sub ClearDirty()
        _isdirty = False
    End Sub

    ' evaluates the other flag as well so both are up to date before the changed flag is reset
    Private Sub SetChanged(ByVal e As Method)
        ' intrans stops recursion: IsError calls SetChanged, which reads IsDirty; that rescans
        ' because IsChanged is still set, and its own SetChanged call returns at once, so each
        ' flag is computed once per change.
        If Not intrans Then
            intrans = True
            Dim result As Boolean
            Select Case e
                Case Method.IsDirty
                    result = Me.IsError
                Case Method.IsError
                    result = Me.IsDirty
            End Select
            intrans = False
        End If
    End Sub

    Public ReadOnly Property IsError() As Boolean
        Get
            Dim mybankcode As BankCode
            If IsChanged Then
                _iserr = False
                'check each item for error
                For Each mybankcode In Me.List
                    ' Unlike IsDirty, this scan does not stop at the first hit; an item with no
                    ' errors returns Nothing from Error, which compares equal to an empty string.
                    If mybankcode.Error <> "" Then
                        _iserr = True
                    End If
                Next
                SetChanged(Method.IsError)
                IsChanged = False
            End If
            Return _iserr
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            If IsChanged Then
                _isdirty = False
                'Check each item for dirty
                For Each mybankcode As BankCode In Me.List
                    If mybankcode.IsDirty Then
                        _isdirty = True
                        Exit For
                    End If
                Next
                SetChanged(Method.IsDirty)
                IsChanged = False
            End If
            Return _isdirty
        End Get
    End Property

#End Region


End Class
