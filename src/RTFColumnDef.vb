''' <summary>
''' One column of an RTFTableMaker table. Name is the property (or DataColumn) read for the cell,
''' Size the cell width in twips (0 or less takes the default width), and CanHaveNegative False
''' prints negative numbers blank. A value type, so "def = Nothing" resets it to these defaults.
''' </summary>
Public Structure RTFColumnDef
    Public Name As String
    Public Size As Integer
    Public CanHaveNegative As Boolean
End Structure
