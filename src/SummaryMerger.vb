''' <summary>
''' Merges patient data: GetData takes the patient ID from the record IDs and, if it is above zero,
''' loads that patient's row with one query and keeps the first row in MyRec. When several PatientId
''' entries exist, the last one wins. DataRetrieved is set even when no ID is found, so later calls
''' don't query again. HasData reports whether a row was found, and its setter does nothing.
''' </summary>
Public Class SummaryMerger : Inherits BaseMerger
#Region "Variables"
    Private patientId As Integer = 0
#End Region
#Region "Constructor"
    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub
#End Region

#Region "Properties"
    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property
    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)

        If Not DataRetrieved Then
            'get the patient Id
            For Each rec As RecordID In recids
                If rec.RecordIDType = RecordIdType.PatientId Then
                    patientId = rec.Value
                End If
            Next

            If patientId <= 0 Then
            End If
            If patientId > 0 Then
                fetchRecord()
            End If
        End If
        mDataRetrieved = True
    End Sub

    Protected Overrides Property HasData() As Boolean
        Get
            Return Not MyRec Is Nothing
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
#End Region


    Private Sub fetchRecord()
        Dim sql = "select * from patient where patient.patient_id = " & patientId
        Dim d As DataTable = getDataTable(sql)
        If d.Rows.Count > 0 Then MyRec = d.Rows(0)
    End Sub
End Class
