' Produces an RTF table of a patient's measurements, where the kinds to show are named in the
' target of the template field's link. The target is a semicolon-separated list of codes. getList
' turns each recognised code into a MeasurementEnum value. PatientMeasurementTable builds a
' DataTable for the patient and those kinds, and RTFTableMaker renders it. If the field has no
' link, no code is recognised or no table comes back, the result is "" and isRtf is left as the
' caller set it.
Imports GPC.SMShared
Imports HWSCommon
Imports SearchObject

Public Class MeasurementMerger
    Implements IComplexFieldMerger

    ''' <summary>
    ''' A new maker is created on every call that renders a table, so no layout carries over between
    ''' merges.
    ''' </summary>
    Private tableMaker As RTFTableMaker
    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim lst As IList
        Dim tbl As DataTable
        Dim hlink As Object
        Dim strText As String
        strText = ""
        ' field is dereferenced without a null check, so callers must pass a TemplateField.
        If Not field.TextField Is Nothing Then
            ' Only hypertext and document links carry the code list; any other kind of TextField
            ' gives "".
            If (TypeOf field.TextField Is TXTextControl.HypertextLink OrElse TypeOf field.TextField Is TXTextControl.DocumentLink) Then
                hlink = field.TextField
                If TypeOf (field.TextField) Is TXTextControl.HypertextLink Then
                    lst = getList(DirectCast(hlink, TXTextControl.HypertextLink))
                ElseIf TypeOf (field.TextField) Is TXTextControl.DocumentLink Then
                    lst = getList(DirectCast(hlink, TXTextControl.DocumentLink))
                End If
                If Not lst Is Nothing AndAlso lst.Count > 0 Then
                    ' Only PATIENT_ID is read from the record; the list of measurement kinds
                    ' decides which data is fetched.
                    tbl = PatientMeasurementTable.GetMeasurementTable(rec.Item("PATIENT_ID"), lst)
                    If Not tbl Is Nothing Then
                        ' No RTFColumnDef entries are added here, unlike the list mergers. Instead
                        ' the maker is pointed at a DataTable through IsDataTable and
                        ' RetrieveColumns, with a bordered table and a header shown.
                        tableMaker = New RTFTableMaker

                        tableMaker.ShowHeader = True

                        tableMaker.TableBorder = True
                        tableMaker.HeaderAsCol = True
                        tableMaker.IsDataTable = True
                        tableMaker.Replace_US = True
                        tableMaker.RetrieveColumns = True


                        tableMaker.DataSource = tbl
                        strText = tableMaker.getRTF(Nothing, True)
                        isRtf = True
                    End If
                End If
            End If

        End If
        Return strText


    End Function
    ''' <summary>
    ''' Splits on ";" and compares each piece in upper case, so "bsl;Height" gives fpgbsl then
    ''' height. Pieces are not trimmed, so in "BSL; HEIGHT" the piece " HEIGHT" matches nothing.
    ''' Unknown codes are ignored. Because several codes share one value, "DIASTOLIC;BP" adds
    ''' bp_diastolic twice.
    ''' </summary>
    Private Function getList(ByVal target As String) As IList
        Dim targets() As String
        Dim temp As String

        Dim items As New ArrayList
        targets = target.Split(CChar(";"))
        For Each temp In targets

            Select Case UCase(temp)
                Case "BSL"
                    items.Add(MeasurementEnum.fpgbsl)

                Case "DIASTOLIC"
                    items.Add(MeasurementEnum.bp_diastolic)

                ' The standing, lying and BP codes all map to the same diastolic value.
                Case "DIASSTAND"
                    items.Add(MeasurementEnum.bp_diastolic)

                Case "DIASLIE"
                    items.Add(MeasurementEnum.bp_diastolic)
                Case "BP"

                    items.Add(MeasurementEnum.bp_diastolic)

                Case "HEIGHT"
                    items.Add(MeasurementEnum.height)

                Case "PULSE"
                    items.Add(MeasurementEnum.pulse)

                ' The standing and lying pulse codes map to the plain pulse value.
                Case "PULSESTAND"
                    items.Add(MeasurementEnum.pulse)

                Case "PULSELIE"
                    items.Add(MeasurementEnum.pulse)

                ' These spirometry codes are matched but add nothing, so they contribute no
                ' measurements.
                Case "PEFR"
                Case "FEV1"
                Case "FVC"
                Case "PEFRPOST"
                Case "FEV1POST"
                Case "FVCPOST"


                Case "TEMP"
                    items.Add(MeasurementEnum.temp)

                Case "WEIGHT"
                    items.Add(MeasurementEnum.weight)

                Case "HBA1C"
                    items.Add(MeasurementEnum.HbA1C)

                Case "SODIUM"
                    items.Add(MeasurementEnum.sodium)

                Case "POTASSIUM"
                    items.Add(MeasurementEnum.potassium)

                Case "CHLORIDE"
                    items.Add(MeasurementEnum.chloride)

                Case "BICAR"
                    items.Add(MeasurementEnum.bicarb)

                Case "UREA"
                    items.Add(MeasurementEnum.urea)

                Case "CREATININE"
                    items.Add(MeasurementEnum.creatine)

                Case "URICACID"
                    items.Add(MeasurementEnum.uricacid)

                Case "BICAR"
                    items.Add(MeasurementEnum.bicarbonate)

                Case "ALKPHOS"
                    items.Add(MeasurementEnum.ALKphos)

                Case "GAMMAGT"
                    items.Add(MeasurementEnum.gammaGT)

                Case "IRON"
                    items.Add(MeasurementEnum.iron)

                Case "CHOLESTROL"
                    items.Add(MeasurementEnum.cholesterol)

                Case "TG"
                    items.Add(MeasurementEnum.trig)

                Case "EGFR"
                    items.Add(MeasurementEnum.eGFR)

                Case "LD"
                    items.Add(MeasurementEnum.LD)
            End Select

        Next
        Return items
    End Function
    Private Function getList(ByVal hl As TXTextControl.HypertextLink) As IList

        ' A hypertext link supplies its code list through its Target string.
        Return getList(hl.Target)

    End Function

    Private Function getList(ByVal hl As TXTextControl.DocumentLink) As IList
        ' A document link supplies its code list through the name of its target.
        Return getList(hl.DocumentTarget.TargetName)
    End Function


End Class
