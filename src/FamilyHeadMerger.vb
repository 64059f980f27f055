''' <summary>
''' Loads the family row of a patient's household as the current merge record. GetData takes the
''' last patient id among the record ids and, for a positive id, fetchRecord selects the family
''' whose FAMILY_ID equals that patient's family_id. The DataRetrieved flag makes later GetData
''' calls keep the first result.
''' </summary>
Public Class FamilyHeadMerger
    Inherits BaseMerger
    ''' <summary>
    ''' 0 means no patient yet; GetData fetches only for ids above 0.
    ''' </summary>
    Private patientId As Integer = 0
    Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub


    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then
            Dim rId As RecordID
            For Each rId In recids
                If rId.RecordIDType = RecordIdType.PatientId Then
                    patientId = rId.Value
                End If
            Next
            If patientId > 0 Then
                fetchRecord()
            End If
        End If
        mDataRetrieved = True
    End Sub

    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property

    Protected Overrides Property HasData() As Boolean
        Get
            Return Not (MyRec Is Nothing)
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Keeps the first matching row only; with no match MyRec keeps its earlier value, and HasData
    ''' reports on that.
    ''' </summary>
    Private Sub fetchRecord()
        Dim patientDT As DataTable
        patientDT = modDeclare.getDataTable("select * from family where family.FAMILY_ID = (select family_id from patient where patient_id = " & patientId & ")")
        If patientDT.Rows.Count > 0 Then
            MyRec = patientDT.Rows(0)
        End If
    End Sub
End Class
