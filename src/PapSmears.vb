''' <summary>
''' The pap smears of a patient, as PapSmearDBLayer.GetByPatientID returns them.
''' </summary>
Public Class PapSmears
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As PapSmear)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As PapSmear)
        Me.List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As PapSmear
        Get
            Return CType(Me.List.Item(index), PapSmear)
        End Get
        Set(ByVal Value As PapSmear)
            Me.List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates a blank PapSmear, with PatientID -1, no date and result code 0. No item events are
    ''' hooked here, because PapSmear raises none.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim pap As New PapSmear
        Me.Add(pap)
        Return pap
    End Function
End Class
