' Keeps one instrument record in memory and moves it to and from the INSTRUMENT table of a
' Firebird database. Instrument holds the current values, a snapshot for undo and a row state.
' Every property setter goes through [Set], which raises PropertyChanged and moves an Unchanged
' row to Modified. InstrumentDBLayer.Save reads that row state to choose insert, update or delete,
' then calls AcceptChanges. The loaders fill new objects inside BeginEdit/EndEdit and reset them
' to Unchanged. InstrumentDBLayer also describes the table's fields to the search framework, which
' reaches it through Instrument.getSearchableObject.
Imports System.ComponentModel
Imports HWSCommon
Imports HWSCommon.DBFunction
Imports GPC.Application.Common
Imports GPC.Application.Common.ObjectState

Public Class Instrument
    Implements INotifyPropertyChanged
    Implements IEditableObject
    Implements IHDataObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Live values exposed by the properties. The E_ fields below hold the copy SaveState takes
    ''' when an edit starts, and RestoreState writes that copy back through the setters on cancel.
    ''' </summary>
    Private _InstrumentID As Integer
    Private _PatientID As Integer
    Private _CreateDate As Date
    Private _UsedDate As Date
    Private _InstrumentName As String
    Private _LoadNumber As String
    Private _Notes As String
    Private _Deleted As Boolean

    Private E_InstrumentID As Integer
    Private E_PatientID As Integer
    Private E_CreateDate As Date
    Private E_UsedDate As Date
    Private E_InstrumentName As String
    Private E_LoadNumber As String
    Private E_Notes As String
    Private E_Deleted As Boolean

    ''' <summary>
    ''' Tells Save what to do with this object: Added inserts, Modified updates and Deleted removes
    ''' the row. AcceptChanges returns it to Unchanged, so a repeat Save writes nothing.
    ''' </summary>
    Private _rowstate As ObjectState
    ' set state to deleted
    Public Sub SetDelete() Implements GPC.Application.Common.IHDataObject.SetDelete
        ' The current state is not checked here. Save acts on Deleted only when InstrumentID is
        ' above zero, so an object never inserted (ID 0) produces no DELETE.
        _RowState = ObjectState.Deleted
    End Sub
    ' set state to modified
    Public Sub SetModified() Implements GPC.Application.Common.IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub
    ' set state to added
    Public Sub SetAdded() Implements GPC.Application.Common.IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub
    ' get the rowstate
    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState Implements IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property
    ' inform the object that it has been updated since it was loaded/saved from the DB
    Protected Sub RowUpdated()
        ' Added and Deleted are left as they are, so editing a new or removed object never turns
        ' it into an update.
        If _RowState = ObjectState.Unchanged Then
            _RowState = ObjectState.Modified
        End If
        ' Dirty is raised on every real change, whatever the row state; EndEdit reads it to decide
        ' whether to raise EditComplete.
        _IsEditableDirty = True
    End Sub
    ' set state to unchanged - used by database layer
    Public Sub AcceptChanges() Implements GPC.Application.Common.IHDataObject.AcceptChanges
        _rowstate = ObjectState.Unchanged
    End Sub


    ' Updates the src variable and calls RowUpdated and PropertyChanged if value and src are different. 
    ' Does nothing if they are the same
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Equality is judged by ToString text. For the Integer, Date and Boolean properties the
        ' Nothing tests never match, so those always reach the text comparison, and a Date change
        ' that leaves its ToString text the same is ignored. For strings, Nothing and "" count as
        ' different, so assigning "" to a Nothing field fires the events.
        If src Is Nothing AndAlso value Is Nothing Then
        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString <> value.ToString Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Overridable so a subclass can intercept notifications. [Set] calls it before RowUpdated, so
    ''' handlers already see the new value while RowState has not yet moved to Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub



    ''' <summary>
    ''' Key of the row. Save assigns it from the sequence for Added objects, and it runs an update
    ''' or delete only when this is above zero.
    ''' </summary>
    Public Property InstrumentID() As Integer
        Get
            Return _InstrumentID
        End Get
        Set(ByVal Value As Integer)
            [Set](Of Integer)(_InstrumentID, Value, "InstrumentID")
        End Set
    End Property


    Public Property PatientID() As Integer
        Get
            Return _PatientID
        End Get
        Set(ByVal Value As Integer)
            [Set](Of Integer)(_PatientID, Value, "PatientID")
        End Set
    End Property


    ''' <summary>
    ''' Save overwrites this with Date.Today when inserting, and the UPDATE statement never writes
    ''' it, so the stored value stays as it was at insert.
    ''' </summary>
    Public Property CreateDate() As Date

        Get
            Return _CreateDate
        End Get
        Set(ByVal Value As Date)
            [Set](Of Date)(_CreateDate, Value, "CreateDate")
        End Set
    End Property


    Public Property UsedDate() As Date
        Get
            Return _UsedDate
        End Get
        Set(ByVal Value As Date)
            [Set](Of Date)(_UsedDate, Value, "UsedDate")
        End Set
    End Property

    Public Property LoadNumber() As String

        Get
            Return _LoadNumber
        End Get
        Set(ByVal Value As String)
            [Set](Of String)(_LoadNumber, Value, "LoadNumber")
        End Set
    End Property

    Public Property InstrumentName() As String

        Get
            Return _InstrumentName
        End Get
        Set(ByVal Value As String)
            [Set](Of String)(_InstrumentName, Value, "InstrumentName")
        End Set
    End Property

    Public Property Notes() As String

        Get
            Return _Notes
        End Get
        Set(ByVal Value As String)
            [Set](Of String)(_Notes, Value, "Notes")
        End Set
    End Property


    ''' <summary>
    ''' Stored in the DELETED column on insert only. The loader does not read that column and the
    ''' UPDATE does not write it, so a loaded object shows False here.
    ''' </summary>
    Public Property Deleted() As Boolean

        Get
            Return _Deleted
        End Get
        Set(ByVal Value As Boolean)
            [Set](Of Boolean)(_Deleted, Value, "Deleted")
        End Set
    End Property


    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ' Define that this object can tell others about itself
    Public Event RemoveMe(ByVal sender As Object, ByVal e As EventArgs) Implements IHDataObject.RemoveMe

    ''' <summary>
    ''' Raised by EndEdit only when a property really changed since the dirty flag was last reset.
    ''' </summary>
    Public Event EditComplete(ByVal sender As Object, ByVal e As EventArgs) Implements IHDataObject.EditComplete

    'Track of the object was changed when it was in Edit mode. Fire 'EditComnplete' event when
    ' EndEdit is called only when this flag is true(This object is updated)
    Dim _IsEditing As Boolean

    ''' <summary>
    ''' Starts True, so cancelling the first edit of a fresh object raises RemoveMe instead of
    ''' restoring values. EndEdit clears it, and SetObject calls EndEdit, so loaded objects are no
    ''' longer new.
    ''' </summary>
    Dim _IsEditableNew As Boolean = True

    Dim _IsEditableDirty As Boolean

    ''' <summary>
    ''' Private, but still reachable through the IHDataObject interface.
    ''' </summary>
    Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' Only the first BeginEdit takes a snapshot. Repeated calls while editing keep the original
    ''' values, so CancelEdit rolls back to the state before the first call.
    ''' </summary>
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not _IsEditing Then
            SaveState()
        End If
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        'If cancelled edit while creating a new object raise event 
        '  so the host can get rid of this object and not save it
        If _IsEditableNew Then
            ' In this branch the snapshot is not restored and _IsEditing stays as it was; removing
            ' the object is left to RemoveMe handlers.
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            ' RestoreState assigns through the public setters, so each differing field raises
            ' PropertyChanged and calls RowUpdated. A cancelled edit that changed anything leaves
            ' an Unchanged object Modified, even though dirty is cleared.
            RestoreState()
            _IsEditing = False
        Else

        End If
        _IsEditableDirty = False
    End Sub

    'If after EndEdit the IsEditableDirty proprty is True then fire 'EditComplete'
    'event to indicate that the Object is changed during ediding. the host
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' The dirty flag is read before it is cleared. _IsEditableNew is cleared even when nothing
        ' changed, so the object stops counting as new after any EndEdit.
        _IsEditing = False
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    Protected Overridable Sub SaveState()
        E_InstrumentID = _InstrumentID
        E_PatientID = _PatientID
        E_CreateDate = _CreateDate
        E_UsedDate = _UsedDate
        E_InstrumentName = _InstrumentName
        E_LoadNumber = _LoadNumber
        E_Notes = _Notes
        E_Deleted = _Deleted
        ' The snapshot and the dirty flag are reset together, so dirty afterwards means changed
        ' since this BeginEdit.
        _IsEditableDirty = False
    End Sub

    Protected Overridable Sub RestoreState()
        ' The assignments run in this order, which is also the order in which PropertyChanged
        ' fires during a cancel.
        InstrumentID = E_InstrumentID
        PatientID = E_PatientID
        CreateDate = E_CreateDate
        UsedDate = E_UsedDate
        InstrumentName = E_InstrumentName
        LoadNumber = E_LoadNumber
        Notes = E_Notes
        Deleted = E_Deleted
        _IsEditableDirty = False
    End Sub
    Private Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Matches this instance's runtime type or any subclass of it, and each call builds a fresh
        ' InstrumentDBLayer; any other type gets Nothing.
        If typ.Equals(Me.GetType) Or typ.IsSubclassOf(Me.GetType) Then
            Return New InstrumentDBLayer
        Else : Return Nothing
        End If
    End Function
End Class

Public Class InstrumentDBLayer
    Implements SearchObject.ISearchableObject
    ''' <summary>
    ''' Used to build every SQL string below. The search members use the TableName property instead,
    ''' which returns the same text.
    ''' </summary>
    Private Shared TABLE_NAME As String = "INSTRUMENT"

    ''' <summary>
    ''' Writes one Instrument according to its RowState on a pooled connection. The connection is
    ''' handed back with False on success, or with True when anything throws, before the exception
    ''' is rethrown. Unchanged objects, and Modified or Deleted ones whose InstrumentID is not above
    ''' zero, execute no write and keep their state.
    ''' </summary>
    Public Shared Sub Save(ByVal item As Instrument)
        Dim Conn As IDBHandler
        Try
            Conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = CType(Conn.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)

            ' The sequence is advanced on every call, whatever the row state, so updates and
            ' deletes also use up a value.
            Dim id As Integer = AddParamsID(Conn, cmd, "@INSTRUMENT_ID", "SEQ_INSTRUMENT_ID")
            ' AddParams binds @INSTRUMENT_ID again: a new row takes the drawn ID, others keep theirs.
            cmd.Parameters.Clear()

            ' These go through the property setters; because the state is Added, RowUpdated leaves
            ' it Added.
            If item.RowState = Added Then
                item.CreateDate = Date.Today
                item.InstrumentID = id
            End If

            ' All eight parameters are bound for every statement, but UPDATE and DELETE refer only
            ' to some of them.
            AddParams(cmd, item)

            If item.RowState = Added Then
                cmd.CommandText = GetInsertSql()
                Conn.executeCmd(cmd)
                item.InstrumentID = id
                ' The object returns to Unchanged only after the statement succeeds. If executeCmd
                ' throws, it keeps its state and a later Save issues the same kind of statement.
                item.AcceptChanges()
            ElseIf item.RowState = Modified AndAlso item.InstrumentID > 0 Then
                cmd.CommandText = GetUpdateSql()
                Conn.executeCmd(cmd)
                item.AcceptChanges()

            ElseIf item.RowState = Deleted AndAlso item.InstrumentID > 0 Then
                ' A physical DELETE, unlike the Delete method below, which only sets the DELETED
                ' flag.
                cmd.CommandText = GetDeleteSql()
                Conn.executeCmd(cmd)
                item.AcceptChanges()
            End If

            DBPoolHandlerFactory.GetInstance.freeDBHandler(Conn, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(Conn, True)
            Throw
        Finally
        End Try
    End Sub

    
    ''' <summary>
    ''' The parameter names must match those bound by AddParams; the ID value comes from the
    ''' sequence drawn in Save.
    ''' </summary>
    Private Shared Function GetInsertSql() As String
        Return "INSERT INTO " & TABLE_NAME & " (INSTRUMENT_ID,PATIENT_ID,CREATE_DATE,USED_DATE,NAME,LOAD_NUMBER,NOTES,DELETED) values (@INSTRUMENT_ID,@PATIENT_ID,@CREATE_DATE,@USED_DATE,@NAME,@LOAD_NUMBER,@NOTES,@DELETED)"
    End Function


    ''' <summary>
    ''' Updates the editable columns keyed on INSTRUMENT_ID. CREATE_DATE and DELETED are not in the
    ''' SET list.
    ''' </summary>
    Private Shared Function GetUpdateSql() As String
        Return "UPDATE " & TABLE_NAME & " SET " & _
   "PATIENT_ID = @PATIENT_ID ," & _
   "USED_DATE = @USED_DATE," & _
   "NAME=@NAME," & _
   "LOAD_NUMBER=@LOAD_NUMBER," & _
   "NOTES = @NOTES" & _
   " where INSTRUMENT_ID = @INSTRUMENT_ID"
    End Function


    Private Shared Function GetDeleteSql() As String
        Return "DELETE FROM " & TABLE_NAME & " where INSTRUMENT_ID = @INSTRUMENT_ID"
    End Function


    Private Shared Sub AddParams(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal item As Instrument)
        FBDBFunction.AddParam(cmd, "@INSTRUMENT_ID", item.InstrumentID)
        FBDBFunction.AddParam(cmd, "@PATIENT_ID", item.PatientID)
        FBDBFunction.AddParam(cmd, "@CREATE_DATE", item.CreateDate)
        FBDBFunction.AddParam(cmd, "@USED_DATE", item.UsedDate)
        FBDBFunction.AddParam(cmd, "@NAME", item.InstrumentName)
        FBDBFunction.AddParam(cmd, "@LOAD_NUMBER", item.LoadNumber)
        FBDBFunction.AddParam(cmd, "@NOTES", item.Notes)
        FBDBFunction.AddParam(cmd, "@DELETED", item.Deleted)
    End Sub

    'gets new id from db sequence and adds it to the parameter list
    Private Shared Function AddParamsID(ByVal conn As IDBHandler, ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal paramName As String, ByVal seq As String) As Integer
        ' GEN_ID with step 1 increments the Firebird generator and returns the new value.
        ' RDB$DATABASE has a single row, so one value comes back. The command text stays set to
        ' this query until Save replaces it.
        cmd.CommandText = String.Format("SELECT GEN_ID({0},1) from RDB$DATABASE", seq)
        Dim id As Integer

        Dim reader As FirebirdSql.Data.FirebirdClient.FbDataReader = CType(conn.executeQry(cmd), FirebirdSql.Data.FirebirdClient.FbDataReader)
        ' The result of Read is not checked. The reader is closed before the same command is
        ' reused.
        reader.Read()
        id = reader.GetInt32(0)
        reader.Close()
        FBDBFunction.AddParam(cmd, paramName, id)

        Return id
    End Function

    'Populates the object from the current row of the reader
    Private Shared Sub SetObject(ByVal item As Instrument, ByVal r As FirebirdSql.Data.FirebirdClient.FbDataReader)
        ' The assignments below follow the usual change tracking. AcceptChanges then resets the
        ' state to Unchanged, and EndEdit marks the object as no longer new, raising EditComplete
        ' if any assigned value differed from the defaults.
        item.BeginEdit()
        ' A NULL date becomes Date's default value, 1 January of year 1, through
        ' GetValueOrDefault.
        item.CreateDate = FBDBFunction.DBToNullDate(r("CREATE_DATE")).GetValueOrDefault()
        item.UsedDate = FBDBFunction.DBToNullDate(r("USED_DATE")).GetValueOrDefault()
        item.InstrumentID = FBDBFunction.DBToInt("INSTRUMENT_ID", r)
        item.InstrumentName = FBDBFunction.DBtoString(r("NAME"))
        item.LoadNumber = FBDBFunction.DBtoString(r("LOAD_NUMBER"))
        item.Notes = FBDBFunction.DBtoString(r("NOTES"))
        ' DELETED is not read, so Deleted keeps its False default.
        item.PatientID = FBDBFunction.DBToInt("PATIENT_ID", r)
        item.AcceptChanges()
        item.EndEdit()
    End Sub


    'Returns a new object populated with data or Nothing if object not found
    Public Shared Function GetSingle(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand) As Instrument
        ' Only the first row is used and any extra rows are ignored. The command and its
        ' connection belong to the caller.
        Try
            Dim Reader As FirebirdSql.Data.FirebirdClient.FbDataReader = cmd.ExecuteReader
            If Reader.Read Then
                Dim item As New Instrument
                SetObject(item, reader)
                Reader.Close()
                Return item
            End If

            Reader.Close()
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function


    'Returns void. Populates the collection with 0 or more objects
    Public Shared Sub GetCollection(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal list As HList(Of Instrument))
        Try
            Dim reader As FirebirdSql.Data.FirebirdClient.FbDataReader = cmd.ExecuteReader
            ' Rows are appended to the caller's list, which is not cleared first, so repeated
            ' calls accumulate items.
            While reader.Read
                Dim item As New Instrument
                SetObject(item, reader)
                list.Add(item)
            End While
            reader.Close()
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Only rows whose DELETED column is '0' are returned, so soft-deleted instruments are hidden.
    ''' The return value is the same list that was passed in, extended.
    ''' </summary>
    Public Shared Function GetInstrumentsByPatientID(ByVal patientId As Integer, ByVal list As HList(Of Instrument)) As HList(Of Instrument)
        Dim conn As IDBHandler
        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = CType(conn.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)
            cmd.CommandText = "select * from " & TABLE_NAME & " where PATIENT_ID = @PATIENT_ID and DELETED = '0'"
            FBDBFunction.AddParam(cmd, "@PATIENT_ID", patientId)
            getCollection(cmd, list)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, True)
            Throw
        Finally
        End Try
        Return list
    End Function

    Public Shared Function GetInstrumentsByLoadNumber(ByVal loadNumber As String) As HList(Of Instrument)
        Dim conn As IDBHandler
        Dim list As New HList(Of Instrument)()
        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = CType(conn.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)
            ' There is no DELETED filter, so soft-deleted instruments with this load number are
            ' included, unlike the patient query.
            cmd.CommandText = "select * from " & TABLE_NAME & " where LOAD_NUMBER = @LOAD_NUMBER"
            FBDBFunction.AddParam(cmd, "@LOAD_NUMBER", loadNumber)
            getCollection(cmd, list)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, True)
            Throw
        Finally
        End Try
        Return list
    End Function

    ''' <summary>
    ''' Soft delete: the row stays and its DELETED flag becomes '1', which hides it from
    ''' GetInstrumentsByPatientID. No in-memory Instrument is changed, and the command runs directly
    ''' through ExecuteNonQuery.
    ''' </summary>
    Public Shared Sub Delete(ByVal id As Integer)
        Dim Conn As IDBHandler
        Try
            Conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = CType(Conn.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)
            cmd.CommandText = "UPDATE " & TABLE_NAME & " SET DELETED = '1' where INSTRUMENT_ID = @INSTRUMENT_ID"
            FBDBFunction.AddParam(cmd, "@INSTRUMENT_ID", id)
            cmd.ExecuteNonQuery()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(Conn, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(Conn, True)
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Gives the search framework the single primary-key column; GetMandatoryFields returns the
    ''' same set.
    ''' </summary>
    Private Function getPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim retFields As SearchObject.Fields = New SearchObject.Fields
        Dim newField As New SearchObject.Field

        With newField
            .DBFieldName = "INSTRUMENT_ID"
            .DefaultHeaderName = ""
            .FieldType = SearchObject.FieldType.NumberType
            .TableName = Me.TableName
            .XmlName = "INSTRUMENT_ID"
            .XmlTableName = (Me.TableName)
        End With
        retFields.Add(newField)

        
        Return retFields
    End Function
    Private Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Return getPkFields()
    End Function

    ''' <summary>
    ''' Returns LOAD_NUMBER, NAME, NOTES and USED_DATE. When getChildren is True it adds a fifth
    ''' entry that links to the patient search object as a parent through patient_id.
    ''' GetSelectableFields returns the same list.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields _
                   Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim retFields As SearchObject.Fields = New SearchObject.Fields
        Dim newField As New SearchObject.Field

        With newField
            .DBFieldName = "LOAD_NUMBER"
            .DisplayName = "Load Number"
            .DefaultHeaderName = "Load Number"
            .FieldType = SearchObject.FieldType.StringType
            .TableName = Me.TableName
            .XmlName = "LOAD_NUMBER"
            .XmlTableName = (Me.TableName)
        End With
        retFields.Add(newField)

        newField = New SearchObject.Field
        With newField
            .DBFieldName = "NAME"
            .DefaultHeaderName = "Instrument"
            .DisplayName = "Instrument"
            .FieldType = SearchObject.FieldType.StringType
            .TableName = Me.TableName
            .XmlName = "NAME"
            .XmlTableName = (Me.TableName)
        End With
        retFields.Add(newField)

        newField = New SearchObject.Field
        With newField
            .DBFieldName = "NOTES"
            .DefaultHeaderName = "Notes"
            .DisplayName = "Notes"
            .FieldType = SearchObject.FieldType.StringType
            .TableName = Me.TableName
            .XmlName = "NOTES"
              .XmlTableName = (Me.TableName)
        End With
        retFields.Add(newField)

        newField = New SearchObject.Field
        With newField
            .DBFieldName = "USED_DATE"
            .DefaultHeaderName = "Used Date"
            .DisplayName = "Used Date"
            .FieldType = SearchObject.FieldType.DateType
            .TableName = Me.TableName
            .XmlName = "USED_DATE"
            .XmlTableName = (Me.TableName)
        End With
        retFields.Add(newField)


        If (getChildren) Then
            newField = New SearchObject.Field
            With newField
                .DBFieldName = ""
                .DefaultHeaderName = ""
                .DisplayName = "Patient"
                .RelationName = "PATIENT"
                .FieldType = SearchObject.FieldType.ChildType
                .SubItemType = SearchObject.SubItemType.Parent
                .TableName = "PATIENT"
                .XmlName = "PATIENT"
                .XmlTableName = (Me.TableName)
                .RelJoinFields = New String() {"patient_id"}
                .MyJoinFields = New String() {"patient_id"}
                ' A Patient is created only to obtain its searchable object for its own type.
                .SearchableObject = CType(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(New Patient().GetType)
            End With
        ' Inside the If, so with getChildren False the patient link is left out and four fields
        ' come back.
        retFields.Add(newField)
        End If
        Return retFields
    End Function
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields _
                     Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function
    ''' <summary>
    ''' Both report helpers delegate to a new DataSetCreator; the where clause is built for this
    ''' object's table name.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dsc As DataSetCreator = New DataSetCreator()
        Return dsc.GetDataSet(rpt)
    End Function
    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim childTables() As String = {"PATIENT"}
        Dim dsc As DataSetCreator = New DataSetCreator()
        Return dsc.getWhereCond(rpt, Me.TableName)
    End Function

    ''' <summary>
    ''' Builds one condition as text: the field name, the operator's ToString text and the value.
    ''' Strings, dates and times pass through the DBFunction converters, while numbers and booleans
    ''' are appended as given. For example, INSTRUMENT_ID with Value1 42 gives "INSTRUMENT_ID
    ''' &lt;operator text&gt; 42". Any other field type, such as ChildType, matches no case, so the
    ''' function returns Nothing.
    ''' </summary>
    Private Function getDbString(ByVal sc As SearchObject.SearchCondition)
        Select Case sc.Field.FieldType
            Case SearchObject.FieldType.StringType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " _
                    & DBFunction.StringToDB(sc.Value1)
            Case SearchObject.FieldType.DateType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " _
                    & DBFunction.DateToDB(CDate(sc.Value1))
            Case SearchObject.FieldType.TimeType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " _
                    & DBFunction.TimeToDB(CDate(sc.Value1))
            Case SearchObject.FieldType.NumberType, SearchObject.FieldType.BoolType
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " _
                    & sc.Value1
        End Select
    End Function
    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Instruments"
        End Get
    End Property
    ''' <summary>
    ''' Same text as TABLE_NAME; used by the field descriptions and by the where-clause builder.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "INSTRUMENT"
        End Get
    End Property
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Instrument)
        End Get
    End Property
End Class
