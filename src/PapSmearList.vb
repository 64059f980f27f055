' Renders a patient's Pap smear history as a borderless RTF table of date and result, or the text
' "None Recorded" when there is none. The layout is set once in the constructor, and the smears
' are cached in mAlls until reset.
Imports GPC.SMShared
Imports HWSCommon



Public Class PapSmearList

    Implements IComplexFieldMerger
#Region " Variables "
    Private mAlls As PapSmears
    Private table As RTFTableMaker
#End Region
    Sub New()
        table = New RTFTableMaker
        Dim tempcol As RTFColumnDef
        tempcol = New RTFColumnDef
        ' Columns bind by name to PapDateStr and Result on each smear item, widths 2000 and 4500.
        tempcol.Name = "PapDateStr"
        tempcol.Size = "2000"
        table.Columns.Add(tempcol)
        tempcol = New RTFColumnDef
        tempcol.Name = "Result"
        tempcol.Size = "4500"
        table.Columns.Add(tempcol)
        table.HeaderAsCol = False
        table.Headers.AddRange(New String() {"Date", "Result"})

        table.IsDataTable = False
        ' Header labels are defined, but with ShowHeader False only the data rows are written.
        table.ShowHeader = False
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
                ' The query runs only while the cache is empty, so repeated merges reuse one load
                ' until reset.
                mAlls = PapSmearDBLayer.GetByPatientID(rec.Item("PATIENT_ID"), Nothing, False)
            End If


            table.DataSource = mAlls
            strText = table.getRTF(Nothing, True)
        End If

        ' Any case without smears, including a null record with nothing cached, replaces the table
        ' output with plain "None Recorded" and leaves isRtf unchanged.
        If Not mAlls Is Nothing AndAlso mAlls.Count > 0 Then
            isRtf = True
        Else
            strText = "None Recorded"

        End If


        Return strText
    End Function
End Class
