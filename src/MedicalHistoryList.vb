' Renders a patient's medical history as a two-column RTF table of date and condition, or as a
' plain-text placeholder when there are no entries. The constructor fixes the table layout once,
' and GetText loads the history into mAlls, which is kept until reset.
Imports GPC.SMShared
Imports HWSCommon


Public Class MedicalHistoryList

    Implements IComplexFieldMerger
#Region " Variables "
    Private mAlls As MedicalHistories
    Private table As RTFTableMaker
#End Region
    ''' <summary>
    ''' Columns bind by name to HistDateStr and Condition on each history item. The header strings
    ''' label them in the same order, and ShowHeader prints that header row.
    ''' </summary>
    Sub New()
        table = New RTFTableMaker
        Dim tempcol As RTFColumnDef
        tempcol = New RTFColumnDef
        tempcol.Name = "HistDateStr"
        tempcol.Size = "2000"
        table.Columns.Add(tempcol)
        tempcol = New RTFColumnDef
        tempcol.Name = "Condition"
        tempcol.Size = "4500"
        table.Columns.Add(tempcol)
        table.HeaderAsCol = False
        table.Headers.AddRange(New String() {"Date", "Condition"})



        table.IsDataTable = False
        table.ShowHeader = True
        table.TableBorder = False

    End Sub
    Public Sub reset()
        mAlls = Nothing

    End Sub

    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim strText As String

        strText = ""

        If Not rec Is Nothing Then
            If mAlls Is Nothing Then
                ' The query runs only while the cache is empty; reset forces a reload for the next
                ' patient.
                mAlls = MedicalHistoryDBLayer.getMedHistByPatient(rec.Item("PATIENT_ID"), Nothing, True)
            End If


            table.DataSource = mAlls
            strText = table.getRTF(Nothing, True)
        End If

        ' With no record and nothing cached the result is "", and isRtf is untouched.
        If mAlls Is Nothing Then
            Return strText
        End If
        If mAlls.Count > 0 Then
            isRtf = True
        Else
            ' An empty history gives plain text, so isRtf stays unchanged: "No Known Medical
            ' History" when the record's flag column holds "1", otherwise "None Recorded".
            If rec.Item("PATIENT_NO_KNOWN_MED_HISTORY").ToString = "1" Then
                strText = "No Known Medical History"
            Else
                strText = "None Recorded"
            End If
        End If


        Return strText
    End Function
End Class
