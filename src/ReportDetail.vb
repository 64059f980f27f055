' Holds the settings of one report: which sections it includes, packed as bit flags into two
' integers, who created it, the email list and how often it recurs. Shared helpers convert between
' the flag integers, arrays of flag values, display labels and tooltip text, so a settings screen
' can show labels and turn the user's choices back into bits. Most property setters raise IsDirty
' only when the value actually changes, so a caller can tell whether the object needs saving and
' clear the flag afterwards. When a recurrence is set, GetAutoDateRange works out the date span a
' run should cover from the current clock.
Option Strict On
Option Explicit On
Imports OBMELIAGateway.BCTypes
Imports System.ComponentModel
Imports System.Collections.Specialized

Public Class ReportDetail
    ''' <summary>
    ''' Shared by every instance, and not ReadOnly, so assigning it anywhere changes it for all
    ''' reports.
    ''' </summary>
    Public Shared REPORT_PREFIX As String = "R_"

    Private _id As Int32
    Private _rptname As String ' These are set by the User and are unique for each doctor'
    Private _doccode As String
    Private _staffcode, _emailids As String
    Private _staffid As Int32
    Private _isshared As Boolean
    Private _createdate As DateTime
    Private _autoEmail As Boolean

    Private _subSections As ReportSubSections
    Private _pracsummary As PracticeSummary
    ''' <summary>
    ''' Raw bit pattern of ReportSubSections flags; this integer, not an enum field, is what
    ''' SubSectionsInt reads and writes and what SubSectionsEnum casts.
    ''' </summary>
    Private _subSectionsint As Int32
    ''' <summary>
    ''' Raw bit pattern of PracticeSummary flags, read back as an enum through PracticeSummaryEnum.
    ''' </summary>
    Private _pracsummaryint As Int32

    ''' <summary>
    ''' Selects the branch in GetAutoDateRange; a pattern with no branch there yields two
    ''' DateTime.MinValue entries.
    ''' </summary>
    Private _frequency As TaskRecurrence.TaskRecurrencePattern
    ''' <summary>
    ''' Left at DateTime.MinValue until assigned, and RequiresTask treats that value as "no start
    ''' date".
    ''' </summary>
    Private _strtdate As DateTime
    Private _isdirty As Boolean
    Private _taskid As Int32
    Private _tsk As Task

    ''' <summary>
    ''' Every member except None is a distinct single bit, so any mix can be OR-ed into one Int32
    ''' and split again by GetReportSubSections. Value 1 is not assigned, and the highest member,
    ''' 536870912, is bit 29.
    ''' </summary>
    <Flags()> _
    Public Enum ReportSubSections As Int32
        None = 0
        Bill_Define_New = 2 ' Show Bill By Bill Create date'
        Bill_Define_ModCancel = 4
        Bill_Define_AdjMfees = 8
        Bill_Define_AdjGST = 16
        ''' <summary>
        ''' Hex literals for bits 24 and 25 (16777216 and 33554432), above every bill, payment and
        ''' ancillary flag listed before them.
        ''' </summary>
        Bill_Define_BillDate = &H1000000
        Bill_Define_ServiceDate = &H2000000

        '64,128, is for Bill Reporting'
        Bill_Reporting_SummaryByDoc = 64
        Bill_Reporting_CompleteList = 128

        '256,512,1024 is for Pmt'
        Pay_Define_ByBill = 256
        Pay_Define_ByTransactionDate = 512
        Pay_Define_ByRcvdDate = 1024

        '2048,4096,8192,16384 is for Pay Reporting'
        Pay_Reporting_SummaryByDoc = 2048
        Pay_Reporting_SummaryByBanking = 4096
        Pay_Reporting_BankingList = 8192
        Pay_Reporting_CompleteList = 16384
        Pay_Reporting_MedicareList = 2097152

        '32768,65536,131072,262144,524288,1048576 for Ancillary'
        Ancillary_DebtorsAgeingSummary = 32768
        Ancillary_DebtorsBillList = 65536
        Ancillary_DebtorsAccountSummary = 131072
        Ancillary_DebtorsAccountList = 262144
        ProviderAgreements = 524288
        Ancillary_ThruputByDoc = 1048576
        Ancillary_ServiceAnalysisByDoc = 4194304
        Ancillary_PIPServiceAnalysisByDoc = 8388608
        Ancillary_NurseServiceAnalysisByDoc = 67108864   ' 67108864

        Ancillary_PIPServiceAnalysis = 134217728
        Ancillary_ServiceAnalysis = 268435456
        Ancillary_NurseServiceAnalysis = 536870912

    End Enum


    ''' <summary>
    ''' Single-bit flags as well; values 1, 4, 4096, 8192, 16384 and 32768 have no member, which
    ''' matters to GetReportPracticeSummary because it can only subtract values that exist here.
    ''' </summary>
    <Flags()> _
    Public Enum PracticeSummary As Int32
        None = 0
        ShowDuration = 2
        ShowApptSeen = 8
        ShowAppCancelled = 16     ' ACL
        ShowAppDNA = 32           ' DNA
        ShowApptNextDat = 64      ' No: of Next Day Appointments 
        ShowApptRecalls = 128     ' No: of Recalls Today
        ShowNewRecalls = 256      ' No: of New Recalls
        ShowChildrenSeen = 512    ' No: of Children Seen
        ShowMalesSeen = 1024
        ShowFemalesSeen = 2048
        ShowAboriginalSeen = 65536 ' No: of Aboriginal Seen

        ShowPathologyTests = 131072
        ShowRadiologyTests = 262144
    End Enum

    ''' <summary>
    ''' Splits a flag integer into its members by greedy subtraction from the largest value down.
    ''' Because each member is a distinct power of two, this picks exactly the set bits. For the
    ''' constructor's default 16777758 it takes 16777216 (Bill_Define_BillDate), leaving 542, then
    ''' 512, leaving 30, then 16, 8, 4 and 2, so the array is in descending value order. The same
    ''' members are also returned through dic, keyed by the flag itself. comp of 0 or below skips
    ''' the loop and gives an empty array and an empty dictionary.
    ''' </summary>
    Public Shared Function GetReportSubSections(ByVal comp As Int32, ByRef dic As HybridDictionary) As ReportSubSections()
        Dim i As Int32
        ' Enum.GetValues returns members sorted by value, and all values here are non-negative, so
        ' the last index holds the largest flag and the walk starts there.
        Dim vals() As ReportSubSections = CType([Enum].GetValues(GetType(ReportSubSections)), ReportSubSections())
        Dim cnt As Int32 = vals.Length - 1
        ' Sized for the worst case of every member being picked; trimmed to the real count once
        ' the loop ends.
        Dim rets(vals.Length - 1) As ReportSubSections
        Dim dct As New HybridDictionary
        While (comp > 0)
            Dim n As Int32 = CInt(vals(cnt))
            If comp >= n Then
                rets(i) = vals(cnt)
                ' Parsing the number string gives back the same enum value, so key and value in
                ' the dictionary are equal. Each member is visited once, so Add never meets a
                ' duplicate key.
                dct.Add([Enum].Parse(GetType(ReportSubSections), CStr(n)), vals(cnt))
                i += 1
                comp -= n
            End If
            cnt -= 1
        End While
        ' With i at 0 this becomes an array with no elements rather than Nothing, so callers can
        ' always take Length.
        ReDim Preserve rets(i - 1)
        dic = dct
        Return rets
    End Function

    ''' <summary>
    ''' Same greedy split as GetReportSubSections, applied to PracticeSummary. For 65560 it takes
    ''' 65536 (ShowAboriginalSeen), then 16 (ShowAppCancelled), then 8 (ShowApptSeen), and returns
    ''' them in that order, with the same members in dic.
    ''' </summary>
    Public Shared Function GetReportPracticeSummary(ByVal comp As Int32, ByRef dic As HybridDictionary) As ReportDetail.PracticeSummary()
        Dim i As Int32
        Dim vals() As PracticeSummary = CType([Enum].GetValues(GetType(PracticeSummary)), PracticeSummary())
        Dim cnt As Int32 = vals.Length - 1
        Dim rets(vals.Length - 1) As PracticeSummary
        Dim dct As New HybridDictionary
        While (comp > 0)
            Dim n As Int32 = CInt(vals(cnt))
            If comp >= n Then
                rets(i) = vals(cnt)
                dct.Add([Enum].Parse(GetType(PracticeSummary), CStr(n)), vals(cnt))
                i += 1
                comp -= n
            End If
            cnt -= 1
        End While
        ReDim Preserve rets(i - 1)
        dic = dct
        Return rets
    End Function

    ''' <summary>
    ''' Plain holder; unlike most setters here it does not touch IsDirty.
    ''' </summary>
    Public Property Tsk() As Task
        Get
            Return _tsk
        End Get
        Set(ByVal value As Task)
            _tsk = value
        End Set
    End Property

    ''' <summary>
    ''' Changing the task link counts as an unsaved change, while assigning the same value again
    ''' does not.
    ''' </summary>
    Public Property TaskID() As Int32
        Get
            Return _taskid
        End Get
        Set(ByVal value As Int32)
            If _taskid <> value Then
                _taskid = value
                IsDirty = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' True only when a start date has been given and at least one email address is stored; both
    ''' conditions must hold.
    ''' </summary>
    Public ReadOnly Property RequiresTask() As Boolean
        Get
            Return StartDate > DateTime.MinValue AndAlso HasEmail
        End Get
    End Property
    Public Property StartDate() As DateTime
        Get
            Return _strtdate
        End Get
        Set(ByVal value As DateTime)
            If _strtdate <> value Then
                _strtdate = value
                IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turns a single flag into the label shown to users. None, a combination of several flags, or
    ''' any value with no Case falls out of the Select and returns Nothing, not an empty string.
    ''' </summary>
    Public Shared ReadOnly Property GetSubSectionsDisplayName(ByVal e As ReportSubSections) As String
        Get
            Select Case e
                Case ReportSubSections.Ancillary_DebtorsAccountList
                    Return "Debtors Accounts List"
                Case ReportSubSections.Ancillary_DebtorsAccountSummary
                    Return "Debtors Accounts Summary"
                Case ReportSubSections.Ancillary_DebtorsAgeingSummary
                    Return "Debtors Ageing Summary"
                Case ReportSubSections.Ancillary_DebtorsBillList
                    Return "Debtors Bill List"
                Case ReportSubSections.ProviderAgreements
                    Return "Provider Financial Agreements"
                Case ReportSubSections.Bill_Define_AdjGST
                    Return "Include: GST"
                Case ReportSubSections.Bill_Define_AdjMfees
                    Return "Include: Management Fees"
                Case ReportSubSections.Bill_Define_New
                    Return "New Bills"
                Case ReportSubSections.Bill_Reporting_CompleteList
                    Return "Bill List"
                Case ReportSubSections.Bill_Reporting_SummaryByDoc
                    Return "Bill Summary"
                Case ReportSubSections.Bill_Define_ModCancel
                    Return "Include: Modified, Cancelled, Medicare Rejected & Resubmitted Bills"
                Case ReportSubSections.Pay_Reporting_BankingList
                    Return "Banking List"
                Case ReportSubSections.Pay_Reporting_CompleteList
                    Return "Payment List"
                Case ReportSubSections.Pay_Reporting_MedicareList
                    Return "Medicare List"
                Case ReportSubSections.Pay_Reporting_SummaryByBanking
                    Return "Banking Summary"
                Case ReportSubSections.Pay_Reporting_SummaryByDoc
                    Return "Payment Summary"
                Case ReportSubSections.Pay_Define_ByBill
                    Return "Show Payments ONLY for the included Bills"
                Case ReportSubSections.Pay_Define_ByTransactionDate
                    Return "Show ALL Payments for the given dates"
                Case ReportSubSections.Pay_Define_ByRcvdDate
                    Return "Show ALL Payments for the Receipt date range"
                Case ReportSubSections.Ancillary_ServiceAnalysis
                    Return "Service Analysis for ALL Items"
                Case ReportSubSections.Ancillary_PIPServiceAnalysis
                    Return "Service Analysis for PIP Items"
                Case ReportSubSections.Ancillary_NurseServiceAnalysis
                    Return "Service Analysis for Nurse Items"
                Case ReportSubSections.Ancillary_ServiceAnalysisByDoc
                    Return "Service Analysis for ALL Items by Provider"
                Case ReportSubSections.Ancillary_PIPServiceAnalysisByDoc
                    Return "Service Analysis for PIP Items by Provider"
                Case ReportSubSections.Ancillary_NurseServiceAnalysisByDoc
                    Return "Service Analysis for Nurse Items by Provider"
                Case ReportSubSections.Bill_Define_BillDate
                    Return "Show Bills By Billing Date"
                Case ReportSubSections.Bill_Define_ServiceDate
                    Return "Show Bills By Date of Service"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Label for a single PracticeSummary flag; None or a combined value returns Nothing.
    ''' </summary>
    Public Shared ReadOnly Property GetPracSummaryDisplayName(ByVal e As PracticeSummary) As String
        Get
            Select Case e
                Case PracticeSummary.ShowAboriginalSeen
                    Return "No: of Aboriginal of Torres Strait Islander"
                Case PracticeSummary.ShowAppCancelled
                    Return "No: of Appointments Cancelled"
                Case PracticeSummary.ShowAppDNA
                    Return "No: of Appointments which 'Did Not Arrive'"
                Case PracticeSummary.ShowApptNextDat
                    Return "No: of Next Day Appointments"
                Case PracticeSummary.ShowApptSeen
                    Return "No: of Appointsments seen"
                Case PracticeSummary.ShowChildrenSeen
                    Return "No: of Children Seen"
                Case PracticeSummary.ShowDuration
                    Return "No: of Hours Worked"
                Case PracticeSummary.ShowFemalesSeen
                    Return "No: of Female Patients"
                Case PracticeSummary.ShowMalesSeen
                    Return "No: of Male Patients"
                Case PracticeSummary.ShowApptRecalls
                    Return "No: of Recalls Today"
                Case PracticeSummary.ShowNewRecalls
                    Return "No: of New Recalls"
                Case PracticeSummary.ShowPathologyTests
                    Return "No: of Pathology Tests"
                Case PracticeSummary.ShowRadiologyTests
                    Return "No: of Radiology Tests"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Looks up help text by the label strings produced by GetSubSectionsDisplayName, so a label
    ''' change there must be repeated here. Unknown labels give "" rather than Nothing.
    ''' </summary>
    Public Shared ReadOnly Property GetTip(ByVal nm As String) As String
        Get
            ' Both sides are upper-cased, so the match ignores letter case but still needs the
            ' exact spacing and punctuation.
            Select Case UCase(nm)
                Case UCase("Medicare List")
                    Return "List of all Medicare Payments received by Batch."
                Case UCase("Debtors Accounts List")
                    Return "List of all account names along with total dues."
                Case UCase("Debtors Accounts Summary")
                    Return "Total of dues categorized by Bill Types i.e. Private, Agency, WorkCover, Medicare etc."
                Case UCase("Debtors Ageing Summary")
                    Return "Total of dues categorized by Bill Age i.e. Current, 30Days, 60Days, 90Days."
                Case UCase("Debtors Bill List")
                    Return "List of All Bills not fully paid showing outstanding duration in days. "
                Case UCase("Revenue Sharing By Provider")
                    Return "."
                Case UCase("Throughput By Provider")
                    Return "."
                Case UCase("Include: GST")
                    Return "Mandatory Inclusion. Deducts GST from Bill Total to show actual money earned."
                Case UCase("Include: Management Fees")
                    Return "Deducts Management Fees from Bill Total."
                Case UCase("New Bills")
                    Return "Mandatory Inclusion: Total of New Bills created"
                Case UCase("Bill List")
                    Return "Complete list of all patient Bills with the item # details"
                Case UCase("Bill Summary")
                    Return "Total of All Bills By Provider categorized by Bill Types i.e. Private, Agency, WorkCover, Medicare etc."
                Case UCase("Include: Modified, Cancelled, Medicare Rejected & Resubmitted Bills")
                    Return "STRONGLY RECOMMENDED TO KEEP IT CHECKED ON: This will show all adjustments made to DEBTORS. It will ensure that past DEBTORS reports do not change based on billing changes made at a later date."
                Case UCase("Banking List")
                    Return "List of all Banking Entries with details."
                Case UCase("Payment List")
                    Return "List of all Payments with details."
                Case UCase("Banking Summary")
                    Return "Total of All Payment Received categorized by mode of Payment i.e. Cash, EFTPOS, Cheque etc."
                Case UCase("Payment Summary")
                    Return "Total of All Payments By Provider categorized by Bill Types i.e. Private, Agency, WorkCover, Medicare etc."
                Case UCase("Show Payments ONLY for the included Bills")
                    Return "Show only the Payments for the Bills in the given date range. Ignore payments made for Bills created outside the given date range."
                Case UCase("Show ALL Payments for the given dates")
                    Return "Show ALL payments in the given date range. This will include payments of Bills outside the date range."
                Case UCase("Show ALL Payments for the Receipt date range")
                    Return "Show Payments received during the given date range. This is relevant only for Medicare payments as date of issue and date of receipt will vary. This report is based on the date of issue."
                Case UCase("Show Bills By Billing Date")
                    Return "Show ALL Bills by the Bill-Date . Bill Date cannot be edited by any user. It is the date on which the bill was created in OBMELIA"
                Case UCase("Service Analysis for ALL Items by Provider")
                    Return "Groups Service items usage by Provider"
                Case UCase("Service Analysis for PIP Items by Provider")
                    Return "Groups PIP Service items usage by Provider"
                Case UCase("Service Analysis for Nurse Items by Provider")
                    Return "Groups Nurse Service items usage by Provider"
                Case UCase("Provider Financial Agreements")
                    Return "Shows the basis of financial allocation made by the Practice towards each Provider"
                Case UCase("Service Analysis for ALL Items")
                    Return "Breakup of Service Item's Usage, Amount"
                Case UCase("Service Analysis for PIP Items")
                    Return "Breakup of PIP Service Item's Usage, Amount"
                Case UCase("Service Analysis for Nurse Items")
                    Return "Breakup of Nurse Service Item's Usage, Amount"
                Case UCase("Show Bills By Date of Service")
                    Return "Show ALL Bills by the Date of Service. Date Of Service can be edited by the user when creating a Bill. "
            End Select
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Reverse of GetSubSectionsDisplayName: maps a label, compared case-insensitively, back to its
    ''' flag; unknown text gives None, which adds no bit when OR-ed.
    ''' </summary>
    Public Shared ReadOnly Property GetSubSectionsEnum(ByVal nm As String) As ReportSubSections
        Get
            Select Case UCase(nm)
                Case UCase("Debtors Accounts List")
                    Return ReportSubSections.Ancillary_DebtorsAccountList
                Case UCase("Debtors Accounts Summary")
                    Return ReportSubSections.Ancillary_DebtorsAccountSummary
                Case UCase("Debtors Ageing Summary")
                    Return ReportSubSections.Ancillary_DebtorsAgeingSummary
                Case UCase("Debtors Bill List")
                    Return ReportSubSections.Ancillary_DebtorsBillList
                Case UCase("Provider Financial Agreements")
                    Return ReportSubSections.ProviderAgreements
                Case UCase("Include: GST")
                    Return ReportSubSections.Bill_Define_AdjGST
                Case UCase("Include: Management Fees")
                    Return ReportSubSections.Bill_Define_AdjMfees
                Case UCase("New Bills")
                    Return ReportSubSections.Bill_Define_New
                Case UCase("Bill List")
                    Return ReportSubSections.Bill_Reporting_CompleteList
                Case UCase("Bill Summary")
                    Return ReportSubSections.Bill_Reporting_SummaryByDoc
                Case UCase("Include: Modified, Cancelled, Medicare Rejected & Resubmitted Bills")
                    Return ReportSubSections.Bill_Define_ModCancel
                Case UCase("Banking List")
                    Return ReportSubSections.Pay_Reporting_BankingList
                Case UCase("Payment List")
                    Return ReportSubSections.Pay_Reporting_CompleteList
                Case UCase("Medicare List")
                    Return ReportSubSections.Pay_Reporting_MedicareList
                Case UCase("Banking Summary")
                    Return ReportSubSections.Pay_Reporting_SummaryByBanking
                Case UCase("Payment Summary")
                    Return ReportSubSections.Pay_Reporting_SummaryByDoc
                Case UCase("Show Payments ONLY for the included Bills")
                    Return ReportSubSections.Pay_Define_ByBill
                Case UCase("Show ALL Payments for the given dates")
                    Return ReportSubSections.Pay_Define_ByTransactionDate
                Case UCase("Show ALL Payments for the Receipt date range")
                    Return ReportSubSections.Pay_Define_ByRcvdDate
                Case UCase("Service Analysis for ALL Items by Provider")
                    Return ReportSubSections.Ancillary_ServiceAnalysisByDoc
                Case UCase("Service Analysis for PIP Items by Provider")
                    Return ReportSubSections.Ancillary_PIPServiceAnalysisByDoc
                Case UCase("Service Analysis for Nurse Items by Provider")
                    Return ReportSubSections.Ancillary_NurseServiceAnalysisByDoc
                Case UCase("Provider Financial Agreements")
                    Return ReportSubSections.ProviderAgreements
                Case UCase("Service Analysis for ALL Items")
                    Return ReportSubSections.Ancillary_ServiceAnalysis
                Case UCase("Service Analysis for PIP Items")
                    Return ReportSubSections.Ancillary_PIPServiceAnalysis
                Case UCase("Service Analysis for Nurse Items")
                    Return ReportSubSections.Ancillary_NurseServiceAnalysis
                Case UCase("Show Bills By Billing Date")
                    Return ReportSubSections.Bill_Define_BillDate
                Case UCase("Show Bills By Date of Service")
                    Return ReportSubSections.Bill_Define_ServiceDate
                Case Else
                    Return ReportSubSections.None
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Typed as ReportSubSections, yet each branch returns the member whose number equals the
    ''' matching PracticeSummary flag. For example, "No: of Hours Worked" gives Bill_Define_New,
    ''' which is 2, the value of ShowDuration. Callers must therefore use the integer, not the
    ''' member name.
    ''' </summary>
    Public Shared ReadOnly Property GetPracticeSummaryEnum(ByVal nm As String) As ReportSubSections
        Get
            Select Case UCase(nm)
                Case UCase("No: of Aboriginal of Torres Strait Islander")
                    Return ReportSubSections.Ancillary_DebtorsBillList
                Case UCase("No: of Appointments Cancelled")
                    Return ReportSubSections.Bill_Define_AdjGST
                Case UCase("No: of Appointments which 'Did Not Arrive'")
                    Return CType(PracticeSummary.ShowAppDNA, ReportSubSections)
                Case UCase("No: of Next Day Appointments")
                    Return ReportSubSections.Bill_Reporting_SummaryByDoc
                Case UCase("No: of Appointsments seen")
                    Return ReportSubSections.Bill_Define_AdjMfees
                Case UCase("No: of Children Seen")
                    Return ReportSubSections.Pay_Define_ByTransactionDate
                Case UCase("No: of Hours Worked")
                    Return ReportSubSections.Bill_Define_New
                Case UCase("No: of Female Patients")
                    Return ReportSubSections.Pay_Reporting_SummaryByDoc
                Case UCase("No: of Male Patients")
                    Return ReportSubSections.Pay_Define_ByRcvdDate
                Case UCase("No: of Recalls Today")
                    Return ReportSubSections.Bill_Reporting_CompleteList
                Case UCase("No: of New Recalls")
                    Return ReportSubSections.Pay_Define_ByBill
                Case UCase("No: of Pathology Tests")
                    Return ReportSubSections.Ancillary_DebtorsAccountSummary
                Case UCase("No: of Radiology Tests")
                    Return ReportSubSections.Ancillary_DebtorsAccountList
                Case Else
                    Return ReportSubSections.None
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty and Nothing both count as no email, since the Nothing test runs before Length is read.
    ''' </summary>
    Public ReadOnly Property HasEmail() As Boolean
        Get
            Try
                Return AutoEmailids IsNot Nothing AndAlso AutoEmailids.Length > 0
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Splits the stored list on semicolons with no trimming, so "a;b;" gives three entries, the
    ''' last one empty. When no list is stored, the Split call throws and the catch returns Nothing.
    ''' </summary>
    Public ReadOnly Property Emails() As String()
        Get
            Try
                Return AutoEmailids.Split(CChar(";"))
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' A record counts as new while its ID is zero or negative, which is the case right after the
    ''' constructor runs.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return ID <= 0
        End Get
    End Property

    ''' <summary>
    ''' Setting the ID never raises IsDirty, so it can be filled in after a save without the object
    ''' looking changed again.
    ''' </summary>
    Public Property ID() As Int32
        Get
            Return _id
        End Get
        Set(ByVal value As Int32)
            _id = value
        End Set
    End Property
    Public Property RptName() As String
        Get
            Return _rptname
        End Get
        Set(ByVal value As String)
            ' Visual Basic's string <> treats Nothing and "" as equal, so replacing one with the
            ' other does not raise IsDirty. The other string setters below behave the same way.
            If _rptname <> value Then
                _rptname = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property DocCode() As String
        Get
            Return _doccode
        End Get
        Set(ByVal value As String)
            If _doccode <> value Then
                _doccode = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property StaffCode() As String
        Get
            Return _staffcode
        End Get
        Set(ByVal value As String)
            If _staffcode <> value Then
                _staffcode = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property StaffID() As Int32
        Get
            Return _staffid
        End Get
        Set(ByVal value As Int32)
            If _staffid <> value Then
                _staffid = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property CreateDate() As DateTime
        Get
            Return _createdate
        End Get
        Set(ByVal value As DateTime)
            If _createdate <> value Then
                _createdate = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property IsAutoEmail() As Boolean
        Get
            Return _autoEmail
        End Get
        Set(ByVal value As Boolean)
            If _autoEmail <> value Then
                _autoEmail = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property IsShared() As Boolean
        Get
            Return _isshared
        End Get
        Set(ByVal value As Boolean)
            If _isshared <> value Then
                _isshared = value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property AutoEmailids() As String
        Get
            Return _emailids
        End Get
        Set(ByVal value As String)
            If _emailids <> value Then
                _emailids = value
                IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised by the change-checking setters and only ever cleared through this setter. An object
    ''' fresh from the constructor is already dirty, because the constructor assigns through those
    ''' setters.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property

    Public Property Frequency() As TaskRecurrence.TaskRecurrencePattern
        Get
            Return _frequency
        End Get
        Set(ByVal value As TaskRecurrence.TaskRecurrencePattern)
            If _frequency <> value Then
                _frequency = value
                IsDirty = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning a new bit pattern here is the only way the selected sections change;
    ''' SubSectionsEnum is a read-only view of it.
    ''' </summary>
    Public Property SubSectionsInt() As Int32
        Get
            Return _subSectionsint
        End Get
        Set(ByVal value As Int32)
            If _subSectionsint <> value Then
                _subSectionsint = value
                IsDirty = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' A direct cast, so bits without a member survive and will not match any single Case in
    ''' GetSubSectionsDisplayName.
    ''' </summary>
    Public ReadOnly Property SubSectionsEnum() As ReportDetail.ReportSubSections
        Get
            Return CType(_subSectionsint, ReportSubSections)
        End Get
    End Property

    Public Property PracSummaryInt() As Int32
        Get
            Return _pracsummaryint
        End Get
        Set(ByVal value As Int32)
            If _pracsummaryint <> value Then
                _pracsummaryint = value
                IsDirty = True
            End If
        End Set
    End Property
    Public ReadOnly Property PracticeSummaryEnum() As ReportDetail.PracticeSummary
        Get
            Return CType(_pracsummaryint, PracticeSummary)
        End Get
    End Property

    ''' <summary>
    ''' Returns "Created By" with StaffCode and the creation date. A StaffCode of Nothing prints as
    ''' empty text through String.Format.
    ''' </summary>
    Public ReadOnly Property HeaderInfo() As String
        Get
            Try
                ' The escaped slashes are written literally instead of being replaced by the
                ' culture's date separator, so the day/month/year form stays the same on every
                ' locale.
                Return String.Format("Created By {0} on {1}", StaffCode, CreateDate.ToString("dd\/MM\/yyyy"))
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Builds a two-item array, start then end, both at midnight because they come from Today. Up
    ''' to 08:59 the end date is yesterday; from 09:00 on it is today. For Weekly at 07:30 the range
    ''' is yesterday minus six days to yesterday, and at 10:00 it is six days before today to today.
    ''' </summary>
    Public Function GetAutoDateRange() As DateTime()
        Dim dts(1) As DateTime
        Dim i As Int32
        ' Hour is still 8 until 09:00, so the cutoff covers the whole 08:xx hour.
        If Now.Hour <= 8 Then
            i = -1
        End If
        Select Case Me.Frequency
            Case TaskRecurrence.TaskRecurrencePattern.Daily
                If Now.Hour <= 8 Then i = -1
                ' Daily covers a single day, so start and end are the same date.
                dts(0) = Today.AddDays(i)
                dts(1) = Today.AddDays(i)
            Case TaskRecurrence.TaskRecurrencePattern.Fortnightly
                ' Start is 13 days before the end, giving 14 days inclusive; at 10:00 that is
                ' today minus 13 to today.
                dts(0) = Today.AddDays((i - 13))
                dts(1) = Today.AddDays(i)
            Case TaskRecurrence.TaskRecurrencePattern.Weekly
                dts = GetPreviousWeek(Today.AddDays(i))
            Case TaskRecurrence.TaskRecurrencePattern.Monthly
                dts = GetPreviousMonth(Today.AddDays(i))
            Case TaskRecurrence.TaskRecurrencePattern.Yearly
                dts = GetPreviousYear(Today.AddDays(i))
        End Select
        Return dts
    End Function
    ''' <summary>
    ''' Seven days inclusive, ending on dt.
    ''' </summary>
    Private Function GetPreviousWeek(ByVal dt As DateTime) As DateTime()
        Dim dtRet(1) As DateTime
        dtRet(0) = dt.AddDays(-6)
        dtRet(1) = dt
        Return dtRet
    End Function
    ''' <summary>
    ''' Goes back by about one month, using the average length of dt's month and the month before.
    ''' If dt's month has 31 days and the previous has 30, (31 + 30) \ 2 = 30, minus 1 gives 29, so
    ''' the range runs from dt minus 29 days to dt, 30 days inclusive. After a 28-day month, (31 +
    ''' 28) \ 2 = 29 and the span is 29 days.
    ''' </summary>
    Private Function GetPreviousMonth(ByVal dt As DateTime) As DateTime()
        Dim dtRet(1) As DateTime
        dtRet(1) = dt
        Dim days, prevDays, avgdays As Int32
        Dim p As DateTime = dt.AddMonths(-1)
        ' Taking the year from the shifted date makes a January dt count December of the prior
        ' year.
        prevDays = Date.DaysInMonth(p.Year, dt.AddMonths(-1).Month)
        days = Date.DaysInMonth(dt.Year, dt.Month)
        avgdays = (days + prevDays) \ 2
        ' Subtracting one makes the span inclusive of both ends, so it lasts avgdays + 1 days in
        ' total.
        avgdays -= 1
        dtRet(0) = dt.AddDays(-avgdays)
        Return dtRet
    End Function
    ''' <summary>
    ''' Goes back 364 days, giving 365 days inclusive ending on dt; in a leap-year span the start
    ''' day is one calendar day later than a year before.
    ''' </summary>
    Private Function GetPreviousYear(ByVal dt As DateTime) As DateTime()
        Dim dtRet(1) As DateTime
        dtRet(0) = dt.AddDays(-364)
        dtRet(1) = dt
        Return dtRet
    End Function

    Public Sub New()
        ' Default selection, bits 2, 4, 8, 16, 512 and 16777216, totalling 16777758: new bills,
        ' modified and cancelled bills, management fees, GST, payments by transaction date and
        ' bills by billing date. It goes through the setter, so IsDirty becomes True.
        SubSectionsInt = CInt(ReportSubSections.Bill_Define_New) Or CInt(ReportSubSections.Bill_Define_ModCancel) Or CInt(ReportSubSections.Bill_Define_AdjMfees) _
                         Or CInt(ReportSubSections.Bill_Define_AdjGST) Or CInt(ReportSubSections.Pay_Define_ByTransactionDate) Or CInt(ReportSubSections.Bill_Define_BillDate)
        ' Also assigned through setters, which adds to the dirty state already set above.
        IsShared = True
        DocCode = "ALL"
        ' ID has not been assigned yet, so it is still 0 when passed to Task.GetTask.
        Tsk = Task.GetTask(Task.Type.System, ID, -1)
    End Sub
End Class
