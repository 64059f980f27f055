' A named source of template fields that resolves a TemplateField from text or a TextField, tests
' whether a collection or Document uses any of its fields, and supplies their merger.
Imports TXTextControl

Public Interface IFieldProvider
    Property UniqueName() As String

    ReadOnly Property FieldList() As ICollection
    Function getByTextField(ByVal text As String) As TemplateField
    Function getByTextField(ByVal tf As TextField) As TemplateField
    Function containAny(ByVal col As Collection) As Boolean
    Function containAny(ByVal doc As Document) As Boolean
    Function getMerger() As IFieldMerger

End Interface
