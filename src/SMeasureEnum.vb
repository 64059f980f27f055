' Converts a measurement type between its HWSCommon.MeasurementEnum value, its display name and
' its database code. The constructor fills data with the MeasureSelectType list. The name lookups,
' GetValueList and GetDbTextPairs all scan that list, while SetFromDB and ToDBString use the
' HWSCommon.MeasurementType hashtables instead.
Imports SearchObject
Public Class SMeasureEnum : Implements IEnumFormatter
	Private mvarMeaEnm As HWSCommon.MeasurementEnum

	Private data As New ArrayList

	Public Sub New()
		HWSCommon.MeasureSelectType.fillTypes(data)
	End Sub

	Public Property MeaEnm() As HWSCommon.MeasurementEnum
		Get
			Return mvarMeaEnm
		End Get
		Set(ByVal Value As HWSCommon.MeasurementEnum)
			mvarMeaEnm = Value
		End Set
	End Property

	Public Sub SetFromDB(ByVal dbString As String) Implements SearchObject.IEnumFormatter.SetFromDB
		Dim h As Hashtable = HWSCommon.MeasurementType.GetMeaEnumCode
		' The code is upper-cased before lookup, so only upper-case keys in the table can match.
		' An unknown code leaves the value unchanged.
		If h.Contains(UCase(dbString)) Then
			mvarMeaEnm = CType(h(UCase(dbString)), HWSCommon.MeasurementEnum)
		End If
	End Sub

	Public Sub SetFromString(ByVal dispString As String) Implements SearchObject.IEnumFormatter.SetFromString
		Dim mt As HWSCommon.MeasureSelectType
		' Names match ignoring case and surrounding spaces. The loop does not stop at a match, so
		' with duplicate names the last one wins, and no match leaves the value unchanged.
		For Each mt In data
			If Trim(UCase(mt.Name)) = Trim(UCase(dispString)) Then
				mvarMeaEnm = mt.Type
			End If
		Next
	End Sub

	Public Overrides Function ToString() As String
		Dim mt As HWSCommon.MeasureSelectType
		For Each mt In data
			If mt.Type = mvarMeaEnm Then
				Return mt.Name
			End If
		Next
		Return Nothing

	End Function

	Public Function GetValueList() As String() Implements SearchObject.IEnumFormatter.GetValueList
		Dim a As New ArrayList
		Dim mt As HWSCommon.MeasureSelectType
		For Each mt In data
			a.Add(mt.Name)
		Next
		' Names are sorted alphabetically for display, independent of their order in data.
		a.Sort()
		Return DirectCast(a.ToArray(GetType(System.String)), String())
	End Function

	Public Function ToDBString() As String Implements SearchObject.IEnumFormatter.ToDBString
		Dim h As Hashtable = HWSCommon.MeasurementType.GetGPCodes
		' Returns Nothing when the current value has no code in the table.
		If h.Contains(MeaEnm) Then
			Return CStr(h(MeaEnm))
		Else
			Return Nothing
		End If
	End Function

	Public Overloads Function ToString(ByVal dbString As String) As String Implements SearchObject.IEnumFormatter.ToString
		Dim mt As HWSCommon.MeasureSelectType
		For Each mt In data
			If UCase(Trim(mt.Code)) = UCase(Trim(dbString)) Then
				Return mt.Name
			End If
		Next
		Return Nothing
	End Function

	Public Function GetDbTextPairs() As Hashtable Implements SearchObject.IEnumFormatter.GetDbTextPairs
		Dim h As New Hashtable
		Dim mt As HWSCommon.MeasureSelectType
		For Each mt In data
			' Keys here are display names and values are codes, the reverse of the other
			' formatters. Hashtable.Add throws if two entries share a name.
			h.Add(mt.Name, mt.Code)
		Next
		Return h

	End Function
End Class
