''' <summary>
''' Where a display field sits in a letter: in a text field or in a hypertext link
''' (DisplayField.TextFieldLocation).
''' </summary>
Public Enum TextFieldLocation
    TextField
    Hyperlink
End Enum
