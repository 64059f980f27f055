''' <summary>
''' Clinical-search criterion on past prescriptions: patients prescribed (MIMS_PRESCRIPTION with its
''' MIMS_PRESCR_ITEM lines) a drug of one of the listed therapeutic classes (a positive
''' CriteriaListID, expanded to its product references as CurrRxSearchCriteria does) or a product
''' whose name starts with the item's name, dated (MIMS_PRESCRIPTION_DATE) within the range.
''' </summary>
Public Class PastRxSearchCriteria
    Inherits SearchCriteria

    Public Sub New()
        MyBase.New()

        Me.mvarPreText = "Had Past Rx "
        Me.mvarNotPreText = "Did Not Have Past Rx "

        Me.CriteriaType = "PASTRX"

    End Sub

    Public Overrides Function GetSql() As String
        Return BuildSql(False)
    End Function

    Public Overrides Function GetSaveSql() As String
        Return BuildSql(True)
    End Function

    ''' <summary>
    ''' With no list items Nothing is returned. When no item gives a term, every patient with any
    ''' prescription in the range qualifies, as with current medication.
    ''' </summary>
    Private Function BuildSql(ByVal forSave As Boolean) As String
        Dim SQL As String = Nothing
        Dim SLI As SearchListItem
        Dim oFT As New MIMS.Abbreviated.FT.PackSizeFTLayer
        Dim Ref As MIMS.Abbreviated.FT.Ref
        Dim refsqlWhere As String = ""

        If CriteriaListItems.Count > 0 Then
            If Me.Not Then
                SQL = "PATIENT_ID NOT IN "
            Else
                SQL = "PATIENT_ID IN "
            End If
            SQL = SQL & "(SELECT MIMS_PRESCRIPTION.PATIENT_ID FROM MIMS_PRESCRIPTION join MIMS_PRESCR_ITEM on MIMS_PRESCR_ITEM.MIMS_PRESCRIPTION_ID = MIMS_PRESCRIPTION.MIMS_PRESCRIPTION_ID where MIMS_PRESCRIPTION.PATIENT_ID IS NOT NULL "
            For Each SLI In Me.CriteriaListItems
                If SLI.CriteriaListID > 0 Then
                    For Each Ref In oFT.SearchRefByTherapeuticClass(CStr(SLI.CriteriaListID))
                        refsqlWhere = refsqlWhere & "MIMS_PR_ITEM_REF = '" & Replace(Trim(Ref.Ref), "'", "''") & "'"
                        refsqlWhere = refsqlWhere & " or "
                    Next
                ElseIf Trim(SLI.CriteriaListName) <> "" Then
                    refsqlWhere = refsqlWhere & "MIMS_PR_ITEM_PRODUCT_NAME like '" & Replace(SLI.CriteriaListName, "'", "''") & "%'"
                    refsqlWhere = refsqlWhere & " or "
                End If
            Next SLI
            If Trim(refsqlWhere) <> "" Then
                refsqlWhere = refsqlWhere.Remove(refsqlWhere.Length - 4)
                SQL = SQL & "and (" & refsqlWhere & ")"
            End If
            If forSave AndAlso Me.LastDateVal > 0 AndAlso LastDateType <> LastDateType.None Then
                SQL = SQL & " and MIMS_PRESCRIPTION_DATE >= {" & LastDateVal & "|" & CInt(LastDateType) & "}"
                SQL = SQL & " and MIMS_PRESCRIPTION_DATE <= {TODAY}"
            Else
                If Me.DateFrom.Date > Nothing Then
                    SQL = SQL & " and MIMS_PRESCRIPTION_DATE >= '" & Me.DateFrom.ToString("yyyy\/MM\/dd") & "'"
                End If
                If Me.DateTo.Date > Nothing Then
                    SQL = SQL & " and MIMS_PRESCRIPTION_DATE <= '" & Me.DateTo.ToString("yyyy\/MM\/dd") & "'"
                End If
            End If
            SQL = SQL & ")"
        End If

        Return SQL
    End Function
End Class
