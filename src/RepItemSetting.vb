''' <summary>
''' Holds one report item's name, field and formula names and its layout. The constructor sets only
''' Top and Left, so Width and Lines stay zero until assigned.
''' </summary>
Public Structure RepItemSetting
    Dim Name As String
    Dim RepFieldName As String
    Dim FormulaName As String
    Dim Top As Integer
    Dim Left As Integer
    Dim Width As Integer
    Dim Lines As Integer

    Public Sub New(ByVal vName As String, ByVal vRepName As String, ByVal vFormulaName As String, ByVal vTop As Integer, ByVal vLeft As Integer)
        Me.Name = vName
        Me.FormulaName = vFormulaName
        Me.RepFieldName = vRepName
        Me.Top = vTop
        Me.Left = vLeft
    End Sub
End Structure
