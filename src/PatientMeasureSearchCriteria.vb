''' <summary>
''' Clinical-search criterion on a measurement (PATIENT_MEASUREMENTS, MeasureCode is the type's
''' PAT_MEA_GPCODE): patients with a reading whose first value (PAT_MEA_NUM1), or second value when
''' IsSecondField (PAT_MEA_NUM2, the diastolic of a blood pressure), passes CompareType against
''' Value1 (and Value2 for "Between"). With no compare type any reading counts. LastMeasure looks
''' only at each patient's latest reading (PAT_MEA_LAST_MEASURE). Dates limit PAT_MEA_RECDATE, as
''' in the other criteria.
''' </summary>
Public Class PatientMeasureSearchCriteria
    Inherits SearchCriteria

    Private mvarMeasureCode As String
    Private mvarLastMeasure As Boolean
    Private mvarIsSecondField As Boolean

    Public Sub New()
        MyBase.New()
        Me.mvarPreText = "Has Measurement "
        Me.mvarNotPreText = "Does Not Have Measurement "
        Me.CriteriaType = "MEASURE"
    End Sub

    Public Property MeasureCode() As String
        Get
            Return mvarMeasureCode
        End Get
        Set(ByVal Value As String)
            mvarMeasureCode = Value
        End Set
    End Property

    Public Property LastMeasure() As Boolean
        Get
            Return mvarLastMeasure
        End Get
        Set(ByVal Value As Boolean)
            mvarLastMeasure = Value
        End Set
    End Property

    Public Property IsSecondField() As Boolean
        Get
            Return mvarIsSecondField
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSecondField = Value
        End Set
    End Property

    Public Overrides Function GetSql() As String
        Return BuildSql(False)
    End Function

    Public Overrides Function GetSaveSql() As String
        Return BuildSql(True)
    End Function

    ''' <summary>
    ''' Without a measure code there is nothing to test and Nothing is returned. The values are
    ''' written as numbers (Val), so text cannot reach the SQL.
    ''' </summary>
    Private Function BuildSql(ByVal forSave As Boolean) As String
        If Trim(Me.MeasureCode) = "" Then Return Nothing
        Dim SQL As String
        Dim col As String = If(Me.IsSecondField, "PAT_MEA_NUM2", "PAT_MEA_NUM1")
        Dim v1 As String = Val(Me.Value1).ToString(Globalization.CultureInfo.InvariantCulture)
        Dim v2 As String = Val(Me.Value2).ToString(Globalization.CultureInfo.InvariantCulture)

        If Me.Not Then
            SQL = "PATIENT_ID NOT IN "
        Else
            SQL = "PATIENT_ID IN "
        End If
        SQL = SQL & "(SELECT PATIENT_ID FROM PATIENT_MEASUREMENTS where PATIENT_ID IS NOT NULL "
        SQL = SQL & "and PAT_MEA_GPCODE = '" & Replace(Trim(Me.MeasureCode), "'", "''") & "'"
        If Me.LastMeasure Then
            SQL = SQL & " and PAT_MEA_LAST_MEASURE = '1'"
        End If
        Select Case Trim(UCase(Me.CompareType))
            Case "=", "<>", ">", ">=", "<", "<="
                SQL = SQL & " and " & col & " " & Trim(Me.CompareType) & " " & v1
            Case "BETWEEN"
                SQL = SQL & " and " & col & " >= " & v1 & " and " & col & " <= " & v2
        End Select
        If forSave AndAlso Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
            SQL = SQL & " and PAT_MEA_RECDATE >= {" & LastDateVal & "|" & CInt(LastDateType) & "}"
            SQL = SQL & " and PAT_MEA_RECDATE <= {TODAY}"
        Else
            If Me.DateFrom.Date > Nothing Then
                SQL = SQL & " and PAT_MEA_RECDATE >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
            End If
            If Me.DateTo.Date > Nothing Then
                SQL = SQL & " and PAT_MEA_RECDATE <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
            End If
        End If
        SQL = SQL & ")"
        Return SQL
    End Function
End Class
