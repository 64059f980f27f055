' Holds a bindable list of saved clinical searches and a family of search criteria that each turn
' their settings into a SQL condition of the form "PATIENT_ID [NOT] IN (subquery)" plus readable
' display text. The list attaches handlers to each item it holds, so an item's PropertyChanged
' becomes an ItemChanged list notification at that item's index and an item's RemoveMe event takes
' it out of the list. SearchCriteria holds the shared state: chosen list items, compare values,
' absolute dates, the Not flag and a relative "last N" date window. Each subclass sets its display
' prefixes and CriteriaType in its constructor and builds its own SQL. GetSql uses absolute dates,
' while GetSaveSql may emit brace placeholders for a relative window instead.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Typed collection whose handler wiring must stay paired: every item in the list has handlers
''' attached, and every item leaving it has them detached, so removed items no longer raise events
''' into this list.
''' </summary>
Public Class SavedClinicalSearchs
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Handlers are not attached here; that happens in OnInsertComplete below once the insert has
    ''' finished.
    ''' </summary>
    Public Sub Add(ByVal item As SavedClinicalSearch)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As SavedClinicalSearch)
        Me.List.Remove(item)
    End Sub

    ''' <summary>
    ''' Matches on the saved search's ID with a "CS" prefix added, so an item with ID 12 is found by
    ''' "CS12". The comparison is exact, and Nothing is returned when no item matches.
    ''' </summary>
    Public Function Find(ByVal id As String) As SavedClinicalSearch
        Dim cs As SavedClinicalSearch

        For Each cs In Me.List
            If ("CS" & cs.ID) = id Then
                Find = cs
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Shadows the untyped indexer so callers get SavedClinicalSearch back. The setter detaches
    ''' handlers from the item being replaced before storing the new one, then attaches them to the
    ''' new item, so only the current occupant of the slot can raise list notifications.
    ''' </summary>
    Default Public Shadows Property Item(ByVal index As Integer) As SavedClinicalSearch
        Set(ByVal Value As SavedClinicalSearch)
            removeHandlers(CType(Me.List(index), SavedClinicalSearch))
            Me.List(index) = Value
            addhandlers(Value)
        End Set
        Get
            Item = CType(Me.List(index), SavedClinicalSearch)
        End Get
    End Property

    ''' <summary>
    ''' Creates a blank saved search and routes it through Add, so it gets the same handler wiring
    ''' as any other insert before it is returned to the binding caller.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim cs As New SavedClinicalSearch


        Me.Add(cs)

        AddNew = cs

    End Function

    Private Sub addhandlers(ByVal item As SavedClinicalSearch)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As SavedClinicalSearch)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Lets an item ask to be taken out of the list. The sender must be a SavedClinicalSearch or
    ''' the cast throws.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, SavedClinicalSearch))
    End Sub

    ''' <summary>
    ''' Converts an item-level property change into a list-level ItemChanged event. The index comes
    ''' from IndexOf on the sender, so it is -1 if the sender is not in this list.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Dim args As ListChangedEventArgs

        ' 18.02.05 - Changed to occur on indexed item!
        args = New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender))
        MyBase.OnListChanged(args)
    End Sub

    ''' <summary>
    ''' Attaches handlers after the base insert logic so that every path which adds an item ends up
    ''' wired.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, SavedClinicalSearch))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Detaches handlers when an item leaves, so a removed search no longer raises list
    ''' notifications or removes itself from this list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, SavedClinicalSearch))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class


''' <summary>
''' Base for one search condition. Subclasses must supply the prefixes and CriteriaType and
''' implement both SQL builders. If no list items are chosen, each builder shown here returns
''' Nothing.
''' </summary>
Public MustInherit Class SearchCriteria
    Private mvarCriteriaType As String
    Private mvarCriteriaDisplayName As String
    ''' <summary>
    ''' Expected to contain only SearchListItem objects, since every loop over it casts each element
    ''' to that type.
    ''' </summary>
    Private mvarCriteriaListItems As New ArrayList
    Private mvarValue1 As String
    Private mvarValue2 As String
    Private mvarCompareType As String
    ''' <summary>
    ''' Nothing here is Date.MinValue, and the builders treat "&gt; Nothing" as "a date has been
    ''' set", so leaving a date at its default means no bound.
    ''' </summary>
    Private mvarDateFrom As Date = Nothing
    Private mvarDateTo As Date = Nothing
    Private mvarNot As Boolean = False
    ''' <summary>
    ''' The prefix and postfix texts are set by subclass constructors. None of the subclasses here
    ''' set the post texts, so they add nothing when concatenated.
    ''' </summary>
    Protected mvarPreText As String
    Protected mvarNotPreText As String
    Protected mvarPostText As String
    Protected mvarNotPostText As String
    Protected mvarPatientCriteriaType As PatientCriteriaType
    ''' <summary>
    ''' Together with mLastDateType this describes a relative window such as "last N units". It is
    ''' used only by GetSaveSql, and only when the value is above zero and the type is not None.
    ''' </summary>
    Private mLastDateVal As Integer

    Private mLastDateType As LastDateType

    Public MustOverride Function GetSql() As String

    Public MustOverride Function GetSaveSql() As String

    ''' <summary>
    ''' Builds text for the user, not SQL. With list items, the names are joined by " or " inside
    ''' the prefix, for example "Medical History Have (Asthma or Diabetes) and Date &gt;=
    ''' 01/02/2020". Without list items, it shows the display name with the compare type and values.
    ''' The relative window is never shown.
    ''' </summary>
    Public Overridable Function GetDisplayText() As String
        Dim SQL As String
        Dim SLI As SearchListItem

        If mvarCriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = mvarNotPreText & "("
            Else
                SQL = mvarPreText & "("
            End If
            For Each SLI In mvarCriteriaListItems
                SQL = SQL & SLI.CriteriaListName & " or "
            Next SLI
            ' Strips the trailing " or " (four characters) left by the loop. This is only reached
            ' when there is at least one item, so the string is long enough.
            SQL = SQL.Remove(SQL.Length - 4)
            If Me.Not Then
                SQL = SQL & ")" & mvarNotPostText
            Else
                SQL = SQL & ")" & mvarPostText
            End If
            If DateFrom > Nothing Then
                ' The escaped slashes force a literal "/" whatever the current culture's date
                ' separator is.
                SQL = SQL & " and Date >= " & Me.DateFrom.ToString("dd\/MM\/yyyy")
            End If
            If Me.DateTo > Nothing Then
                SQL = SQL & " and Date <= " & Me.DateTo.ToString("dd\/MM\/yyyy")
            End If
        Else
            ' With no compare type, only the display name is shown. Trim turns Nothing into an
            ' empty string here, so an unset CompareType counts as blank.
            If Trim(CompareType) <> "" Then
                ' BETWEEN is detected case-insensitively and needs both values. For example, name
                ' "Age", compare "between", values 20 and 30 give "Age between 20 and 30", or "Age
                ' Not between 20 and 30" when Not is set.
                If Trim(UCase(CompareType)) = "BETWEEN" Then
                    If Me.Not Then
                        SQL = Me.CriteriaDisplayName & " Not " & Me.CompareType & " " & Me.Value1 & " and " & Me.Value2
                    Else
                        SQL = Me.CriteriaDisplayName & " " & Me.CompareType & " " & Me.Value1 & " and " & Me.Value2
                    End If
                Else
                    If Me.Not Then
                        SQL = Me.CriteriaDisplayName & " Not " & Me.CompareType & " " & Me.Value1
                    Else
                        SQL = Me.CriteriaDisplayName & " " & Me.CompareType & " " & Me.Value1
                    End If
                End If
            Else

                SQL = Me.CriteriaDisplayName

            End If
            If Me.DateFrom > Nothing Then
                SQL = SQL & " and Date >= " & Me.DateFrom.ToString("dd\/MM\/yyyy")
            End If
            If Me.DateTo > Nothing Then
                SQL = SQL & " and Date <= " & Me.DateTo.ToString("dd\/MM\/yyyy")
            End If
        End If
        GetDisplayText = SQL
    End Function

    Public Sub New()
    End Sub

    Public Property CriteriaType() As String
        Get
            CriteriaType = (mvarCriteriaType)
        End Get
        Set(ByVal Value As String)
            mvarCriteriaType = (Value)
        End Set
    End Property

    Public Property CriteriaDisplayName() As String
        Get
            CriteriaDisplayName = CStr(mvarCriteriaDisplayName)
        End Get
        Set(ByVal Value As String)
            mvarCriteriaDisplayName = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only only as a reference; callers fill and change the returned list directly to choose
    ''' the criteria.
    ''' </summary>
    Public ReadOnly Property CriteriaListItems() As ArrayList
        Get
            Return mvarCriteriaListItems
        End Get
    End Property

    Public Property Value1() As String
        Get
            Return mvarValue1
        End Get
        Set(ByVal Value As String)
            mvarValue1 = Value
        End Set
    End Property

    Public Property Value2() As String
        Get
            Return mvarValue2
        End Get
        Set(ByVal Value As String)
            mvarValue2 = Value
        End Set
    End Property

    Public Property CompareType() As String
        Get
            Return mvarCompareType
        End Get
        Set(ByVal Value As String)
            mvarCompareType = Value
        End Set
    End Property

    Public Property DateFrom() As Date
        Get
            Return mvarDateFrom
        End Get
        Set(ByVal Value As Date)
            mvarDateFrom = Value
        End Set
    End Property

    Public Property DateTo() As Date
        Get
            Return mvarDateTo
        End Get
        Set(ByVal Value As Date)
            mvarDateTo = Value
        End Set
    End Property

    Public Property [Not]() As Boolean
        Get
            Return mvarNot
        End Get
        Set(ByVal Value As Boolean)
            mvarNot = Value
        End Set
    End Property

    Public Property PatientCriteriaType() As PatientCriteriaType
        Get
            Return mvarPatientCriteriaType
        End Get
        Set(ByVal value As PatientCriteriaType)
            mvarPatientCriteriaType = value
        End Set
    End Property

    Public Property LastDateVal() As Integer
        Get
            Return mLastDateVal
        End Get
        Set(ByVal Value As Integer)
            mLastDateVal = Value
        End Set
    End Property

    Public Property LastDateType() As LastDateType
        Get
            Return mLastDateType
        End Get
        Set(ByVal Value As LastDateType)
            mLastDateType = Value
        End Set
    End Property

End Class
''' <summary>
''' Matches patients who do or do not have any of the chosen medical history codes.
''' </summary>
Public Class MHSearchCriteria
    Inherits SearchCriteria

    Public Sub New()
        MyBase.New()

        Me.mvarPreText = "Medical History Have "
        Me.mvarNotPreText = "Medical History Does Not Have "

        Me.CriteriaType = "MEDICAL HISTORY"

    End Sub

    ''' <summary>
    ''' Builds "PATIENT_ID [NOT] IN (SELECT PATIENT_ID FROM MEDICAL_HISTORY WHERE ... AND (codes)
    ''' [dates])". The inner parenthesis closes the OR group before the date bounds are added, and
    ''' the last closes the subquery.
    ''' </summary>
    Public Overrides Function GetSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem

        Dim strTemp As String

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT PATIENT_ID FROM MEDICAL_HISTORY where PATIENT_ID IS NOT NULL AND ("
            For Each SLI In CriteriaListItems
                'adding more than code is not displayed
                If SLI.CriteriaListRefList Is Nothing OrElse SLI.CriteriaListRefList.Count <= 1 Then
                    strTemp = Trim(SLI.CriteriaListRef)
                    ' Single quotes are doubled, so a code of O'B becomes MED_CODE = 'O''B'.
                    strTemp = strTemp.Replace("'", "''")
                    SQL = SQL & "MED_CODE = '" & strTemp & "'"
                    SQL = SQL & " or "
                Else
                    For Each strTemp In SLI.CriteriaListRefList
                        strTemp = Trim(strTemp)
                        strTemp = strTemp.Replace("'", "''")
                        SQL = SQL & "MED_CODE = '" & strTemp & "'"
                        SQL = SQL & " or "
                    Next
                End If
            Next SLI
            SQL = SQL.Remove(SQL.Length - 4)
            SQL = SQL & ")"
            If Me.DateFrom.Date > Nothing Then
                ' Dates are written as quoted yyyy/MM/dd text. DateFrom.Date strips the time
                ' first, but a time-only value still counts as unset because its date part is
                ' MinValue.
                SQL = SQL & " and MEDICAL_HISTORY_DATE_RECORDED >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
            End If
            If Me.DateTo.Date > Nothing Then
                SQL = SQL & " and MEDICAL_HISTORY_DATE_RECORDED <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function

    ''' <summary>
    ''' Same code matching as GetSql, but a set relative window takes priority over the absolute
    ''' dates. It is written as placeholders, for example "{6|" followed by the LastDateType value
    ''' and "}" for the lower bound, and "{TODAY}" for the upper bound, rather than fixed dates.
    ''' </summary>
    Public Overrides Function GetSaveSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem

        Dim strTemp As String

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT PATIENT_ID FROM MEDICAL_HISTORY where PATIENT_ID IS NOT NULL AND ("
            For Each SLI In Me.CriteriaListItems
                'adding more than code is not displayed
                If SLI.CriteriaListRefList Is Nothing OrElse SLI.CriteriaListRefList.Count <= 1 Then
                    strTemp = Trim(SLI.CriteriaListRef)
                    strTemp = strTemp.Replace("'", "''")
                    SQL = SQL & "MED_CODE = '" & strTemp & "'"
                    SQL = SQL & " or "
                Else
                    For Each strTemp In SLI.CriteriaListRefList
                        strTemp = Trim(strTemp)
                        strTemp = strTemp.Replace("'", "''")
                        SQL = SQL & "MED_CODE = '" & strTemp & "'"
                        SQL = SQL & " or "
                    Next
                End If
            Next SLI
            SQL = SQL.Remove(SQL.Length - 4)
            SQL = SQL & ")"
            If Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
                SQL = SQL & " and MEDICAL_HISTORY_DATE_RECORDED >= {" & LastDateVal & "|" & LastDateType & "}"
                SQL = SQL & " and MEDICAL_HISTORY_DATE_RECORDED <= {TODAY}"
            Else
                If Me.DateFrom.Date > Nothing Then
                    SQL = SQL & " and MEDICAL_HISTORY_DATE_RECORDED >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
                End If
                If Me.DateTo.Date > Nothing Then
                    SQL = SQL & " and MEDICAL_HISTORY_DATE_RECORDED <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
                End If
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function
End Class
''' <summary>
''' Matches patients by vaccine care plan entries, chosen by vaccine ID or by name prefix.
''' </summary>
Public Class VaccSearchCriteria
    Inherits SearchCriteria

    Public Sub New()
        MyBase.New()

        Me.mvarPreText = "Had Vaccine "
        Me.mvarNotPreText = "Did Not Have Vaccine "

        Me.CriteriaType = "VACCINE"

    End Sub

    ''' <summary>
    ''' Unlike the medical history query, this subquery has no PATIENT_ID IS NOT NULL filter. Every
    ''' item adds exactly one OR term, so the trailing " or " is always there to strip.
    ''' </summary>
    Public Overrides Function GetSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem

        Dim strTemp As String

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT PATIENT_ID FROM PATIENT_VACC_CARE_PLAN where ("
            For Each SLI In Me.CriteriaListItems
                ' A positive ID matches VM_ID exactly. Otherwise the item's name is used as a LIKE
                ' prefix, so "Flu" becomes PVCP_VM_NAME like 'Flu%' and matches any name starting
                ' with Flu.
                If SLI.CriteriaListID > 0 Then
                    strTemp = Trim(CStr(SLI.CriteriaListID))
                    SQL = SQL & "VM_ID = " & strTemp & ""
                Else
                    SQL = SQL & "PVCP_VM_NAME like '" & Replace(SLI.CriteriaListName, "'", "''") & "%'"
                End If
                SQL = SQL & " or "
            Next SLI
            SQL = SQL.Remove(SQL.Length - 4)
            SQL = SQL & ")"
            If Me.DateFrom.Date > Nothing Then
                SQL = SQL & " and PVCP_DATE_COMPLETED >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
            End If
            If Me.DateTo.Date > Nothing Then
                SQL = SQL & " and PVCP_DATE_COMPLETED <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function

    ''' <summary>
    ''' Mirrors GetSql. When LastDateVal and LastDateType are both set, the completed date is
    ''' bounded by the relative placeholders; otherwise it uses the absolute dates.
    ''' </summary>
    Public Overrides Function GetSaveSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem

        Dim strTemp As String

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT PATIENT_ID FROM PATIENT_VACC_CARE_PLAN where ("
            For Each SLI In Me.CriteriaListItems
                If SLI.CriteriaListID > 0 Then
                    strTemp = Trim(CStr(SLI.CriteriaListID))
                    SQL = SQL & "VM_ID = " & strTemp & ""
                Else
                    SQL = SQL & "PVCP_VM_NAME like '" & Replace(SLI.CriteriaListName, "'", "''") & "%'"
                End If
                SQL = SQL & " or "
            Next SLI
            SQL = SQL.Remove(SQL.Length - 4)
            SQL = SQL & ")"
            If Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
                SQL = SQL & " and PVCP_DATE_COMPLETED >= {" & LastDateVal & "|" & LastDateType & "}"
                SQL = SQL & " and PVCP_DATE_COMPLETED <= {TODAY}"
            Else
                If Me.DateFrom.Date > Nothing Then
                    SQL = SQL & " and PVCP_DATE_COMPLETED >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
                End If
                If Me.DateTo.Date > Nothing Then
                    SQL = SQL & " and PVCP_DATE_COMPLETED <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
                End If
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function
End Class
''' <summary>
''' Matches patients by Pap smear records, optionally limited to specific result codes.
''' </summary>
Public Class PapSearchCriteria
    Inherits SearchCriteria

    Public Sub New()
        MyBase.New()

        Me.mvarPreText = "Had Pap Smear "
        Me.mvarNotPreText = "Did Not Have Pap Smear "

        Me.CriteriaType = "PAP"

    End Sub

    ''' <summary>
    ''' Only items with a positive ID add a RESULT term. If none do, strSQL stays empty and no
    ''' result filter is added, so any Pap record within the dates matches. The dates go straight
    ''' onto the subquery's WHERE clause.
    ''' </summary>
    Public Overrides Function GetSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem

        Dim strTemp As String
        Dim strSQL As String = Nothing

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT PATIENT_ID FROM PAP where PATIENT_ID IS NOT NULL "
            strSQL = ""
            For Each SLI In Me.CriteriaListItems
                If SLI.CriteriaListID > 0 Then
                    strTemp = Trim(CStr(SLI.CriteriaListID))
                    strSQL = strSQL & "RESULT = " & strTemp & ""
                    strSQL = strSQL & " or "
                End If
            Next SLI
            ' The check guards the four-character strip, which would fail or cut real text on an
            ' empty string.
            If Trim(strSQL) <> "" Then
                strSQL = strSQL.Remove(strSQL.Length - 4)
                SQL = SQL & "and (" & strSQL & ")"
            End If
            If Me.DateFrom.Date > Nothing Then
                SQL = SQL & " and PAPDATE >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
            End If
            If Me.DateTo.Date > Nothing Then
                SQL = SQL & " and PAPDATE <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function

    ''' <summary>
    ''' Same result filtering as GetSql. Only the date bounds differ: relative placeholders are used
    ''' when both relative fields are set, otherwise the absolute dates.
    ''' </summary>
    Public Overrides Function GetSaveSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem

        Dim strTemp As String
        Dim strSQL As String = Nothing

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT PATIENT_ID FROM PAP where PATIENT_ID IS NOT NULL "
            strSQL = ""
            For Each SLI In Me.CriteriaListItems
                If SLI.CriteriaListID > 0 Then
                    strTemp = Trim(CStr(SLI.CriteriaListID))
                    strSQL = strSQL & "RESULT = " & strTemp & ""
                    strSQL = strSQL & " or "
                End If
            Next SLI
            If Trim(strSQL) <> "" Then
                strSQL = strSQL.Remove(strSQL.Length - 4)
                SQL = SQL & "and (" & strSQL & ")"
            End If
            If Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
                SQL = SQL & " and PAPDATE >= {" & LastDateVal & "|" & LastDateType & "}"
                SQL = SQL & " and PAPDATE <= {TODAY}"
            Else
                If Me.DateFrom.Date > Nothing Then
                    SQL = SQL & " and PAPDATE >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
                End If
                If Me.DateTo.Date > Nothing Then
                    SQL = SQL & " and PAPDATE <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
                End If
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function
End Class
''' <summary>
''' Matches patients by current medication, either by therapeutic class or by product name prefix.
''' No date bounds of any kind are applied.
''' </summary>
Public Class CurrRxSearchCriteria
    Inherits SearchCriteria

    Public Sub New()
        MyBase.New()

        Me.mvarPreText = "Have Current Rx "
        Me.mvarNotPreText = "Does Not Have Current Rx "

        Me.CriteriaType = "CURRENTRX"

    End Sub

    ''' <summary>
    ''' The subquery returns MIMS_PATIENT_ID, which is compared with the outer PATIENT_ID. If no
    ''' item produces a term, the subquery keeps only its IS NOT NULL filter and matches any patient
    ''' with a current medication record.
    ''' </summary>
    Public Overrides Function GetSql() As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem
        Dim oFT As New MIMS.Abbreviated.FT.PackSizeFTLayer
        Dim refArray As ArrayList
        Dim Ref As MIMS.Abbreviated.FT.Ref
        Dim strTemp As String
        Dim refsqlWhere As String = Nothing

        'get patients with this current medication
        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT MIMS_PATIENT_ID FROM MIMS_CURRENT_MEDICATION where MIMS_PATIENT_ID IS NOT NULL "
            refsqlWhere = ""
            For Each SLI In Me.CriteriaListItems
                If SLI.CriteriaListID > 0 Then
                    ' A class ID is expanded through the pack-size lookup into the product refs it
                    ' returns. Each ref becomes its own equality term, so a class returning three
                    ' refs adds three OR terms, and a class returning none adds nothing.
                    refArray = oFT.SearchRefByTherapeuticClass(CStr(SLI.CriteriaListID))
                    For Each Ref In refArray
                        strTemp = Trim(Ref.Ref)
                        refsqlWhere = refsqlWhere & "MIMS_CUR_MED_REF = '" & strTemp & "'"
                        refsqlWhere = refsqlWhere & " or "
                    Next
                ElseIf Trim(SLI.CriteriaListName) <> "" Then
                    refsqlWhere = refsqlWhere & "MIMS_CUR_MED_PRODUCT_NAME like '" & Replace(SLI.CriteriaListName, "'", "''") & "%'"
                    refsqlWhere = refsqlWhere & " or "
                End If
            Next SLI
            If Trim(refsqlWhere) <> "" Then
                refsqlWhere = refsqlWhere.Remove(refsqlWhere.Length - 4)
                SQL = SQL & "and (" & refsqlWhere & ")"
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function

    ''' <summary>
    ''' Saves exactly the runtime SQL, so the dates and relative window stored on this criterion
    ''' have no effect on the saved form either.
    ''' </summary>
    Public Overrides Function GetSaveSql() As String
        Return GetSql()
    End Function
End Class
