''' <summary>
''' Defines the "Head of Family" merge fields, filled from the family row that FamilyHeadMerger
''' loads. They are an address built from the FAMILY_R_ columns, the head's title as Greeting, and a
''' name built from title, first name, initial and last name. Template text resolves to these
''' definitions by exact display name.
''' </summary>
Public Class FamilyHeadProvider
    Inherits FieldProviderAdapter

    Sub New()
        MyBase.New("Head of Family")
    End Sub

    Protected Overrides Function getMerger() As IFieldMerger
        Return New FamilyHeadMerger(Me)
    End Function

    Protected Overrides Sub loadFields()
        Dim d As New DisplayField
        Dim a As AggregareFieldMerger

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Complex
        d.DBFieldName = ""
        d.DisplayName = "Address"
        d.UniqueProviderName = Me.UniqueName
        ' NewLines values follow only the two address lines; suburb, state and postcode are listed
        ' without them.
        a = New AggregareFieldMerger
        a.FieldList.Add("FAMILY_R_ADDRESS1")
        a.NewLines.Add(1)
        a.FieldList.Add("FAMILY_R_ADDRESS2")
        a.NewLines.Add(1)
        a.FieldList.Add("FAMILY_R_SUBURB")
        a.FieldList.Add("FAMILY_R_STATE")
        a.FieldList.Add("FAMILY_R_PCODE")
        d.FieldMerger = a
        FieldHash.Add(d.DisplayName, d)
        '--------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "FAMILY_HEAD_TITLE"
        d.DisplayName = "Greeting"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '--------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = ""
        d.DisplayName = "Name"
        d.UniqueProviderName = Me.UniqueName
        ' Name lists its four columns with no "1^" prefixes and no NewLines values.
        a = New AggregareFieldMerger
        a.FieldList.Add("FAMILY_HEAD_TITLE")
        a.FieldList.Add("FAMILY_HEAD_FNAME")
        a.FieldList.Add("FAMILY_HEAD_MI")
        a.FieldList.Add("FAMILY_HEAD_LNAME")
        d.FieldMerger = a
        FieldHash.Add(d.DisplayName, d)
    End Sub

    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function

    Public Overrides Function getByTextField(ByVal text As String) As TemplateField

        ' GetFieldName removes the brackets and the provider prefix, and the first DisplayField
        ' with that exact display name is returned; with no match the result is Nothing.
        For Each df As DisplayField In FieldList
            If df.DisplayName = FieldProviderAdapter.GetFieldName(text) Then
                Return df.GetTemplateField
            End If

        Next
        Return Nothing
    End Function

End Class
