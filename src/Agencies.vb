' Keeps a typed, bindable list of Agency objects with lookups by name or by code and an in-place
' sort by trimmed agency code, with the class acting as its own comparer.
Imports System.Collections

Public Class Agencies
    Inherits HWSCommon.BindingListAdapter
    Implements IComparer

    Public Sub Add(ByVal item As Agency)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Agency)
        Me.List.Remove(item)
    End Sub

    Public Overrides Function AddNew() As Object
        Dim flw As New Agency
        Me.List.Add(flw)
        Return flw
    End Function

    ''' <summary>
    ''' Linear scan that returns the first agency whose name equals the argument, or Nothing when
    ''' none does; as the default property it serves agencies("name") lookups.
    ''' </summary>
    Default Public ReadOnly Property ItemByName(ByVal name As String) As Agency
        Get
            For Each itm As Agency In Me.List
                If itm.AgencyName = name Then
                    Return itm
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ItemByCode(ByVal name As String) As Agency
        Get
            For Each itm As Agency In Me.List
                If itm.AgencyCode = name Then
                    Return itm
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Item(ByVal index As Integer) As Agency
        Get
            Return CType(List.Item(index), Agency)
        End Get
    End Property

    Public Sub Sort()
        InnerList.Sort(Me)
    End Sub

    ''' <summary>
    ''' Values that are not Agency objects order before agencies; codes are trimmed first, so " B"
    ''' and "B" compare equal, "A" sorts before "B", and a Nothing code sorts as an empty string.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim ag1 As Agency
        If TypeOf x Is Agency Then
            ag1 = DirectCast(x, Agency)
        Else
            Return -1
        End If

        Dim ag2 As Agency
        If TypeOf y Is Agency Then
            ag2 = DirectCast(y, Agency)
        Else
            Return 1
        End If

        Return Trim(ag1.AgencyCode).CompareTo(Trim(ag2.AgencyCode))
    End Function

End Class
