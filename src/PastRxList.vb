' Renders a patient's prescription items as a four-column RTF table of date, name, strength and
' dosage/frequency, or the text "None" when there are none. The layout is built once in the
' constructor, and the items are cached in mRxs until reset so repeated merges reuse one query.
Imports GPC.SMShared
Imports HWSCommon


Public Class PastRxList

    Implements IComplexFieldMerger

#Region " Variables "

    Private mRxs As PrescriptionItems
    Private table As RTFTableMaker

#End Region

    Sub New()
        ' Each column binds by name to a property of the prescription items, and the header labels
        ' follow the same order. Widths total 9500 across the four columns.
        table = New RTFTableMaker
        Dim tempcol As RTFColumnDef
        tempcol = New RTFColumnDef
        tempcol.Name = "PresDate"
        tempcol.Size = "1000"
        table.Columns.Add(tempcol)

        tempcol = New RTFColumnDef
        tempcol.Name = "Name"
        tempcol.Size = "4500"
        table.Columns.Add(tempcol)

        tempcol = New RTFColumnDef
        tempcol.Name = "Strength"
        tempcol.Size = "2000"
        table.Columns.Add(tempcol)

        tempcol = New RTFColumnDef
        tempcol.Name = "FreqDosageInfo"
        tempcol.Size = "2000"
        table.Columns.Add(tempcol)

        table.HeaderAsCol = False
        table.Headers.AddRange(New String() {"Date", "Name", "Strength", "Dosage/Freq"})

        table.IsDataTable = False
        table.ShowHeader = True
        table.TableBorder = False

    End Sub
    Public Sub reset()
        mRxs = Nothing

    End Sub

    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim strText As String

        strText = ""

        If Not rec Is Nothing Then
            If mRxs Is Nothing Then
                ' The query runs only while the cache is empty; reset clears it for the next
                ' patient.
                mRxs = PrescriptionItemDBLayer.getItemsbyPatientID(rec.Item("PATIENT_ID"), True)
            End If


            table.DataSource = mRxs
            strText = table.getRTF(Nothing, True)
        End If

        ' With no items, or no record and nothing cached, the table output is discarded for plain
        ' "None", and isRtf stays as the caller set it.
        If Not mRxs Is Nothing AndAlso mRxs.Count > 0 Then
            isRtf = True
        Else
            strText = "None"

        End If


        Return strText
    End Function
End Class
