''' <summary>
''' Received investigation results (HL7RequestDBObject) as HL7MessageProcessDBLayer returns them,
''' with the message file they came from.
''' </summary>
Public Class HL7RequestDBObjectCollection
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As HL7RequestDBObject)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As HL7RequestDBObject)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As HL7RequestDBObject
        Get
            Return CType(List.Item(index), HL7RequestDBObject)
        End Get
        Set(ByVal Value As HL7RequestDBObject)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new item is already in the list (and hooked) when returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New HL7RequestDBObject(-1)
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As HL7RequestDBObject)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As HL7RequestDBObject)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' A cancelled new item asks to be dropped; Remove also detaches its handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, HL7RequestDBObject))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reported as ItemChanged at the sender's current position.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, HL7RequestDBObject))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, HL7RequestDBObject))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Private mvarFileName As String
    Private mvarFileControl As String

    ''' <summary>
    ''' The message file the requests came from and its control ID; saveResults stores them
    ''' with each request.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return mvarFileName
        End Get
        Set(ByVal Value As String)
            mvarFileName = Value
        End Set
    End Property

    Public Property FileControl() As String
        Get
            Return mvarFileControl
        End Get
        Set(ByVal Value As String)
            mvarFileControl = Value
        End Set
    End Property

    ''' <summary>
    ''' Index of the request with the same ID as req, or -1 when there is none.
    ''' </summary>
    Public Function containsID(ByVal req As HL7RequestDBObject) As Integer
        Dim i As Integer
        For i = 0 To List.Count - 1
            If CType(List(i), HL7RequestDBObject).ID = req.ID Then Return i
        Next
        Return -1
    End Function

End Class
