' Loads PAT_ENC_ICPC2 rows into EncICPCTerm objects, writes them back through stored procedures,
' deletes them, and runs prefix keyword searches over code lookup tables. Each public method
' builds its SQL text, borrows a handler from the DBPoolHandlerFactory pool and gives it back
' afterwards, and traces then rethrows any error. Both loaders pass every row through
' populateObject, so loaded items start out as existing and unchanged, which later steers Save
' towards an update. EncICPCTerms is a bindable list that wires each inserted item's events, so an
' item can remove itself and its edits are reported as ItemChanged.
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient

Imports HWSCommon.Enums
Imports HWSCommon.ErrorHandler
Imports System.Data.SqlTypes
Imports HWSCommon
Public Class EncICPCTermDBLayer
    Private Const TABLE_NAME As String = "PAT_ENC_ICPC2"
    Private Const INS_PROC As String = "PAT_ENC_ICPC2_INSERT"
    Private Const UPD_PROC As String = "PAT_ENC_ICPC2_UPDATE"
    ''' <summary>
    ''' Column names read by populateObject; the queries below spell the table and column names out
    ''' in their own SQL text.
    ''' </summary>
    Private Const ID_FIELD As String = "PAT_ENC_ICPC2_ID"
    Private Const ENC_ID As String = "PATIENT_E_ID"

    Public Sub New()
        ' NOP
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into item, so the caller must already have called Read and
    ''' got True. The column set must match what Save writes, or a load-then-save round trip will
    ''' lose values.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As EncICPCTerm, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.ICPCCODE = DBFunction.DBtoString(reader.Item("ICPCCODE").ToString)
        item.TERMCODE = DBFunction.DBtoString(reader.Item("TERMCODE").ToString)
        item.ICPCCODE6 = DBFunction.DBtoString(reader.Item("ICPCCODE6").ToString)
        item.Name = DBFunction.DBtoString(reader.Item("CODE_NAME").ToString)
        item.CodeType = DBFunction.DBToCodeType(reader.Item("CODE_TYPE").ToString)
        item.IsDeleted = DBFunction.DBToBool(reader.Item("CODE_DELETED").ToString)
        item.IsActive = DBFunction.DBToBool(reader.Item("CODE_ACTIVE").ToString)
        item.Severity = DBFunction.DBToSeverity(reader.Item("CODE_SEVERITY").ToString)
        item.Side = DBFunction.dbToSide(reader.Item("CODE_SIDE").ToString)
        item.DurationTime = DBFunction.DBToInt(reader, "CODE_DURATION_TIME", False)
        item.DurationType = DBFunction.DBtoString(reader.Item("CODE_DURATION_TYPE").ToString)
        item.Absent = DBFunction.DBToBool(reader.Item("CODE_ABSENT").ToString)
        item.MedCode = DBFunction.DBtoString(reader.Item("MED_LOOKUP_CODE").ToString)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.AppointmentID = FBDBFunction.DBToNullInt(reader, "APPOINTMENT_ID")
        ' The history type is stored as text and converted here; Save writes it back as the enum's
        ' integer in text form, so the two conversions must stay in step.
        item.HistoryType = modPCEHR.StringToMedicalHistoryType(FBDBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_TYPE")))

        ' Done before EndEdit so the property sets above leave the loaded item neither dirty nor
        ' new.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    Public Shared Sub delete(ByVal item As EncICPCTerm)
        Dim h As IDBHandler
        Dim delstr As String
        ' An ID of zero or less means the item has no row yet, so there is nothing to delete and
        ' the method returns quietly.
        If item.ID <= 0 Then Exit Sub
        delstr = "execute procedure PAT_ENC_ICPC2_DELETE(" & item.ID & ")"
        Try
            h = DBPoolHandlerFactory.GetInstance.getNewHandler
            h.executeCmd((delstr))
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader EncICPCTerm method delete:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills either the supplied item or a new one from the first row only, and ignores any further
    ''' rows. If no row is returned, the result stays Nothing even when i was passed in, so callers
    ''' must check for Nothing.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As EncICPCTerm = Nothing) As EncICPCTerm
        Dim h As IDBHandler
        Dim reader As IDataReader

        Try

            h = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = h.executeQry(str)

            If reader.Read Then
                If i Is Nothing Then
                    getSingle = New EncICPCTerm
                Else
                    getSingle = i
                End If
                populateObject(getSingle, reader)
            End If

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader EncICPCTerm method getSingle:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try

    End Function

    ''' <summary>
    ''' Appends one new EncICPCTerm per row to vcoll when it is given, keeping what it already
    ''' holds, or else to a new EncICPCTerms. It returns the list even when no rows match. On an
    ''' error, the rows added before the failure stay in the list.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String, Optional ByVal vcoll As IList = Nothing) As IList
        Dim h As IDBHandler
        Dim reader As IDataReader
        Dim temp As EncICPCTerm

        If vcoll Is Nothing Then
            getCollection = New EncICPCTerms
        Else
            getCollection = vcoll
        End If

        Try

            h = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = h.executeQry(str)

            Do While reader.Read
                temp = New EncICPCTerm
                populateObject(temp, reader)
                getCollection.Add(temp)
            Loop

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader EncICPCTerm method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try

    End Function

    Public Shared Function GetByID(ByVal id As Integer) As EncICPCTerm
        ' Returns Nothing when no row has this ID.
        GetByID = getSingle("select * from PAT_ENC_ICPC2 where PAT_ENC_ICPC2_ID = " & id)
    End Function

    Public Shared Function GetByEncID(ByVal id As Integer, ByVal e As EncICPCTerms) As EncICPCTerms
        ' The rows are appended to e, so items already in that list are kept.
        GetByEncID = getCollection("select * from PAT_ENC_ICPC2 where PATIENT_E_ID = " & id, e)
    End Function

    ''' <summary>
    ''' Returns the patient's terms across all encounters, with one entry per Display text, ignoring
    ''' case and surrounding spaces. The list is sorted using the items' own comparison, and each
    ''' item is then checked only against the last kept item. For example, a sorted "Asthma",
    ''' "ASTHMA ", "Cough" keeps "Asthma" and "Cough".
    ''' </summary>
    Public Shared Function GetUniqueByPatientID(ByVal id As Integer) As ArrayList
        Dim ct As New ArrayList
        Dim temp As EncICPCTerm
        Dim i As Integer
        Dim prev As String

        getCollection("select * from PAT_ENC_ICPC2 where  PATIENT_ID  = " & id, ct)

        If Not ct Is Nothing Then
            ct.Sort()
            ' i is not advanced after a removal, because RemoveAt shifts the next item into
            ' position i.
            Do While i < ct.Count
                temp = ct(i)
                If UCase(Trim(prev)) = UCase(Trim(temp.Display)) Then
                    ct.RemoveAt(i)
                Else
                    prev = temp.Display
                    i = i + 1
                End If
            Loop
        End If

        Return ct
    End Function

    ''' <summary>
    ''' Builds one procedure call with the arguments in a fixed order. An insert selects from the
    ''' insert procedure so it can read back the new IDs, and it adds the AddToHistory flag. An
    ''' update executes the update procedure with the ID first. If h is supplied, the caller owns it
    ''' and it is not freed here.
    ''' </summary>
    Public Shared Sub Save(ByVal item As EncICPCTerm, Optional ByVal h As IDBHandler = Nothing)
        Dim dr As IDataReader
        Dim handlerSupplied As Boolean
        Dim cmd As FbCommand
        Dim insert As Boolean = False
        Dim str As String

        If item.IsNew Then
            str = "select * from PAT_ENC_ICPC2_INSERT("
            insert = True
        Else
            str = "execute procedure PAT_ENC_ICPC2_UPDATE("
            str &= item.ID & ","
        End If

        str &= DBFunction.IntToDB(item.EncounterID) & ","
        str &= DBFunction.StringToDB(item.ICPCCODE, False, True, True) & ","
        str &= DBFunction.StringToDB(item.TERMCODE, False, True, True) & ","
        str &= DBFunction.StringToDB(item.ICPCCODE6, False, True, True) & ","
        str &= DBFunction.StringToDB(item.Name, False, True, True) & ","
        str &= DBFunction.CodeTypeToDB(item.CodeType) & ","
        str &= DBFunction.BoolToDB(item.IsDeleted) & ","
        str &= DBFunction.BoolToDB(item.IsActive) & ","
        str &= DBFunction.SeverityToDB(item.Severity) & ","
        str &= DBFunction.SideTodb(item.Side) & ","
        str &= DBFunction.IntToDB(item.DurationTime) & ","
        str &= DBFunction.StringToDB(item.DurationType, False, True, True) & ","
        str &= DBFunction.BoolToDB(item.Absent) & ","
        ' MedCode is bound below as a command parameter instead of being pasted into the text.
        str &= "@medcode,"
        str &= DBFunction.IntToDB(item.PatientID) & ","

        If insert Then
            str &= DBFunction.BoolToDB(item.AddToHistory) & ","
        End If

        str &= FBDBFunction.IntNullToDB(item.AppointmentID) & ","
        ' Written as the enum's integer, turned into a string and quoted.
        str &= DBFunction.StringToDB(CStr(CInt(item.HistoryType)), False, True, True)

        str = str.TrimEnd(","c)
        str &= ")"

        Try

            If h Is Nothing Then
                handlerSupplied = False
                h = DBPoolHandlerFactory.GetInstance.getNewHandler
            Else
                handlerSupplied = True

            End If
            cmd = h.getCommand
            cmd.Parameters.Add("@medcode", FbDbType.VarChar).Value = item.MedCode
            cmd.CommandText = str

            ' An insert always runs, but an update is sent only when the item is dirty.
            If insert Then
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' Column 0 carries the new row ID; HISTORY_ID is read by name.
                    item.ID = CInt(dr.Item(0))
                    item.HistInsertedID = DBFunction.DBToInt(dr, "HISTORY_ID", False)
                End If
                dr.Close()
            ElseIf item.IsDirty Then ' changing protect from and empty query
                cmd.ExecuteNonQuery()
            End If

            ' Flags are cleared even when a clean item skipped the update, so a second Save is
            ' also a no-op.
            item.clearDirty()
            item.clearNew()

            ' The handler is released only when this method borrowed it. The error path passes
            ' True instead of False.
            If handlerSupplied = False Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
            End If
        Catch ex As Exception
            If handlerSupplied = False Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(h, True)
            End If
            Trace.WriteLineIf(TraceBS.Enabled, "Error saving EncICPCTerm method save:" & ex.Message)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Prefix search on lookup names. The key is trimmed, upper-cased and has its quotes doubled,
    ''' and % is appended, so " o'b" becomes LIKE 'O''B%'. Rows count as not deleted when the flag
    ''' is null or '0'. A blank key returns Nothing without querying.
    ''' </summary>
    Public Shared Function DocleKeywordSearch(ByVal key As String, ByVal type As HWSCommon.Enums.ICPCCodeType) As DataTable
        Dim h As IDBHandler
        Dim qry As String = "SELECT *  FROM MED_CODE_LOOKUP where (MED_LOOKUP_NAME LIKE '{0}') and (MED_CODE_DELETED is null or MED_CODE_DELETED = '0') order by MED_LOOKUP_NAME"

        If Trim(key) = "" Then Return Nothing

        qry = String.Format(qry, UCase(Trim(key)).Replace("'", "''") & "%")

        ' Acquired before Try, so the Finally block only frees a handler that was actually
        ' obtained.
        h = DBPoolHandlerFactory.GetInstance.getNewHandler

        Try

            DocleKeywordSearch = h.getDataTable(qry)
            DocleKeywordSearch.TableName = "TERMS"

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader EncICPCTerm method DocleKeywordSearch:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
    End Function

    ''' <summary>
    ''' Matches keywords by prefix and joins each keyword through ICPC2LNK to its active terms. The
    ''' PLAN clause fixes the index used for each table. The key is prepared as in
    ''' DocleKeywordSearch, so "asth" becomes LIKE 'ASTH%'.
    ''' </summary>
    Public Shared Function KeywordSearch(ByVal key As String, ByVal type As HWSCommon.Enums.ICPCCodeType) As DataTable
        Dim h As IDBHandler
        Dim qry As String = "SELECT ICPC2TRM.TERMID, ICPC2TRM.TERM30,ICPC2TRM.NALAN50, ICPC2TRM.ICPCCODE, ICPC2TRM.TERMCODE " & _
                            " FROM ICPC2KEY, ICPC2TRM, ICPC2LNK WHERE ICPC2KEY.KEYWORD_ID = ICPC2LNK.KEYID " & _
                            "And ICPC2TRM.TERMID = ICPC2LNK.TERMID AND ICPC2KEY.KEYWORD LIKE '{0}'  AND ICPC2TRM.STATUS = 'A' " & _
                            "PLAN JOIN (ICPC2KEY INDEX (IND_ICPC2KEY_KEYWORD),ICPC2LNK INDEX (LNK_KEYID_FK),ICPC2TRM INDEX (ICPC2TRM_PK))"

        If Trim(key) = "" Then Return Nothing
        ' DIAGNOSIS swaps in the same query with an extra filter on COMPONENT from 30 to 69, both
        ' ends included.
        If type = HWSCommon.Enums.ICPCCodeType.DIAGNOSIS Then
            qry = "SELECT ICPC2TRM.TERMID, ICPC2TRM.TERM30,ICPC2TRM.NALAN50, ICPC2TRM.ICPCCODE, ICPC2TRM.TERMCODE " & _
        " FROM ICPC2KEY, ICPC2TRM, ICPC2LNK WHERE ICPC2KEY.KEYWORD_ID = ICPC2LNK.KEYID " & _
            "And ICPC2TRM.TERMID = ICPC2LNK.TERMID AND ICPC2KEY.KEYWORD LIKE '{0}'  AND ICPC2TRM.STATUS = 'A' " & _
        "and ICPC2TRM.COMPONENT >= 30 and ICPC2TRM.COMPONENT <= 69  " & _
                            "PLAN JOIN (ICPC2KEY INDEX (IND_ICPC2KEY_KEYWORD),ICPC2LNK INDEX (LNK_KEYID_FK),ICPC2TRM INDEX (ICPC2TRM_PK))"
        End If

        qry = String.Format(qry, UCase(Trim(key)).Replace("'", "''") & "%")

        h = DBPoolHandlerFactory.GetInstance.getNewHandler

        Try

            KeywordSearch = h.getDataTable(qry)
            KeywordSearch.TableName = "TERMS"

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader EncICPCTerm method KeywordSearch:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
    End Function
End Class

''' <summary>
''' Typed bindable list of EncICPCTerm. It relies on the insert and remove hooks below to keep its
''' event subscriptions matched to its contents.
''' </summary>
Public Class EncICPCTerms
    Inherits HWSCommon.BindingListAdapter
    Public Sub Add(ByVal item As EncICPCTerm)

        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As EncICPCTerm)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As EncICPCTerm
        Get
            Return CType(List(index), EncICPCTerm)
        End Get

        Set(ByVal value As EncICPCTerm)
            List(index) = CType(value, EncICPCTerm)
        End Set

    End Property

    ''' <summary>
    ''' Creates a blank item and goes through Add, so the new item gets its event handlers the same
    ''' way as any other.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim tmp As EncICPCTerm

        tmp = New EncICPCTerm
        Add(tmp)
        Return tmp
    End Function

    Private Sub addhandlers(ByVal item As EncICPCTerm)
        AddHandler item.RemoveMe, New EventHandler(AddressOf removemeHnd)
        AddHandler item.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf propChangedHnd)
    End Sub

    Private Sub removeHandlers(ByVal item As EncICPCTerm)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Handles an item's RemoveMe event by taking that item out of this list.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove(sender)
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Finds the item's current index by reference, so a property edit is reported at the right
        ' row.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Runs after each insert, so every added item is subscribed before listeners are notified.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(value)
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Unsubscribes a removed item, so later edits or RemoveMe events from it no longer reach this
    ''' list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(value)
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
