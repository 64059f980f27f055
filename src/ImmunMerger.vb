' Builds the merge record for one patient immunisation row. GetData reads the patient and
' immunisation IDs out of the supplied RecordIDs, getImmun uses them to pick one of three vaccine
' queries, and when no immunisation ID was supplied a selection form lets the user pick rows
' before the first remaining row becomes MyRec. The result is cached: after GetData has run once
' it fetches nothing more until reset clears the record and the flag.
Imports System.IO
Imports HWSCommon.MdlCommon

Public Class ImmunMerger
    Inherits BaseMerger

    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub
    Private mData As DataTable
    Private patientId As Integer = -1
    Private immunid As Integer = -1

#Region " general functions"
    ''' <summary>
    ''' Clears the cached table, record and immunisation ID so the next GetData queries again;
    ''' patientId is kept, so a later call without a PatientId entry reuses it.
    ''' </summary>
    Public Sub reset()
        mData = Nothing
        immunid = -1
        MyRec = Nothing
        DataRetrieved = False
    End Sub
#End Region

#Region " Data Centric Functions"

    'sets and returns whether data has been retrieved
    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property

    ''' <summary>
    ''' A patient of 42 with no immunisation ID loads that patient's vaccines, an immunisation ID of
    ''' 7 loads only that row, and any other combination loads the due-date list. An empty Boolean
    ''' DTSelected column is added before returning.
    ''' </summary>
    Private Function getImmun() As System.Data.DataTable
        Dim dt As DataTable
        If Me.patientId > 0 AndAlso Me.immunid < 0 Then
            dt = PatientVaccineDBLayer.getPatientVaccinesbyPatientIDDT(Me.patientId)
        ElseIf immunid > 0 Then
            dt = PatientVaccineDBLayer.getPatientVaccinesbyIDDT(Me.immunid)
        Else
            dt = PatientVaccineDBLayer.getPatientVaccinesbyDueDateDT()
        End If
        dt.Columns.Add(New DataColumn("DTSelected", GetType(Boolean)))
        dt.TableName = "PATIENT_VACC_CARE_PLAN"
        Return dt
    End Function
    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then
            'gets this only once
            Dim rid As RecordID
            'since immuns often link to reactions i think we want to select 1 at a time here
            For Each rid In recids
                If rid.RecordIDType = RecordIdType.PatientId Then
                    patientId = rid.Value
                ElseIf rid.RecordIDType = RecordIdType.ImmunID Then
                    immunid = rid.Value
                End If
            Next

            'always get the base immunization info
            mData = getImmun()

            'since zero may be a valid immunisation id (ie not set) - negative is better to suggest an error
            If immunid < 0 Then
                Dim fpath As String = GetPath(Paths.LocalPaths) + "ImmunLookup.gxl"
                Dim strm As Stream = GetFilestream(fpath, FileMode.Open, FileAccess.Read, FileShare.Read, 2, 500, False, False)
                If Not IsSuppress Then
                    ' need to select a immunization
                    Dim frm As New CustomControls.FrmSelect(strm, mData, "Please Select a Immunisation", "Select Immunisation")
                    Theme.LoadColorSchemeInSingleForm(frm)
                    frm.ShowDialog()
                    frm.Dispose()
                End If

                strm.Close()
                removeNonSelected(mData)
            End If
            ' The first remaining row becomes MyRec; when no ID was supplied, immunid then takes
            ' that row's PVCP_ID, and an empty table leaves it at -1 so HasData reports False.
            If mData.Rows.Count > 0 Then
                MyRec = mData.Rows(0)
                If immunid < 0 Then
                    immunid = MyRec("PVCP_ID")
                End If
            Else
                immunid = -1
            End If

        End If
        ' This is set outside the If, so later calls skip the fetch.
        mDataRetrieved = True


    End Sub

    Protected Overrides Property HasData() As Boolean
        Get
            Return Not MyRec Is Nothing
        End Get
        Set(ByVal Value As Boolean)
            'ReadOnly
        End Set
    End Property
#End Region

#Region " Apply the Record"

#End Region
End Class
