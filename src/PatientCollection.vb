Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports HWSCommon


Public Class PatientCollection
    Inherits BindingListAdapter


    ' Default readonly Property that will access the internal list to rerieve and return the
    ' desired item
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As PatientDetails
        Get
            ' The cast requires every entry in the list to be a PatientDetails.
            Return CType(Me.List(index), PatientDetails)
        End Get
    End Property
#Region "CollectionBase"
    ' Add methods
    Public Overloads Sub add(ByRef control As PatientDetails)
        MyBase.List.Add(control)
    End Sub

    ' remove methods
    Public Overloads Sub remove(ByVal i As Integer)
        MyBase.List.RemoveAt(i)
    End Sub
    Public Overloads Sub remove(ByVal patdet As PatientDetails)
        ' IndexOf gives -1 for a patient not in the list, so pass only a patient the list
        ' holds.
        remove(MyBase.List.IndexOf(patdet))
    End Sub
#End Region 'CollectionBase
    Public Overrides Function AddNew() As Object
        Dim pat As New PatientDetails()
        add(pat)

        Return pat
    End Function 'AddNew


    ''' <summary>
    ''' Neither add nor AddNew subscribes this handler, so items raise ItemChanged only where it
    ''' is wired up. An item that is not in the list reports index -1.
    ''' </summary>
    Public Sub PropertyChanged(ByVal obj As Object, _
      ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' Handles the PropertyChanged event of the PatientDetails objects
        ' contained by the PatientCollection. 
        OnListChanged( _
            New ListChangedEventArgs( _
                ListChangedType.ItemChanged, List.IndexOf(obj)))
    End Sub
End Class 'PatientCollection
