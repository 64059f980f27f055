' Turns an age condition, given as a number of years, into a birth-date cutoff for the database,
' and turns a stored birth date back into an age for display. setCondFromStr must run first to
' fill mvarCond. ToDBString then subtracts that many whole years from today. getDbOperator
' supplies the matching reversed comparison, and ToString(dbString) goes the other way through
' DBToDate.
Imports SearchObject
Imports HWSCommon.DBFunction

Public Class Age : Implements ICalculatedFieldFormatter
	''' <summary>
	''' Holds the number of years as text and stays empty until setCondFromStr is called.
	''' </summary>
	Private mvarCond As String = ""

	Public Function getDbOperator(ByVal op As SearchObject.[operator]) As String Implements SearchObject.ICalculatedFieldFormatter.getDbOperator
		' A later birth date is a younger patient, so the comparison of ages turns round on the date.
		Select Case op
			Case SearchObject.[operator].Equals
				Return "="
			Case SearchObject.[operator].LessThan
				Return ">"
			Case SearchObject.[operator].LessThanOrEquals
				Return ">="
			Case SearchObject.[operator].MoreThan
				Return "<"
			Case SearchObject.[operator].MoreThanOrEquals
				Return "<="
		End Select
	End Function

	Public Function GetDbTextPairs() As System.Collections.Hashtable Implements SearchObject.ICalculatedFieldFormatter.GetDbTextPairs

	End Function

	Public Function GetFieldName() As String Implements SearchObject.ICalculatedFieldFormatter.GetFieldName
		Return "PATIENTAGE"
	End Function

	Public Function GetValueList() As String() Implements SearchObject.ICalculatedFieldFormatter.GetValueList

	End Function

	Public Function setCondFromStr(ByVal str As String) As String Implements SearchObject.ICalculatedFieldFormatter.setCondFromStr
		' Val reads only the leading number, so "abc" gives 0 and "-5" is raised to 0. The value
		' is kept as text, so "42.5" stays "42.5".
		mvarCond = CStr(Math.Max(Val(str), 0))
	End Function

	Public Sub SetFromDB(ByVal dbString As String) Implements SearchObject.ICalculatedFieldFormatter.SetFromDB
		'nothing
	End Sub

	Public Sub SetFromString(ByVal dispString As String) Implements SearchObject.ICalculatedFieldFormatter.SetFromString
	End Sub

	Public Function ToDBString() As String Implements SearchObject.ICalculatedFieldFormatter.ToDBString
		' Example: with mvarCond "30" the result is today's month and day thirty years back. An
		' empty mvarCond gives 0 and so today's date. The escaped slash keeps "/" as the separator
		' whatever the culture.
		Return DateAdd(DateInterval.Year, -1 * Val(mvarCond), Today).ToString("yyyy\/MM\/dd")

	End Function

	Public Overloads Function ToString() As String
		Return mvarCond
	End Function

	Public Overloads Function ToString(ByVal dbString As String) As String Implements SearchObject.ICalculatedFieldFormatter.ToString
		Dim dd As Date = DBToDate(dbString)
		' A default (Nothing) date from DBToDate displays as an empty string instead of an age.
		If dd <> Nothing Then
			' Full years, counted as the letters' age field counts them (one less before the birthday).
			Return AgeFieldMerger.GetAge(dd, Today)
		Else
			Return ""
		End If
	End Function

End Class
