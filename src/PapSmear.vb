''' <summary>
''' One pap smear of a patient (a PAP row): when it was taken and its result code, 1 "Negative" to
''' 12 "Inconclusive" as SearchListFactory.GetPapList names them. The letter merge prints
''' PapDateStr and Result.
''' </summary>
Public Class PapSmear
    Private mvarPatientID As Integer = -1
    Private mvarPapDate As Date
    Private mvarResultCode As Integer

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal value As Integer)
            mvarPatientID = value
        End Set
    End Property

    Public Property PapDate() As Date
        Get
            Return mvarPapDate
        End Get
        Set(ByVal value As Date)
            mvarPapDate = value
        End Set
    End Property

    Public Property ResultCode() As Integer
        Get
            Return mvarResultCode
        End Get
        Set(ByVal value As Integer)
            mvarResultCode = value
        End Set
    End Property

    Public ReadOnly Property PapDateStr() As String
        Get
            If PapDate <> Nothing AndAlso PapDate <> Date.MaxValue Then
                Return PapDate.ToString("dd\/MM\/yyyy")
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The name of the result code; blank for a code that is not in the list.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Dim sli As SearchListItem
            If ResultCode <= 0 Then Return ""
            For Each sli In SearchListFactory.GetPapList()
                If sli.CriteriaListID = ResultCode Then Return sli.CriteriaListName
            Next
            Return ""
        End Get
    End Property
End Class
