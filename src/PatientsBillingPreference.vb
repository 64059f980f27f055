' Holds whether a patient is billed directly or through the family head, and converts it to the
' database codes "S" and "F" and to display text. SetFromDB reads a code back case-insensitively.
' UnKnown, the default after the parameterless constructor, maps to Nothing in the database and to
' an empty display string.
Option Strict On
Public Class PatientsBillingPreference
	Private Const DBSELF = "S"
	Private Const DBFAMILYHEAD = "F"
	Private mvarPatBillingPreference As Enumerations.PatBillingPreference
	Public Sub New()
	End Sub
	Public Sub New(ByVal bp As Enumerations.PatBillingPreference)
		mvarPatBillingPreference = bp
    End Sub
	Public Overrides Function ToString() As String
		Select Case PatBillingPreference
			Case Enumerations.PatBillingPreference.FamilyHead
				Return "Family Head"
			Case Enumerations.PatBillingPreference.Self
				Return "Self"
			Case Enumerations.PatBillingPreference.UnKnown
				Return ""
		End Select
	End Function
	Public Function GetToDB() As String
		Select Case PatBillingPreference
			Case Enumerations.PatBillingPreference.FamilyHead
				Return DBFAMILYHEAD
			Case Enumerations.PatBillingPreference.Self
				Return DBSELF
			Case Enumerations.PatBillingPreference.UnKnown
				Return Nothing
		End Select
	End Function
	Public Property PatBillingPreference() As Enumerations.PatBillingPreference
		Get
			Return mvarPatBillingPreference
		End Get
		Set(ByVal Value As Enumerations.PatBillingPreference)
			mvarPatBillingPreference = Value
		End Set
	End Property

	Public Sub SetFromDB(ByVal s As String)
		If StrComp(s, DBSELF, CompareMethod.Text) = 0 Then
			PatBillingPreference = Enumerations.PatBillingPreference.Self
		ElseIf StrComp(s, DBFAMILYHEAD, CompareMethod.Text) = 0 Then
			PatBillingPreference = Enumerations.PatBillingPreference.FamilyHead
		Else
			' Unmatched codes, including null or empty, reset to UnKnown instead of keeping the
			' old preference.
			PatBillingPreference = Enumerations.PatBillingPreference.UnKnown
		End If
    End Sub
End Class
