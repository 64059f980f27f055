' Converts a side value, held as bit flags of HWSCommon.Enums.Side, between its integer database
' form and comma-separated display text such as "LEFT,TOP". SetFromDB and ToDBString go through
' the integer. SetFromString and ToString go through the words, setting flags with Or and testing
' them with And. ToString(dbString) looks only for words in its input.
Imports SearchObject
Public Class SSide : Implements IEnumFormatter
	Private Const MALEDB As String = "M"
	Private Const FEMALEDB As String = "F"
	Private Const MALEDISP As String = "Male"
	Private Const FEMALEDISP As String = "Female"


	Private mvarSide As HWSCommon.Enums.Side
	Public Property Side() As HWSCommon.Enums.Side
		Get
			Return mvarSide
		End Get
		Set(ByVal Value As HWSCommon.Enums.Side)
			mvarSide = Value
		End Set
	End Property

	Public Sub SetFromDB(ByVal dbString As String) Implements SearchObject.IEnumFormatter.SetFromDB
		' Val reads the leading number, so non-numeric text gives 0, meaning no flags. The integer
		' is cast straight to the enum without a range check.
		Dim intSide As Integer = CInt(Val(dbString))
		mvarSide = CType(intSide, HWSCommon.Enums.Side)
	End Sub

    Public Sub SetFromString(ByVal dispString As String) Implements SearchObject.IEnumFormatter.SetFromString
        ' Starting from no flags means the result holds only the words found in this string.
        mvarSide = CType(0, HWSCommon.Enums.Side)
        dispString = UCase(Trim(dispString))
        ' Matching is by substring after upper-casing, so "upper left" counts as LEFT. Each word
        ' adds its flag independently, so "left top" sets both.
        If dispString.IndexOf("LEFT") >= 0 Then
            mvarSide = mvarSide Or HWSCommon.Enums.Side.LEFT
        End If
        If dispString.IndexOf("RIGHT") >= 0 Then
            mvarSide = mvarSide Or HWSCommon.Enums.Side.RIGHT
		End If
		If dispString.IndexOf("TOP") >= 0 Then
			mvarSide = mvarSide Or HWSCommon.Enums.Side.TOP
		End If
		If dispString.IndexOf("BOTTOM") >= 0 Then
			mvarSide = mvarSide Or HWSCommon.Enums.Side.BOTTOM
		End If
	End Sub

	Public Overrides Function ToString() As String
		Dim conc As String = ""

		' Each test requires all of that flag's bits to be set, so flags combine: LEFT with TOP
		' produces "LEFT,TOP", in this fixed order.
		If (mvarSide And HWSCommon.Enums.Side.LEFT) = HWSCommon.Enums.Side.LEFT Then
			conc &= "LEFT,"
		End If
		If (mvarSide And HWSCommon.Enums.Side.RIGHT) = HWSCommon.Enums.Side.RIGHT Then
			conc &= "RIGHT,"
		End If
		If (mvarSide And HWSCommon.Enums.Side.TOP) = HWSCommon.Enums.Side.TOP Then
			conc &= "TOP,"
		End If
		If (mvarSide And HWSCommon.Enums.Side.BOTTOM) = HWSCommon.Enums.Side.BOTTOM Then
			conc &= "BOTTOM,"
		End If
		' Drops the trailing comma. With no flags set the result is an empty string.
		conc = conc.TrimEnd(New Char() {" "c, ","c})
		Return conc

	End Function

    Public Function GetValueList() As String() Implements SearchObject.IEnumFormatter.GetValueList
        ' Only LEFT and RIGHT are offered as choices, although TOP and BOTTOM are parsed and
        ' shown.
        Dim Sides(1) As String
        Sides(0) = "LEFT"
        Sides(1) = "RIGHT"
        Return Sides
    End Function

    Public Function ToDBString() As String Implements SearchObject.IEnumFormatter.ToDBString
        Return HWSCommon.DBFunction.IntToDB(CType(mvarSide, Integer))
    End Function

    Public Overloads Function ToString(ByVal dbString As String) As String Implements SearchObject.IEnumFormatter.ToString
        Dim conc As String = ""
        ' Looks for the side words in the text. Digits alone match none of them and give an empty
        ' string.
        dbString = UCase(Trim(dbString))
        If dbString.IndexOf("LEFT") >= 0 Then
            conc &= "LEFT,"
        End If
        If dbString.IndexOf("RIGHT") >= 0 Then
            conc &= "RIGHT,"
		End If
		If dbString.IndexOf("TOP") >= 0 Then
			conc &= "TOP,"
		End If
		If dbString.IndexOf("BOTTOM") >= 0 Then
			conc &= "BOTTOM,"
		End If
		conc = conc.TrimEnd(New Char() {" "c, ","c})
		Return conc
	End Function

    Public Function GetDbTextPairs() As System.Collections.Hashtable Implements SearchObject.IEnumFormatter.GetDbTextPairs
        Dim h As New Hashtable
		' Keys are codes as text and values are words. Only LEFT and RIGHT are listed.
		h.Add("1", "LEFT")
		h.Add("2", "RIGHT")
		Return h
	End Function
End Class
