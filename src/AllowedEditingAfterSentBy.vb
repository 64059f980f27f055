''' <summary>
''' Lists three options, None, Self and Agency, naming who may edit after sending.
''' </summary>
Public Enum AllowedEditingAfterSentBy
    None
    Self
    Agency
End Enum
