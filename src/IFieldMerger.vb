' Fills template fields either in a content string, returning the merged text, or directly in a
' TXTextControl Document or header/footer, returning success. Events report ID lookups and
' selected records.
Imports TXTextControl

Public Interface IFieldMerger
    Function Merge(ByVal content As String, ByVal txtflds As Collection, ByVal recids As RecordIDs, Optional ByVal row As DataRow = Nothing) As String 'returns merged content
    Function Merge(ByVal doc As Document, Optional ByVal headFoot As HeaderFooter = Nothing) As Boolean 'returns true or false

    Function GetText(ByVal fld As DisplayField) As String
    Event FindID(ByVal sender As IFieldMerger, ByVal data As returndata)
    Event RecordSelected(ByVal sender As IFieldMerger, ByVal data As Object)
End Interface
