''' <summary>
''' Turns a record into a field's text and reports through the ByRef isRtf whether that text is RTF.
''' </summary>
Public Interface IComplexFieldMerger

    Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String

End Interface
