' Shared builders that turn raw values into SearchCriteria objects for patient, measure,
' appointment and list-based searches. Each copies its arguments onto a new criteria object and
' maps the lastNumType text to a LastDateType. The text is trimmed and upper-cased, so DAYS or
' MONTHS are recognised in any case and with surrounding spaces, and anything else gives None.
' MakeApptSearchCriteria and MakeSearchCriteria can return Nothing, so callers must check the
' result before using it.
Imports System.Collections

Public Class SearchCriteriaFactory


    ''' <summary>
    ''' Fixes CriteriaType to "MEASURE". lastNum is stored as LastDateVal whether or not lastNumType
    ''' is recognised, so passing 3 with "weeks" gives LastDateVal 3 and LastDateType None.
    ''' </summary>
    Public Shared Function MakePatientMeasureSearchCriteria(ByVal measureCode As String, ByVal DisplayName As String, ByVal CompareType As String, ByVal condIsNot As Boolean, ByVal val1 As String, ByVal val2 As String, ByVal dateFrom As Date, ByVal dateTo As Date, ByVal mlastMeasure As Boolean, ByVal lastNum As Integer, ByVal lastNumType As String, ByVal isSecondField As Boolean) As SearchCriteria
        Dim type As String
        Dim retval As PatientMeasureSearchCriteria
        retval = New PatientMeasureSearchCriteria
        retval.CriteriaDisplayName = DisplayName
        retval.Not = condIsNot
        retval.CompareType = CompareType
        retval.Value1 = val1
        retval.Value2 = val2
        retval.MeasureCode = measureCode
        retval.DateFrom = dateFrom
        retval.DateTo = dateTo
        retval.CriteriaType = "MEASURE"
        retval.LastMeasure = mlastMeasure
        retval.LastDateVal = lastNum
        retval.IsSecondField = isSecondField

        ' Example: " months " becomes "MONTHS" and maps to Months, while a blank value maps to
        ' None.
        type = UCase(Trim(lastNumType))
        If type = "DAYS" Then
            retval.LastDateType = LastDateType.Days
        ElseIf type = "MONTHS" Then
            retval.LastDateType = LastDateType.Months
        Else
            retval.LastDateType = LastDateType.None
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Copies the arguments straight onto a new PatientSearchCriteria with no trimming or
    ''' validation, and never returns Nothing.
    ''' </summary>
    Public Shared Function MakePatientSearchCriteria(ByVal type As PatientCriteriaType, ByVal DisplayName As String, ByVal CompareType As String, ByVal condIsNot As Boolean, ByVal val1 As String, ByVal val2 As String) As SearchCriteria
        Dim retval As PatientSearchCriteria
        retval = New PatientSearchCriteria
        retval.CriteriaDisplayName = DisplayName
        retval.Not = condIsNot
        retval.CompareType = CompareType
        retval.Value1 = val1
        retval.Value2 = val2
        retval.PatientCriteriaType = type
        Return retval
    End Function
    Public Shared Function MakeApptSearchCriteria(ByVal staffCode As String, ByVal condIsNot As Boolean, ByVal dateFrom As Date, ByVal dateTo As Date, ByVal lastNum As Integer, ByVal lastNumType As String) As SearchCriteria
        Dim type As String
        Dim staffSet As Boolean
        Dim retval As AppointmentSearchCriteria
        retval = New AppointmentSearchCriteria
        ' staffSet records whether any condition was given: a non-blank staff code, a negated
        ' condition, either date later than Date.MinValue (the default for an unset Date), or a
        ' positive lastNum. A blank or all-space staffCode leaves StaffCode unassigned.
        If Trim(staffCode) <> "" Then
            retval.StaffCode = staffCode
            staffSet = True
        End If
        retval.Not = condIsNot
        If condIsNot Then
            staffSet = True
        End If
        retval.DateFrom = dateFrom
        retval.DateTo = dateTo
        retval.LastDateVal = lastNum
        If dateFrom > Date.MinValue OrElse dateTo > Date.MinValue OrElse lastNum > 0 Then
            staffSet = True
        End If
        type = UCase(Trim(lastNumType))
        If type = "DAYS" Then
            retval.LastDateType = LastDateType.Days
        ElseIf type = "MONTHS" Then
            retval.LastDateType = LastDateType.Months
        Else
            retval.LastDateType = LastDateType.None
        End If
        ' If nothing was set (for example staffCode "  ", condIsNot False, both dates
        ' Date.MinValue and lastNum 0), the built object is dropped and Nothing is returned.
        If staffSet Then

            Return retval
        End If
        Return Nothing


    End Function

    ''' <summary>
    ''' The criteria class is chosen from type after upper-casing, so "Vaccine" and "VACCINE" both
    ''' match. Every element of list is added to CriteriaListItems and must be a SearchListItem,
    ''' because For Each casts each one. A Nothing list adds no items.
    ''' </summary>
    Public Shared Function MakeSearchCriteria(ByVal list As ArrayList, _
                                              ByVal condIsNot As Boolean, _
                                              ByVal type As String, _
                                              ByVal dateFrom As Date, _
                                              ByVal dateTo As Date, _
                                              ByVal lastNum As Integer, _
                                              ByVal lastNumType As String) As SearchCriteria
        Dim retval As SearchCriteria
        Dim critItem As SearchListItem

        ' Once a case is chosen, the type parameter is reused below to hold the normalised
        ' lastNumType, because its original value is no longer needed.
        Select Case UCase(type)
            Case "MEDICAL HISTORY"
                retval = New MHSearchCriteria
                retval.Not = condIsNot
                If Not list Is Nothing Then
                    For Each critItem In list
                        retval.CriteriaListItems.Add(critItem)
                    Next
                End If
                retval.DateFrom = dateFrom
                retval.DateTo = dateTo
                retval.LastDateVal = lastNum

                type = UCase(Trim(lastNumType))
                If type = "DAYS" Then
                    retval.LastDateType = LastDateType.Days
                ElseIf type = "MONTHS" Then
                    retval.LastDateType = LastDateType.Months
                Else
                    retval.LastDateType = LastDateType.None
                End If


            Case "VACCINE"
                retval = New VaccSearchCriteria
                retval.Not = condIsNot
                If Not list Is Nothing Then
                    For Each critItem In list
                        retval.CriteriaListItems.Add(critItem)
                    Next
                End If
                retval.DateFrom = dateFrom
                retval.DateTo = dateTo
                retval.LastDateVal = lastNum


                type = UCase(Trim(lastNumType))
                If type = "DAYS" Then
                    retval.LastDateType = LastDateType.Days
                ElseIf type = "MONTHS" Then
                    retval.LastDateType = LastDateType.Months
                Else
                    retval.LastDateType = LastDateType.None
                End If

            Case "PAP"
                retval = New PapSearchCriteria
                retval.Not = condIsNot
                If Not list Is Nothing Then
                    For Each critItem In list
                        retval.CriteriaListItems.Add(critItem)
                    Next
                End If
                retval.DateFrom = dateFrom
                retval.DateTo = dateTo
                retval.LastDateVal = lastNum


                type = UCase(Trim(lastNumType))
                If type = "DAYS" Then
                    retval.LastDateType = LastDateType.Days
                ElseIf type = "MONTHS" Then
                    retval.LastDateType = LastDateType.Months
                Else
                    retval.LastDateType = LastDateType.None
                End If
            ' CURRENTRX criteria take only the negation flag and the list items; dateFrom, dateTo,
            ' lastNum and lastNumType are ignored in this case.
            Case "CURRENTRX"
                retval = New CurrRxSearchCriteria
                retval.Not = condIsNot
                If Not list Is Nothing Then
                    For Each critItem In list
                        retval.CriteriaListItems.Add(critItem)
                    Next
                End If


            Case "PASTRX"
                retval = New PastRxSearchCriteria
                retval.Not = condIsNot
                If Not list Is Nothing Then
                    For Each critItem In list
                        retval.CriteriaListItems.Add(critItem)
                    Next
                End If
                retval.DateFrom = dateFrom
                retval.DateTo = dateTo
                retval.LastDateVal = lastNum


                type = UCase(Trim(lastNumType))
                If type = "DAYS" Then
                    retval.LastDateType = LastDateType.Days
                ElseIf type = "MONTHS" Then
                    retval.LastDateType = LastDateType.Months
                Else
                    retval.LastDateType = LastDateType.None
                End If
            ' MEASURE, like any type not listed, leaves retval unassigned, so the function returns
            ' Nothing.
            Case "MEASURE"

        End Select
        Return retval
    End Function
End Class
