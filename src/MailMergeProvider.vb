''' <summary>
''' Declares the letter fields a template can use for recalls and hands out a MailMergeMerger to
''' fill them. loadFields registers each field in FieldHash, keyed by its display name, with the
''' recall column it comes from and how its value is formatted. getByTextField turns the text of a
''' placeholder in a document back into the matching field's template.
''' </summary>
Public Class MailMergeProvider
    Inherits FieldProviderAdapter

    Public Sub New()
        MyBase.New("MailMerge")
    End Sub

    'definitely overload this!!!! (its virtual but essential)
    Protected Overrides Function getMerger() As IFieldMerger
        ' A new merger is created on each call, so cached recall data is not shared between calls.
        Return New MailMergeMerger(Me)
    End Function

    ''' <summary>
    ''' FieldHash is keyed by DisplayName, so each display name here must be unique, while one
    ''' column may back several fields.
    ''' </summary>
    Protected Overrides Sub loadFields()
        Dim f As DisplayField

        'Patient Recalls detail
        f = New DisplayField
        f.DataType = FieldDataType.DateLong
        f.DBDataType = DBDataType.DBDate
        f.DBFieldName = "RECALL_CREATE_DATE"
        f.DisplayName = "Recall Create Date"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        f.Casing = LetterCasing.Title
        FieldHash.Add(f.DisplayName, f)

        f = New DisplayField
        f.DataType = FieldDataType.DateLong
        f.DBDataType = DBDataType.DBDate
        f.DBFieldName = "RECALL_DUE_DATE"
        f.DisplayName = "Recall Due Date (actual)"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        f.Casing = LetterCasing.Title
        FieldHash.Add(f.DisplayName, f)

        ' Same RECALL_DUE_DATE column as the field before it, with the short date format, so a
        ' letter can show the due date either way.
        f = New DisplayField
        f.DataType = FieldDataType.DateShort
        f.DBDataType = DBDataType.DBDate
        f.DBFieldName = "RECALL_DUE_DATE"
        f.DisplayName = "Recall Due Date (short)"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        f.Casing = LetterCasing.Title
        FieldHash.Add(f.DisplayName, f)

        f = New DisplayField
        f.DataType = FieldDataType.Character
        f.DBDataType = DBDataType.Character
        f.DBFieldName = "RECALL_DOCTORCODE"
        f.DisplayName = "Recall Doctor"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        f.Casing = LetterCasing.Title
        FieldHash.Add(f.DisplayName, f)

        ' Display names do not follow column names: RECALL_NAME appears as "Recall Reason" and
        ' RECALL_REASON as "Recall Notes", and lookups go by display name.
        f = New DisplayField
        f.DataType = FieldDataType.Character
        f.DBDataType = DBDataType.Character
        f.DBFieldName = "RECALL_NAME"
        f.DisplayName = "Recall Reason"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        f.Casing = LetterCasing.Title
        FieldHash.Add(f.DisplayName, f)

        f = New DisplayField
        f.DataType = FieldDataType.Character
        f.DBDataType = DBDataType.Character
        f.DBFieldName = "RECALL_REASON"
        f.DisplayName = "Recall Notes"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        f.Casing = LetterCasing.Title
        FieldHash.Add(f.DisplayName, f)

    End Sub
   
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function

    ''' <summary>
    ''' GetFieldName extracts the name from the placeholder text, and it is compared with each
    ''' DisplayName in FieldList order; the first match's template is returned, and no match gives
    ''' Nothing.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField

        Dim f As DisplayField
        For Each f In FieldList
            If f.DisplayName = GetFieldName(text) Then
                Dim t As TemplateField = f.GetTemplateField
                Return t
            End If
        Next
        'none?
        Return Nothing
    End Function

End Class
