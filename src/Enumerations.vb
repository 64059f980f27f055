' Groups the enums shared by the billing and formatter classes as nested types. Members without
' explicit values number from 0, so UnKnown or Unknown is the default value where it comes first.
Option Strict On
Public Class Enumerations
	Public Enum FormOperations
		Neo
		Update
		Display
		Cancel
		WriteOff
	End Enum
	Public Enum ICMPType
		EchoReply = 0
		Unreachable = 3
		[Echo] = 8
	End Enum
	Public Enum AppointmentErrors
		UnKnown
		BILLED
		OLD_DAY
		OLD_MIN
	End Enum
	Public Enum PatBillingPreference
		UnKnown
		Self
		FamilyHead
	End Enum

	Public Enum PayAction
		Neo
		View
		Update
		''' <summary>
		''' Set to 4 explicitly, so no PayAction member has the value 3.
		''' </summary>
		WriteOff = 4
	End Enum

	Public Enum BillStatus
		UnKnown
		NotPaid
		PartlyPaid
		FullyPaid
	End Enum

	Public Enum BillPrintAction
		Design
		Print
	End Enum

	Public Enum ReportFormType
		Bill
		Payment
	End Enum

	Public Enum DocBillingPreference
		UnKnown
		Self
		Practice
	End Enum

	Public Enum ESex
		Unknown
		Male
		Female
		Indeterminate
		NotProvided
	End Enum
	Public Enum QueryType
		Saved
		[Shared]
	End Enum
	Public Enum EscriptTokenDesc
		None
		Email
		EmailOther
		SMS
		SMSOther
	End Enum
End Class
