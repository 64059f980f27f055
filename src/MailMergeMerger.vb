' Builds the merge record for one patient recall. GetData reads the patient and recall IDs from
' the supplied RecordIDs, and getRecalls picks a query from them. When no recall ID was given, a
' selection form over the result lets the user choose, and removeNonSelected then filters the
' table. The first remaining row becomes MyRec. Results stay cached until reset clears them.
Imports System.IO
Imports HWSCommon.MdlCommon

Public Class MailMergeMerger
    Inherits BaseMerger

  
    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub
    Private mData As DataTable
    Private patientId As Integer = -1
    Private recallid As Integer = -1

#Region " general functions"
    ''' <summary>
    ''' patientId survives this reset, so it still steers getRecalls on the next GetData unless the
    ''' new RecordIDs carry a PatientId.
    ''' </summary>
    Public Sub reset()
        mData = Nothing
        recallid = -1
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
    ''' For patient 42 with no recall ID this returns that patient's due recalls; a recall ID of 7
    ''' returns only that recall; otherwise -1 is passed to list due recalls for everyone.
    ''' DTSelected is added empty.
    ''' </summary>
    Private Function getRecalls() As System.Data.DataTable
        Dim dt As DataTable
        If Me.patientId > 0 AndAlso Me.recallid < 0 Then
            dt = AppRecallFactory.getDueRecallsDT(Me.patientId)
        ElseIf recallid > 0 Then
            dt = AppRecallFactory.getRecallByIDDT(Me.recallid)
        Else
            'no patient don't join to get everything including the provider address
            dt = AppRecallFactory.getDueRecallsDT(-1)
        End If
        dt.Columns.Add(New DataColumn("DTSelected", GetType(Boolean)))
        dt.TableName = "MAILMERGE"
        Return dt
    End Function

  
    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then
            'gets this only once
            Dim rid As RecordID
            For Each rid In recids
                If rid.RecordIDType = RecordIdType.PatientId Then
                    patientId = rid.Value
                ElseIf rid.RecordIDType = RecordIdType.RecallId Then
                    recallid = rid.Value
                End If
            Next

            mData = getRecalls()

            ' Only a missing recall ID triggers selection; with IsSuppress set, the dialog is
            ' skipped but the lookup stream is still opened and closed and removeNonSelected still
            ' runs.
            If recallid < 0 Then
                Dim fpath As String = GetPath(Paths.LocalPaths) + "RecallLookup.gxl"
                Dim strm As Stream = GetFilestream(fpath, FileMode.Open, FileAccess.Read, FileShare.Read, 2, 500, False, False)
                If Not IsSuppress Then
                    ' need to select a recall
                    Dim frm As New CustomControls.FrmSelect(strm, mData, "Please Select a Recall", "Select Recall")
                    Theme.LoadColorSchemeInSingleForm(frm)
                    frm.ShowDialog()
                    frm.Dispose()
                End If

                strm.Close()
                removeNonSelected(mData)
            End If
            ' An empty table puts recallid back to -1 and leaves MyRec unset, so HasData is False.
            If mData.Rows.Count > 0 Then
                MyRec = mData.Rows(0)
                If recallid < 0 Then
                    recallid = MyRec("RECALL_ID")
                End If
            Else
                recallid = -1
            End If

        End If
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
