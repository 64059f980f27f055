' Supplies five summary fields, progress notes and investigation results, for letter templates.
' Each field has its own merger instance held in a member variable, so the All and Current
' settings made in loadFields stay with that field. getMerger resets all five mergers before
' returning a new SummaryMerger, which means loadFields must have created them first.
Imports OBMELIATemplateFields

Public Class SummaryProvider
    Inherits FieldProviderAdapter
    Dim spnf As ProgressNotesMerger
    Dim apnf As ProgressNotesMerger
    Dim cpnf As ProgressNotesMerger
    Dim ainv As InvestigationResultsMerger
    Dim sinv As InvestigationResultsMerger

    Public Sub New()
        MyBase.New("Summary")
    End Sub


    ''' <summary>
    ''' Calls reset on all five mergers directly, so a provider whose fields were never loaded fails
    ''' here with a null reference.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        spnf.reset()
        apnf.reset()
        cpnf.reset()
        ainv.reset()
        sinv.reset()
        Return New SummaryMerger(Me)
    End Function

    Protected Overrides Sub loadFields()
        Dim df As DisplayField
        ' Mergers are created only on the first load; loading again reuses them and reapplies the
        ' same settings.
        If spnf Is Nothing Then
            spnf = New ProgressNotesMerger
        End If
        If apnf Is Nothing Then
            apnf = New ProgressNotesMerger
        End If
        If cpnf Is Nothing Then
            cpnf = New ProgressNotesMerger
        End If
        If ainv Is Nothing Then
            ainv = New InvestigationResultsMerger
        End If
        If sinv Is Nothing Then
            sinv = New InvestigationResultsMerger
        End If
        df = New DisplayField
        df.LetterFieldType = LetterFieldType.Summary
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Investigation Results (All)"
        df.UniqueProviderName = UniqueName
        ' The two investigation mergers differ only in All: True for every result, False for the
        ' selected results.
        ainv.All = True
        df.FieldMerger = ainv
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.LetterFieldType = LetterFieldType.Summary
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Investigation Results (Selected)"
        df.UniqueProviderName = UniqueName
        sinv.All = False
        df.FieldMerger = sinv
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.LetterFieldType = LetterFieldType.Summary
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Progress Note (Current)"
        df.UniqueProviderName = UniqueName
        cpnf.All = False
        ' The current progress note uses All False with Current True; the selected-notes merger
        ' below sets only All False and leaves Current at its default.
        cpnf.Current = True
        df.FieldMerger = cpnf
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        ' The only entry marked SummaryLink; the other four are Summary.
        df.LetterFieldType = LetterFieldType.SummaryLink
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Progress Notes (All)"
        df.UniqueProviderName = UniqueName
        apnf.All = True
        df.FieldMerger = apnf
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.LetterFieldType = LetterFieldType.Summary
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Progress Notes (Selected)"
        df.UniqueProviderName = UniqueName
        spnf.All = False
        df.FieldMerger = spnf
        FieldHash.Add(df.DisplayName, df)

    End Sub

    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField

        Return getByTextField(txt.Text)
    End Function
    ''' <summary>
    ''' Returns the template field of the first display name equal to GetFieldName of the text, or
    ''' Nothing.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField
        Dim df As DisplayField
        For Each df In FieldList
            If df.DisplayName = GetFieldName(text) Then
                Return df.GetTemplateField
            End If
        Next
        Return Nothing
    End Function
End Class
