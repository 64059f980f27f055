' Holds a bill's payment status and converts it to the one-letter database codes "F", "P" and "N"
' and to display text. SetFromDB reads a code back case-insensitively, so GetToDB and SetFromDB
' round-trip for the three known states. UnKnown writes Nothing to the database and shows as an
' empty string.
Option Strict On
Public Class BillPaidStatus
	Private Const DBPARTLYPAID = "P"
	Private Const DBFULLYPAID = "F"
	Private Const DBNOTPAID = "N"
	Private mvarBillStatus As Enumerations.BillStatus
	''' <summary>
	''' The parameterless constructor leaves the status at UnKnown, the enum's first member and so
	''' its default.
	''' </summary>
	Public Sub New()
	End Sub
	Public Sub New(ByVal billStatus As Enumerations.BillStatus)
		mvarBillStatus = billStatus
	End Sub

	Public Overrides Function ToString() As String
		Select Case BillStatus
			Case Enumerations.BillStatus.NotPaid
				Return "Not Paid"
			Case Enumerations.BillStatus.FullyPaid
				Return "Fully Paid"
			Case Enumerations.BillStatus.PartlyPaid
				Return "Partly Paid"
			Case Enumerations.BillStatus.UnKnown
				Return ""
		End Select
    End Function

	Public Function GetToDB() As String
		Select Case BillStatus
			Case Enumerations.BillStatus.FullyPaid
				Return DBFULLYPAID
			Case Enumerations.BillStatus.NotPaid
				Return DBNOTPAID
			Case Enumerations.BillStatus.PartlyPaid
				Return DBPARTLYPAID
			Case Enumerations.BillStatus.UnKnown
				Return Nothing
		End Select
    End Function
	Public Property BillStatus() As Enumerations.BillStatus
		Get
			Return mvarBillStatus
		End Get
		Set(ByVal Value As Enumerations.BillStatus)
			mvarBillStatus = Value
		End Set
	End Property

    Public Sub SetFromDB(ByVal s As String)
        If StrComp(s, DBFULLYPAID, CompareMethod.Text) = 0 Then
            BillStatus = Enumerations.BillStatus.FullyPaid
        ElseIf StrComp(s, DBPARTLYPAID, CompareMethod.Text) = 0 Then
            BillStatus = Enumerations.BillStatus.PartlyPaid
        ElseIf StrComp(s, DBNOTPAID, CompareMethod.Text) = 0 Then
            BillStatus = Enumerations.BillStatus.NotPaid
        Else
            ' Any other code, including null or empty, falls back to UnKnown rather than keeping
            ' the old status.
            BillStatus = Enumerations.BillStatus.UnKnown
        End If
	End Sub
End Class
