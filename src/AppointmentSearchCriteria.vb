''' <summary>
''' Clinical-search criterion on appointments: patients with an appointment, with StaffCode's
''' doctor when one is given (APPOINTMENT_DOCTOR_CODE), on APPOINTMENT_FOR_DATE within the dates or
''' the last LastDateVal days/months. SearchCriteriaFactory.MakeApptSearchCriteria builds it only
''' when something is set.
''' </summary>
Public Class AppointmentSearchCriteria
    Inherits SearchCriteria

    Private mvarStaffCode As String

    Public Sub New()
        MyBase.New()
        Me.mvarPreText = "Had Appointment "
        Me.mvarNotPreText = "Did Not Have Appointment "
        Me.CriteriaType = "APPOINTMENT"
    End Sub

    Public Property StaffCode() As String
        Get
            Return mvarStaffCode
        End Get
        Set(ByVal Value As String)
            mvarStaffCode = Value
        End Set
    End Property

    Public Overrides Function GetSql() As String
        Return BuildSql(False)
    End Function

    Public Overrides Function GetSaveSql() As String
        Return BuildSql(True)
    End Function

    ''' <summary>
    ''' The relative range ("last n days/months") is used whenever it is set: now it is worked out
    ''' against today, in the saved form it is written as tokens.
    ''' </summary>
    Private Function BuildSql(ByVal forSave As Boolean) As String
        Dim SQL As String
        If Me.Not Then
            SQL = "PATIENT_ID NOT IN "
        Else
            SQL = "PATIENT_ID IN "
        End If
        SQL = SQL & "(SELECT PATIENT_ID FROM APPOINTMENT where PATIENT_ID IS NOT NULL"
        If Trim(Me.StaffCode) <> "" Then
            SQL = SQL & " and APPOINTMENT_DOCTOR_CODE = '" & Replace(Trim(Me.StaffCode), "'", "''") & "'"
        End If
        If Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
            If forSave Then
                SQL = SQL & " and APPOINTMENT_FOR_DATE >= {" & LastDateVal & "|" & CInt(LastDateType) & "}"
                SQL = SQL & " and APPOINTMENT_FOR_DATE <= {TODAY}"
            Else
                Dim fromDate As Date
                If LastDateType = LastDateType.Days Then
                    fromDate = Today.AddDays(-LastDateVal)
                Else
                    fromDate = Today.AddMonths(-LastDateVal)
                End If
                SQL = SQL & " and APPOINTMENT_FOR_DATE >= '" & fromDate.ToString("yyyy\/MM\/dd") & "'"
                SQL = SQL & " and APPOINTMENT_FOR_DATE <= '" & Today.ToString("yyyy\/MM\/dd") & "'"
            End If
        Else
            If Me.DateFrom.Date > Nothing Then
                SQL = SQL & " and APPOINTMENT_FOR_DATE >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
            End If
            If Me.DateTo.Date > Nothing Then
                SQL = SQL & " and APPOINTMENT_FOR_DATE <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
            End If
        End If
        SQL = SQL & ")"
        Return SQL
    End Function

    ''' <summary>
    ''' For example "Had Appointment with DR1 in the last 6 Months".
    ''' </summary>
    Public Overrides Function GetDisplayText() As String
        Dim s As String
        If Me.Not Then
            s = mvarNotPreText.TrimEnd()
        Else
            s = mvarPreText.TrimEnd()
        End If
        If Trim(Me.StaffCode) <> "" Then s = s & " with " & Trim(Me.StaffCode)
        If Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
            s = s & " in the last " & LastDateVal & " " & LastDateType.ToString
        Else
            If Me.DateFrom > Nothing Then s = s & " and Date >= " & Me.DateFrom.ToString("dd\/MM\/yyyy")
            If Me.DateTo > Nothing Then s = s & " and Date <= " & Me.DateTo.ToString("dd\/MM\/yyyy")
        End If
        Return s
    End Function
End Class
