' Holds whether a doctor bills as self or through the practice, and converts it to the database
' codes "S" and "P" and to display text. SetFromDB reads a code back case-insensitively. UnKnown,
' the default after the parameterless constructor, maps to Nothing in the database and to an empty
' display string.
Option Strict On
Public Class DoctorsBillingPreference
	Private Const DBSELF = "S"
	Private Const DBPRACTICE = "P"
	Private mvarDocBillingPreference As Enumerations.DocBillingPreference
	Public Sub New()
	End Sub
	Public Sub New(ByVal bp As Enumerations.DocBillingPreference)
		mvarDocBillingPreference = bp
	End Sub
	Public Overrides Function ToString() As String
		Select Case DocBillingPreference
			Case Enumerations.DocBillingPreference.Practice
				Return "Practice"
			Case Enumerations.DocBillingPreference.Self
				Return "Self"
			Case Enumerations.DocBillingPreference.UnKnown
				Return ""
		End Select
	End Function
	Public Function GetDB() As String
		Select Case DocBillingPreference
			Case Enumerations.DocBillingPreference.Practice
				Return DBPRACTICE
			Case Enumerations.DocBillingPreference.Self
				Return DBSELF
			Case Enumerations.DocBillingPreference.UnKnown
				Return Nothing
		End Select
	End Function
	Public Property DocBillingPreference() As Enumerations.DocBillingPreference
		Get
			Return mvarDocBillingPreference
		End Get
		Set(ByVal Value As Enumerations.DocBillingPreference)
			mvarDocBillingPreference = Value
		End Set
	End Property

	Public Sub SetFromDB(ByVal s As String)
		If StrComp(s, DBSELF, CompareMethod.Text) = 0 Then
			DocBillingPreference = Enumerations.DocBillingPreference.Self
		ElseIf StrComp(s, DBPRACTICE, CompareMethod.Text) = 0 Then
			DocBillingPreference = Enumerations.DocBillingPreference.Practice
		Else
			' Unmatched codes, including null or empty, reset to UnKnown.
			DocBillingPreference = Enumerations.DocBillingPreference.UnKnown
		End If
	End Sub
End Class
