' Shared suppliers of the pick-lists used to build search criteria, each returning an ArrayList of
' SearchListItem or measure-type objects. The database-backed lists borrow a handler from the
' DBPoolHandlerFactory pool, read rows through it, rethrow any failure and hand the handler back
' in Finally. The drug class list comes from the therapeutic-class layer, the Pap list is built in
' memory, and the measurement types are loaded once and cached in a shared field guarded by a
' lock.
Imports System.Collections
Imports HWSCommon

Public Class SearchListFactory

    ''' <summary>
    ''' Cache for GetMeasurementTypes. It is Nothing until the first call fills it, and after that
    ''' it is shared by every caller for the life of the process.
    ''' </summary>
    Private Shared mMeasureList As ArrayList
    ' Returns medical history condition names
    Public Shared Function GetMedicalHistory() As ArrayList
        Dim retval As New ArrayList

        ' Ordering by name puts all rows for one name next to each other, which the grouping loop
        ' below relies on.
        Dim SQLStmt As String = "select MED_LOOKUP_NAME,MED_LOOKUP_CODE,MED_LOOKUP_TYPE " & _
                                " from MED_CODE_LOOKUP " & _
                                "where (MED_CODE_DELETED = '0' or MED_CODE_DELETED is null) " & _
                                "order by MED_LOOKUP_NAME"
        Dim rs As IDataReader
        Dim aItem As SearchListItem
        Dim lastId As String
        Dim lookupName As String
        Dim dbt As IDBHandler
        ' The handler is taken before Try, so if getting one fails the error propagates without
        ' reaching the Finally.
        dbt = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try

            rs = dbt.executeQry(SQLStmt)
            Do While rs.Read()
                lookupName = rs("MED_LOOKUP_NAME").ToString
                ' Rows are merged by name. Consecutive rows with the same MED_LOOKUP_NAME become
                ' one item whose CriteriaListRef is the first row's code and whose
                ' CriteriaListRefList holds every code. Example: rows (Asthma, A1) and (Asthma,
                ' A2) give one item with ref A1 and list A1, A2.
                If lookupName <> lastId Then
                    aItem = New SearchListItem
                    aItem.CriteriaListRef = rs("MED_LOOKUP_CODE").ToString
                    aItem.CriteriaListName = lookupName
                    aItem.CriteriaOther = rs("MED_LOOKUP_TYPE").ToString()
                    ' An item with a blank name or code is not added and lastId is not advanced,
                    ' so the next row with that name starts a new item rather than merging.
                    If Trim(aItem.CriteriaListName) <> "" AndAlso Trim(aItem.CriteriaListRef) <> "" Then
                        aItem.CriteriaListRefList.Add(rs("MED_LOOKUP_CODE").ToString)
                        retval.Add(aItem)
                        lastId = lookupName
                    End If

                Else
                    If Trim(aItem.CriteriaListName) <> "" AndAlso Trim(aItem.CriteriaListRef) <> "" Then

                        aItem.CriteriaListRefList.Add(rs("MED_LOOKUP_CODE").ToString)
                    End If
                End If
            Loop
        Catch ex As Exception
            Throw
        Finally
            ' The handler goes back to the pool whether or not the read succeeds.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbt, False)
        End Try



        Return retval

    End Function


    Public Shared Function GetMedicalHistory(ByVal start As String) As ArrayList
        Dim retval As New ArrayList

        ' The prefix is upper-cased and each single quote doubled before it is formatted into the
        ' LIKE pattern, so "o'br" becomes LIKE 'O''BR%'. Rows are then grouped by name exactly as
        ' in the parameterless overload.
        start = UCase(start)
        start = Replace(start, "'", "''")
        Dim SQLStmt As String = "select MED_LOOKUP_NAME,MED_LOOKUP_CODE,MED_LOOKUP_TYPE " & _
                                " from MED_CODE_LOOKUP " & _
                                "where MED_LOOKUP_NAME like '{0}%' and (MED_CODE_DELETED = '0' or MED_CODE_DELETED is null) " & _
                                " order by MED_LOOKUP_NAME"

        SQLStmt = String.Format(SQLStmt, start)
        Dim rs As IDataReader
        Dim aItem As SearchListItem
        Dim lastId As String
        Dim lookupName As String
        Dim dbt As IDBHandler
        dbt = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try

            rs = dbt.executeQry(SQLStmt)
            Do While rs.Read()
                lookupName = rs("MED_LOOKUP_NAME").ToString
                If lookupName <> lastId Then
                    aItem = New SearchListItem
                    aItem.CriteriaListRef = rs("MED_LOOKUP_CODE").ToString
                    aItem.CriteriaListName = lookupName
                    aItem.CriteriaOther = rs("MED_LOOKUP_TYPE").ToString()
                    If Trim(aItem.CriteriaListName) <> "" AndAlso Trim(aItem.CriteriaListRef) <> "" Then
                        aItem.CriteriaListRefList.Add(rs("MED_LOOKUP_CODE").ToString)
                        retval.Add(aItem)
                        lastId = lookupName
                    End If

                Else
                    If Trim(aItem.CriteriaListName) <> "" AndAlso Trim(aItem.CriteriaListRef) <> "" Then

                        aItem.CriteriaListRefList.Add(rs("MED_LOOKUP_CODE").ToString)
                    End If
                End If
            Loop
        Catch ex As Exception
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbt, False)
        End Try



        Return retval

    End Function

    Public Shared Function GetDrugClassListByName() As ArrayList
        Dim retArray As New ArrayList
        Dim ftClasses As New MIMS.Abbreviated.FT.TherapeuticClassFTLayer
        Dim classes As MIMS.Abbreviated.Collections.TherapeuticClasses
        Dim tmp As SearchListItem
        Dim c As MIMS.Abbreviated.TherapeuticClass

        ' Only leaf classes are listed. Each becomes an item named by its class name, with its
        ' class code as CriteriaListID and CriteriaType "TherapeuticClass".
        classes = ftClasses.GetAllLeafClasses()
        For Each c In classes
            tmp = New SearchListItem
            tmp.CriteriaListName = c.ClassName
            tmp.CriteriaListID = c.ClassCode
            tmp.CriteriaType = "TherapeuticClass"
            retArray.Add(tmp)
        Next
        Return retArray
    End Function

    Public Shared Sub GetDrugGenericListByName(ByVal start As String, ByVal ar As ArrayList)

    End Sub


    Public Shared Sub GetDrugProductListByName(ByVal start As String, ByVal ar As ArrayList)

    End Sub

    ' Returns vaccine names
    Public Shared Function GetVaccineList() As ArrayList
        Dim retval As New ArrayList

        ' No ORDER BY is given, so vaccines come back in whatever order the database returns them.
        Dim SQLStmt As String = "select HVACM_ID,HVACM_VAC_NAME from HVACCINE_MASTER where (HVACM_ISDEL = '0' or HVACM_ISDEL is null)"
        Dim rs As IDataReader
        Dim aItem As SearchListItem
        Dim dbt As IDBHandler
        dbt = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try

            rs = dbt.executeQry(SQLStmt)
            Do While rs.Read()
                aItem = New SearchListItem
                aItem.CriteriaListName = rs("HVACM_VAC_NAME").ToString
                ' CInt throws on an ID that is not numeric, which ends the read and is passed
                ' to the caller. Items with an ID of 0 or below are dropped.
                aItem.CriteriaListID = CInt(rs("HVACM_ID").ToString)
                If Trim(aItem.CriteriaListName) <> "" AndAlso aItem.CriteriaListID > 0 Then
                    retval.Add(aItem)
                End If

            Loop
        Catch ex As Exception
            Throw

        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbt, False)
        End Try



        Return retval

    End Function

    ''' <summary>
    ''' Built in memory with no database call. IDs run 0 to 12 in list order with "Any" at 0, and a
    ''' new list is returned on each call, so a caller can change it without affecting later calls.
    ''' </summary>
    Public Shared Function GetPapList() As ArrayList
        Dim retval As New ArrayList

        Dim aItem As SearchListItem
        aItem = New SearchListItem
        aItem.CriteriaListName = "Any"
        aItem.CriteriaListID = 0
        retval.Add(aItem)
        aItem = New SearchListItem
        aItem.CriteriaListName = "Negative"
        aItem.CriteriaListID = 1
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "Unsatisfactory"
        aItem.CriteriaListID = 2
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "Inflamatory"
        aItem.CriteriaListID = 3
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "CIN1"
        aItem.CriteriaListID = 4
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "CIN2"
        aItem.CriteriaListID = 5
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "CIN3"
        aItem.CriteriaListID = 6
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "InvasiveCa"
        aItem.CriteriaListID = 7
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "Atrophic"
        aItem.CriteriaListID = 8
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "Atypia"
        aItem.CriteriaListID = 9
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "LowGradeAbnormality"
        aItem.CriteriaListID = 10
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "HighGradeAbnormality"
        aItem.CriteriaListID = 11
        retval.Add(aItem)

        aItem = New SearchListItem
        aItem.CriteriaListName = "Inconclusive"
        aItem.CriteriaListID = 12
        retval.Add(aItem)

        Return retval
    End Function

    Public Shared Function GetMeasurementTypes() As ArrayList
        ' The lock makes the null check and the fill one step, so concurrent first calls fill the
        ' cache only once. Later calls return the same ArrayList instance, so a caller that
        ' changes it changes it for everyone.
        SyncLock GetType(SearchListFactory)
            If Not mMeasureList Is Nothing Then Return mMeasureList

            Dim tmpList As New ArrayList
            ' The types are filled into a local list first, so if fillTypes throws, mMeasureList
            ' stays Nothing and the next call tries again. Each element is then cast to
            ' MeasureSelectType as it is copied.
            HWSCommon.MeasureSelectType.fillTypes(tmpList)
            mMeasureList = New ArrayList
            Dim mt As MeasureSelectType

            For Each mt In tmpList
                mMeasureList.Add(mt)
            Next

            Return mMeasureList
        End SyncLock
    End Function

End Class
