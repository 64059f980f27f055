''' <summary>
''' Defines the "Immunisation" merge fields as direct mappings of PVCP_ columns: three dates shown
''' in long date form and the rest as character text. Every field is marked UserDefinedNotSelected.
''' ImmunMerger supplies the data row, and template text resolves to a field by its exact display
''' name.
''' </summary>
Public Class ImmunProvider
    Inherits FieldProviderAdapter

    Sub New()
        MyBase.New("Immunisation")
    End Sub
    ''' <summary>
    ''' Each call returns a new ImmunMerger bound to this provider.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        Return New ImmunMerger(Me)
    End Function


    ''' <summary>
    ''' Called once from the base constructor. Display names are both the SortedList keys and the
    ''' names templates use, so each must stay unique, and unchanged for existing templates to keep
    ''' resolving.
    ''' </summary>
    Protected Overrides Sub loadFields()
        Dim d As New DisplayField
        ' The due, completed and expiry dates map a database date column to
        ' FieldDataType.DateLong.
        d.DataType = FieldDataType.DateLong
        d.DBDataType = DBDataType.DBDate
        d.DBFieldName = "PVCP_DATE_DUE"
        d.DisplayName = "Due Date"
        d.UniqueProviderName = Me.UniqueName
        ' LetterFieldType is set on every field here; the doctor and family-head providers never
        ' set it.
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.DateLong
        d.DBDataType = DBDataType.DBDate
        d.DBFieldName = "PVCP_DATE_COMPLETED"
        d.DisplayName = "Completed Date"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.DateLong
        d.DBDataType = DBDataType.DBDate
        d.DBFieldName = "PVCP_DATE_EXPIRED"
        d.DisplayName = "Expiry Date"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        ' Site, sequence, batch number, status, comment and vaccine name are plain character
        ' columns in title case.
        d.DBFieldName = "PVCP_SITE"
        d.DisplayName = "Site"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PVCP_SEQUENCE"
        d.DisplayName = "Sequence"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PVCP_BATCH_NO"
        d.DisplayName = "Batch No"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PVCP_STATUS"
        d.DisplayName = "Status"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PVCP_VACCINATED_BY_CODE"
        d.DisplayName = "Vaccinated By(Staff Code)"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        ' The staff code is the only field here cased UPPER; every other one uses Title.
        d.Casing = LetterCasing.UPPER
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PVCP_COMMENT"
        d.DisplayName = "Comment"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PVCP_VM_NAME"
        d.DisplayName = "Vaccine Name"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        ' Age in months is declared as character data, not as a number.
        d.DBFieldName = "PVCP_VM_AGE_IN_MONTHS"
        d.DisplayName = "Age(in months)"
        d.UniqueProviderName = Me.UniqueName
        d.LetterFieldType = LetterFieldType.UserDefinedNotSelected
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)

    End Sub

    ''' <summary>
    ''' Passes the TX Text Control field's text to the string overload.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function

    Public Overrides Function getByTextField(ByVal text As String) As TemplateField

        ' GetFieldName reduces "<Immunisation:Batch No>" to "Batch No", which must equal a display
        ' name exactly; otherwise the loop ends and Nothing is returned.
        For Each df As DisplayField In FieldList
            If df.DisplayName = FieldProviderAdapter.GetFieldName(text) Then
                Return df.GetTemplateField
            End If

        Next
        Return Nothing
    End Function

End Class
