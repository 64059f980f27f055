''' <summary>
''' Models a task's detail and its recurrence rule as in-memory objects with dirty tracking, plus a
''' flat record that maps a rule to and from database-style fields. TaskRecurrence holds the
''' schedule and owns at most one settings object per pattern (Daily, Weekly, Fortnightly, Monthly,
''' Yearly). DBTaskRecurrence creates only the object that matches the pattern and packs its
''' settings into the generic TASK_PAT_PAT_VAL fields. Dirty state flows upward: a parent's IsDirty
''' getter is True when its own flag or any non-Nothing child's flag is set. TaskRecurrence's
''' IsDirty setter also pushes the value down to its children.
''' </summary>
Public Class TaskDetail
    Private _attachments As TaskAttachments
    Private _actions As TaskActions
    Private _isdirty As Boolean

    Public Property AssignedToGrps As New List(Of Integer)
    Public Property AssignedToUsers As New List(Of Integer)

    ''' <summary>
    ''' Kept private so callers go through GetActions and SetActions; the IsDirty getter reads it to
    ''' include the actions' dirty state.
    ''' </summary>
    Private Property Actions() As TaskActions
        Get
            Return _actions
        End Get
        Set(ByVal value As TaskActions)
            _actions = value
        End Set
    End Property

    Public ReadOnly Property GetActions() As TaskActions
        Get
            Return Actions
        End Get
    End Property

    ''' <summary>
    ''' Write-only counterpart of GetActions; it replaces the actions object without touching
    ''' IsDirty.
    ''' </summary>
    Public WriteOnly Property SetActions() As TaskActions
        Set(ByVal value As TaskActions)
            _actions = value
        End Set
    End Property

    Public Property Attachments() As TaskAttachments
        Get
            Return _attachments
        End Get
        Set(ByVal value As TaskAttachments)
            _attachments = value
        End Set
    End Property

    ''' <summary>
    ''' True when this object's own flag is set, or when a non-Nothing Actions or Attachments
    ''' reports dirty; each GoTo jumps to the shared True return. Setting False clears only the own
    ''' flag, so a dirty child still makes the getter return True.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            If Not _isdirty Then
                If Not Me.Actions Is Nothing Then
                    If Me.Actions.IsDirty Then
                        GoTo leave
                    End If
                End If
                If Not Me.Attachments Is Nothing Then
                    If Me.Attachments.IsDirty Then
                        GoTo leave
                    End If
                End If
                Return False
            End If
leave:
            Return True
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property

    ''' <summary>
    ''' Starts with empty action and attachment objects and is marked dirty, so a new detail counts
    ''' as unsaved until something sets IsDirty to False.
    ''' </summary>
    Public Sub New()
        _actions = New TaskActions
        _attachments = New TaskAttachments
        Me.IsDirty = True

    End Sub

End Class

Public Class TaskRecurrence
    ''' <summary>
    ''' Values run from None = 0 to Yearly = 5; these integers are what RECURR_PAT holds.
    ''' </summary>
    Enum TaskRecurrencePattern
        None
        Daily
        Weekly
        Fortnightly
        Monthly
        Yearly
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so an integer field left at 0 matches none of these names.
    ''' </summary>
    Enum RecurrenceEndPattern
        NoEndDate = 1
        EndDate = 2
        NoOfOccurences = 3
    End Enum


    Private _TaskRecurrencePattern As TaskRecurrencePattern ' daily,weekly or monthly
    Private _RecurrendPat As RecurrenceEndPattern ' no end date , no of occ, end date
    Private _recurrstartdate As Date
    Private _recurrenddate As Date
    Private _recurrOriginalNoOfOccurences As Integer 'no of occurences
    ''' <summary>
    ''' Count of occurrences already done; RemainingOccurences subtracts it from the original count.
    ''' </summary>
    Private _recurrFinishedNoOfOccurences As Integer
    Private _recurrisnoenddt As Boolean
    ''' <summary>
    ''' One settings object per pattern; each stays Nothing until something assigns it, and the
    ''' dirty checks skip Nothing entries.
    ''' </summary>
    Private _dly As Daily
    Private _wkly As Weekly
    Private _for As Fortnightly
    Private _mon As Monthly
    Private _year As Yearly
    Private _isdirty As Boolean

    ''' <summary>
    ''' Order matters here. The pattern field already defaults to None, so the first line changes
    ''' nothing. NoEndDate (1) differs from the field's default of 0 and marks the object dirty, and
    ''' the final IsDirty = False clears that again.
    ''' </summary>
    Public Sub New()
        TskRecurrPattern = TaskRecurrencePattern.None
        RecurrEndPat = RecurrenceEndPattern.NoEndDate
        IsDirty = False
    End Sub

    ''' <summary>
    ''' Singular unit name for the pattern, such as Week for Weekly; None falls through the Select
    ''' and yields Nothing.
    ''' </summary>
    Public ReadOnly Property RecurrPatternString() As String
        Get
            Select Case TskRecurrPattern
                Case TaskRecurrencePattern.Daily
                    Return "Day"
                Case TaskRecurrencePattern.Weekly
                    Return "Week"
                Case TaskRecurrencePattern.Fortnightly
                    Return "Fortnight"
                Case TaskRecurrencePattern.Monthly
                    Return "Month"
                Case TaskRecurrencePattern.Yearly
                    Return "Year"

            End Select
            Return Nothing
        End Get
    End Property

    Public Property Daily() As Daily
        Get
            Return _dly
        End Get
        Set(ByVal value As Daily)
            _dly = value
        End Set

    End Property
    Public Property Weekly() As Weekly
        Get
            Return _wkly
        End Get
        Set(ByVal value As Weekly)
            _wkly = value
        End Set
    End Property

    Public Property Fortnightly() As Fortnightly
        Get
            Return _for
        End Get
        Set(ByVal value As Fortnightly)
            _for = value
        End Set
    End Property

    Public Property Monthly() As Monthly
        Get
            Return _mon
        End Get
        Set(ByVal value As Monthly)
            _mon = value
        End Set
    End Property

    Public Property Yearly() As Yearly
        Get
            Return _year
        End Get
        Set(ByVal value As Yearly)
            _year = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the own flag first, then each non-Nothing pattern object in turn, and returns True on
    ''' the first dirty one.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            If Not _isdirty Then
                If Not Me.Yearly Is Nothing Then
                    If Me.Yearly.IsDirty Then
                        GoTo leave
                    End If
                End If
                If Not Me.Monthly Is Nothing Then
                    If Me.Monthly.IsDirty Then
                        GoTo leave
                    End If
                End If
                If Not Me.Fortnightly Is Nothing Then
                    If Me.Fortnightly.IsDirty Then
                        GoTo leave
                    End If
                End If
                If Not Me.Weekly Is Nothing Then
                    If Me.Weekly.IsDirty Then
                        GoTo leave
                    End If
                End If
                If Not Me.Daily Is Nothing Then
                    If Me.Daily.IsDirty Then
                        GoTo leave
                    End If
                End If
                Return False
            End If
leave:
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' The value cascades to every assigned pattern object, so IsDirty = False after a save
            ' clears the whole tree and the getter then returns False.
            _isdirty = value
            If Not Me.Yearly Is Nothing Then Me.Yearly.IsDirty = value
            If Not Me.Monthly Is Nothing Then Me.Monthly.IsDirty = value
            If Not Me.Fortnightly Is Nothing Then Me.Fortnightly.IsDirty = value
            If Not Me.Weekly Is Nothing Then Me.Weekly.IsDirty = value
            If Not Me.Daily Is Nothing Then Me.Daily.IsDirty = value

        End Set
    End Property

    Public Property TskRecurrPattern() As TaskRecurrencePattern
        Get
            Return _TaskRecurrencePattern
        End Get
        Set(ByVal Value As TaskRecurrencePattern)
            ' This setter and the ones below mark the object dirty only when the value actually
            ' changes; assigning the current value leaves IsDirty alone.
            If Not _TaskRecurrencePattern = Value Then
                _TaskRecurrencePattern = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property RecurrStartDt() As Date
        Get
            Return _recurrstartdate
        End Get
        Set(ByVal Value As Date)
            If _recurrstartdate <> Value Then
                _recurrstartdate = Value
                IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held separately from RecurrEndPat. DBToTaskRecurrence sets it from the end pattern, but
    ''' TaskRecurrenceToDB does not write it out.
    ''' </summary>
    Public Property RecurrIsNoEndDt() As Boolean
        Get
            Return _recurrisnoenddt
        End Get
        Set(ByVal Value As Boolean)
            If _recurrisnoenddt <> Value Then
                _recurrisnoenddt = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property RecurrEndPat() As RecurrenceEndPattern
        Get
            Return _RecurrendPat
        End Get
        Set(ByVal Value As RecurrenceEndPattern)
            If _RecurrendPat <> Value Then
                _RecurrendPat = Value
                IsDirty = True
            End If

        End Set
    End Property

    Public Property RecurrEndDt() As Date
        Get
            Return _recurrenddate
        End Get
        Set(ByVal Value As Date)
            If _recurrenddate <> Value Then
                _recurrenddate = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property Recurr_OriginalNoOfOccurences() As Integer
        Get
            Return _recurrOriginalNoOfOccurences
        End Get
        Set(ByVal Value As Integer)
            If _recurrOriginalNoOfOccurences <> Value Then
                _recurrOriginalNoOfOccurences = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property Recurr_FinishedNoOfOccurences() As Integer
        Get
            Return _recurrFinishedNoOfOccurences
        End Get
        Set(ByVal Value As Integer)
            If _recurrFinishedNoOfOccurences <> Value Then
                _recurrFinishedNoOfOccurences = Value
                IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clamped at zero: original 5 and finished 7 give rc = -2, so 0 is returned, while original 5
    ''' and finished 2 return 3.
    ''' </summary>
    Public ReadOnly Property RemainingOccurences() As Integer
        Get
            Dim rc As Integer = Recurr_OriginalNoOfOccurences - Recurr_FinishedNoOfOccurences
            Return IIf(rc > 0, rc, 0)
        End Get
    End Property

End Class

''' <summary>
''' Settings for the daily pattern. Unlike the other pattern classes, its setters do not touch
''' IsDirty, so changing EveryNDays or IsEveryWeekday leaves the flag as it was.
''' </summary>
Public Class Daily
    Private _everyNDays As Integer
    Private _iseveryweekday As Boolean
    Private _isdirty As Boolean

    Public Property IsEveryWeekday() As Boolean
        Get
            Return _iseveryweekday
        End Get
        Set(ByVal Value As Boolean)
            _iseveryweekday = Value
        End Set
    End Property

    Public Property EveryNDays() As Integer
        Get
            Return _everyNDays
        End Get
        Set(ByVal Value As Integer)
            _everyNDays = Value
        End Set
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property
End Class

''' <summary>
''' Weekly pattern: an interval in weeks, plus an integer day code that SetDaysOfWeek expands into a
''' DayOfWeek-to-Boolean table.
''' </summary>
Public Class Weekly

    Private _recureveryNweeks As Integer
    Private _DysOfWeek As Integer
    Private _DaysOfWeekHash As Hashtable
    Private _isdirty As Boolean

    Public Sub New()
        ' The field starts at 0, so assigning -1 goes through the setter. SetDaysOfWeek builds a
        ' table with every day False, and the new object comes out marked dirty.
        DysOfWeek = -1
    End Sub

    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property

    Public Property RecurEveryNWeeks() As Integer
        Get
            Return _recureveryNweeks
        End Get
        Set(ByVal Value As Integer)
            If _recureveryNweeks <> Value Then
                _recureveryNweeks = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property DysOfWeek() As Integer
        Get
            Return _DysOfWeek
        End Get
        Set(ByVal Value As Integer)
            If _DysOfWeek <> Value Then
                _DysOfWeek = Value
                ' The table is rebuilt before the dirty flag is set, so DaysOfWeekHash matches the
                ' current code after every change.
                SetDaysOfWeek()
                IsDirty = True
            End If

        End Set
    End Property

    Public ReadOnly Property DaysOfWeekHash() As Hashtable
        Get
            Return _DaysOfWeekHash
        End Get
    End Property

    ''' <summary>
    ''' Works greedily: it walks the DayOfWeek values from Saturday (6) down to Sunday (0), marking
    ''' a day and subtracting its value whenever the remainder is at least that value. For 9,
    ''' Saturday takes 6 and leaves 3; Friday and Thursday are skipped; Wednesday takes 3 and leaves
    ''' 0, so only Saturday and Wednesday are True. Negative codes mark nothing.
    ''' </summary>
    Private Sub SetDaysOfWeek()
        Dim tmp As Integer = _DysOfWeek
        ' GetValues returns the days sorted by value, so evs(i) equals i here, from Sunday = 0 to
        ' Saturday = 6.
        Dim evs() As DayOfWeek = [Enum].GetValues(GetType(DayOfWeek))
        Dim i As Integer = evs.Length - 1
        _DaysOfWeekHash = New Hashtable
        For j As Integer = 0 To i
            ' Every day gets a False entry first, so a lookup for an unmarked day still finds its
            ' key.
            _DaysOfWeekHash.Add([Enum].Parse(GetType(DayOfWeek), CInt(evs(j))), False)
        Next
        ' The loop stops once the remainder reaches zero. Sunday is therefore marked only for a
        ' code of exactly 0, or when a remainder is left after Monday. 21 (6+5+4+3+2+1) marks
        ' Monday to Saturday, while 22 leaves 1 at Sunday and marks all seven days.
        While (tmp > 0 OrElse _DysOfWeek = 0) AndAlso (i >= 0)
            Dim dys As Integer = CInt(evs(i))
            If tmp >= dys Then
                _DaysOfWeekHash([Enum].Parse(GetType(DayOfWeek), dys)) = True
                tmp = tmp - dys
            End If

            i = i - 1
        End While
    End Sub

End Class

''' <summary>
''' Carries no settings beyond the dirty flag, and the database mapping stores nothing for this
''' pattern.
''' </summary>
Public Class Fortnightly

    Private _isdirty As Boolean

    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property
End Class

Public Class Monthly

    Private _day As Integer
    Private _recurEveryNmonths As Integer
    Private _isdirty As Boolean

    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property

    Public Property Day() As Integer
        Get
            Return _day
        End Get
        Set(ByVal Value As Integer)
            ' Marks dirty only on a real change. DBToTaskRecurrence loads Day from
            ' TASK_PAT_PAT_VAL1 and RecurEveryNMonths from TASK_PAT_PAT_VAL2.
            If _day <> Value Then
                _day = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property RecurEveryNMonths() As Integer
        Get
            Return _recurEveryNmonths
        End Get
        Set(ByVal Value As Integer)
            If _recurEveryNmonths <> Value Then
                _recurEveryNmonths = Value
                IsDirty = True
            End If
        End Set
    End Property
End Class

Public Class Yearly
    Private _day As Integer
    Private _month As Integer
    Private _isdirty As Boolean

    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property

    Public Property Day() As Integer
        Get
            Return _day
        End Get
        Set(ByVal Value As Integer)
            ' Same change-only rule, written as an early exit. Day maps to TASK_PAT_PAT_VAL1 and
            ' Month to TASK_PAT_PAT_VAL2.
            If _day = Value Then Exit Property
            _day = Value
            IsDirty = True
        End Set
    End Property

    Public Property Month() As Integer
        Get
            Return _month
        End Get
        Set(ByVal Value As Integer)
            If _month = Value Then Exit Property
            _month = Value
            IsDirty = True
        End Set
    End Property


End Class

''' <summary>
''' Flat form of a TaskRecurrence with one public field per column; the meaning of the
''' TASK_PAT_PAT_VAL fields depends on RECURR_PAT.
''' </summary>
Public Class DBTaskRecurrence
    'table limitations:
    'task_pat_pat_val2 has domain in dmnproductcode
    Public RECURR_PAT As Integer
    Public RECURR_ENDPAT As Integer
    Public RECURR_STARTDT As Date
    Public RECURR_ENDDT As Date
    Public RECURR_ORIGINAL_OCCURENCES As Integer
    Public RECURR_FINISHED_OCCURENCES As Integer
    ''' <summary>
    ''' VAL1 and VAL2 by pattern: Daily uses the day interval and a 1/0 weekday flag, Weekly the day
    ''' code and the week interval, Monthly the day and the month interval, and Yearly the day and
    ''' the month. Neither conversion below reads or writes VAL3.
    ''' </summary>
    Public TASK_PAT_PAT_VAL1 As Integer
    Public TASK_PAT_PAT_VAL2 As Integer
    Public TASK_PAT_PAT_VAL3 As Integer

    ''' <summary>
    ''' Goes through the public setters, so any loaded value that differs from a fresh object's
    ''' defaults marks the result dirty. This function does not clear that flag.
    ''' </summary>
    Public Function DBToTaskRecurrence() As TaskRecurrence
        Dim tskr As New TaskRecurrence
        ' Enum.Parse receives the integer as text, so 3 becomes Fortnightly.
        tskr.TskRecurrPattern = [Enum].Parse(GetType(TaskRecurrence.TaskRecurrencePattern), Me.RECURR_PAT)
        tskr.RecurrEndPat = [Enum].Parse(GetType(TaskRecurrence.RecurrenceEndPattern), Me.RECURR_ENDPAT)
        tskr.RecurrStartDt = Me.RECURR_STARTDT
        tskr.RecurrEndDt = Me.RECURR_ENDDT
        ' The no-end flag is derived here from the end pattern rather than read from a field.
        If tskr.RecurrEndPat = TaskRecurrence.RecurrenceEndPattern.NoEndDate Then
            tskr.RecurrIsNoEndDt = True
        End If
        tskr.Recurr_OriginalNoOfOccurences = Me.RECURR_ORIGINAL_OCCURENCES
        tskr.Recurr_FinishedNoOfOccurences = Me.RECURR_FINISHED_OCCURENCES


        ' Only the settings object that matches the pattern is created; the others stay Nothing,
        ' and None creates none.
        Select Case tskr.TskRecurrPattern
            Case TaskRecurrence.TaskRecurrencePattern.Daily
                tskr.Daily = New Daily
                tskr.Daily.EveryNDays = Me.TASK_PAT_PAT_VAL1
                tskr.Daily.IsEveryWeekday = IIf(Me.TASK_PAT_PAT_VAL2 = 1, True, False)
            Case TaskRecurrence.TaskRecurrencePattern.Fortnightly
                tskr.Fortnightly = New Fortnightly
            Case TaskRecurrence.TaskRecurrencePattern.Monthly
                tskr.Monthly = New Monthly
                tskr.Monthly.Day = Me.TASK_PAT_PAT_VAL1
                tskr.Monthly.RecurEveryNMonths = Me.TASK_PAT_PAT_VAL2
            Case TaskRecurrence.TaskRecurrencePattern.Weekly
                ' A new Weekly is already dirty from its constructor, and assigning VAL1 rebuilds
                ' its day table.
                tskr.Weekly = New Weekly
                tskr.Weekly.DysOfWeek = Me.TASK_PAT_PAT_VAL1
                tskr.Weekly.RecurEveryNWeeks = Me.TASK_PAT_PAT_VAL2
            Case TaskRecurrence.TaskRecurrencePattern.Yearly
                tskr.Yearly = New Yearly
                tskr.Yearly.Day = Me.TASK_PAT_PAT_VAL1
                tskr.Yearly.Month = Me.TASK_PAT_PAT_VAL2
        End Select
        Return tskr
    End Function

    ''' <summary>
    ''' The settings object for Daily, Monthly, Weekly and Yearly must be assigned, because it is
    ''' read without a Nothing check. For None and Fortnightly, VAL1 and VAL2 keep whatever this
    ''' instance held before. No dirty flag on tskr is changed.
    ''' </summary>
    Public Sub TaskRecurrenceToDB(ByVal tskr As TaskRecurrence)
        ' Enums are stored as their integer values, so Monthly becomes 4 and EndDate becomes 2.
        Me.RECURR_PAT = tskr.TskRecurrPattern
        Me.RECURR_ENDPAT = tskr.RecurrEndPat
        Me.RECURR_STARTDT = tskr.RecurrStartDt
        Me.RECURR_ENDDT = tskr.RecurrEndDt
        Me.RECURR_ORIGINAL_OCCURENCES = tskr.Recurr_OriginalNoOfOccurences
        Me.RECURR_FINISHED_OCCURENCES = tskr.Recurr_FinishedNoOfOccurences

        Select Case tskr.TskRecurrPattern
            Case TaskRecurrence.TaskRecurrencePattern.Daily
                Me.TASK_PAT_PAT_VAL1 = tskr.Daily.EveryNDays
                Me.TASK_PAT_PAT_VAL2 = IIf(tskr.Daily.IsEveryWeekday, 1, 0)
            Case TaskRecurrence.TaskRecurrencePattern.Fortnightly
            Case TaskRecurrence.TaskRecurrencePattern.Monthly
                Me.TASK_PAT_PAT_VAL1 = tskr.Monthly.Day
                Me.TASK_PAT_PAT_VAL2 = tskr.Monthly.RecurEveryNMonths
            Case TaskRecurrence.TaskRecurrencePattern.Weekly
                Me.TASK_PAT_PAT_VAL1 = tskr.Weekly.DysOfWeek
                Me.TASK_PAT_PAT_VAL2 = tskr.Weekly.RecurEveryNWeeks
            Case TaskRecurrence.TaskRecurrencePattern.Yearly
                Me.TASK_PAT_PAT_VAL1 = tskr.Yearly.Day
                Me.TASK_PAT_PAT_VAL2 = tskr.Yearly.Month
        End Select
    End Sub

End Class
