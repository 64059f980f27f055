' Models one measured result row (parameter, unit, result, percent of predicted, predicted value,
' change percent) and moves it to and from the database. The row records every effective setter
' change in a dirty flag and supports IEditableObject by snapshotting its fields on BeginEdit and
' restoring them on CancelEdit, while suppressing PropertyChanged until EndEdit.
' DvResultSpiroRowDBLayer fills rows inside a BeginEdit/EndEdit pair, then clears the dirty and
' new flags. Its Save builds an insert or update procedure call whose columns depend on IsNormal.
' DvResultSpiroRows holds rows and can stamp them with a session date, and DvResultSpiros forwards
' its items' RemoveMe and PropertyChanged events into list removal and ItemChanged notifications.
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports System.ComponentModel
Partial Public Class DvResultSpiroRow

    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' Numeric backing fields keep the unrounded value; the matching getters round to two places,
    ''' while setters compare against the raw stored value.
    ''' </summary>
    Private mvarParameter As String
    Private mvarMeasureUnit As String
    Private mvarResult As Decimal
    Private mvarResultPredPcnt As Decimal
    ''' <summary>
    ''' Set by every setter that changes a value. It is cleared only by clearDirty and survives
    ''' EndEdit. Save reads it to decide whether an update is sent.
    ''' </summary>
    Protected mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and is cleared by clearNew after a load or a save. Save uses it to choose the
    ''' insert procedure over the update one.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Set only through SetSessionDtTime. Until that runs it holds the default Date value.
    ''' </summary>
    Public ReadOnly Property SessionDtTime As Date
        Get
            Return mvarsessionDt
        End Get
    End Property
    ''' <summary>
    ''' Negation of IsNormal, so a row loaded with result type "P" reports True here.
    ''' </summary>
    Public ReadOnly Property IsPostBD As Boolean
        Get
            Return Not Me.IsNormal
        End Get
    End Property
    Private _ResultPredicted As Decimal
    ''' <summary>
    ''' Snapshot slot for _ResultPredicted, filled by SaveState and read back by RestoreState.
    ''' </summary>
    Private mResultPredicted As Decimal
    Private _isNormal As Boolean
    ''' <summary>
    ''' Unlike the other properties, the setter marks nothing dirty and raises no event, and
    ''' SaveState/RestoreState ignore it, so CancelEdit does not undo a change. Save branches on it.
    ''' </summary>
    Public Property IsNormal() As Boolean
        Get
            Return _isNormal
        End Get
        Set(ByVal value As Boolean)
            _isNormal = value
        End Set
    End Property
    ReadOnly Property ResultPredictedStr() As String
        Get
            ' -1 acts as a "no value" marker shown as an empty string. The rounded value is
            ' compared, so a stored -1.004 rounds to -1.00 and also displays empty.
            Return CStr(IIf(Me.ResultPredicted = -1, "", Me.ResultPredicted.ToString))
        End Get

    End Property

    Property ResultPredicted() As Decimal
        Get
            ' Decimal.Round defaults to banker's rounding, so 2.345 reads back as 2.34 and 2.355
            ' as 2.36.
            Return Decimal.Round(_ResultPredicted, 2)
        End Get
        Set(ByVal Value As Decimal)
            If _ResultPredicted <> Value Then
                _ResultPredicted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                ' The specific event fires first, then PropertyChanged, which is dropped while an
                ' edit is open.
                OnResultPredictedChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event ResultPredictedChanged As EventHandler
    Protected Sub OnResultPredictedChanged(ByVal e As EventArgs)
        RaiseEvent ResultPredictedChanged(Me, e)
        OnPropertyChangedMethod("ResultPredicted")
    End Sub
    Private _ResultChangePcnt As Decimal
    Private mResultChangePcnt As Decimal
    ReadOnly Property ResultChangePcntStr() As String
        Get
            ' Same -1 marker convention as ResultPredictedStr, applied to the rounded change
            ' percent.
            Return CStr(IIf(Me.ResultChangePcnt = -1, "", Me.ResultChangePcnt.ToString))
        End Get

    End Property
    Property ResultChangePcnt() As Decimal
        Get
            Return Decimal.Round(_ResultChangePcnt, 2)
        End Get
        Set(ByVal Value As Decimal)
            If _ResultChangePcnt <> Value Then
                _ResultChangePcnt = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnResultChangePcntChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event ResultChangePcntChanged As EventHandler
    Protected Sub OnResultChangePcntChanged(ByVal e As EventArgs)
        RaiseEvent ResultChangePcntChanged(Me, e)
        OnPropertyChangedMethod("ResultChangePcnt")
    End Sub

    Private mvarsessionDt As Date
    ''' <summary>
    ''' Stamps the row with its session's date and time of day (SessionDtTime).
    ''' </summary>
    Friend Sub SetSessionDtTime(ByVal dt As Date, ByVal tm As Date)
        ' Keeps only the calendar day of dt and only the time of day of tm. A tm of 14:30 on any
        ' date yields dt's day at 14:30. Dirty flags are not touched.
        mvarsessionDt = dt.Date.Add(tm.TimeOfDay)
    End Sub
    Public Property Parameter() As String
        Get
            Parameter = mvarParameter
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text is case-insensitive, so changing "abc" to "ABC" neither stores
            ' the new casing nor marks the row dirty. VB treats Nothing as an empty string here,
            ' so Nothing versus "" also counts as equal.
            If StrComp(mvarParameter, Value, CompareMethod.Text) <> 0 Then
                mvarParameter = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnParameterChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MeasureUnit() As String
        Get
            MeasureUnit = mvarMeasureUnit
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive comparison as Parameter: a change that only differs in letter
            ' case is ignored.
            If StrComp(mvarMeasureUnit, Value, CompareMethod.Text) <> 0 Then
                mvarMeasureUnit = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMeasureUnitChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the value rounded to two places. ToString and Save also read this rounded value.
    ''' </summary>
    Public Property Result() As Decimal
        Get
            Result = Decimal.Round(mvarResult, 2)
        End Get
        Set(ByVal Value As Decimal)
            If mvarResult <> Value Then
                mvarResult = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnResultChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same -1 marker convention, applied to the rounded ResultPredPcnt.
    ''' </summary>
    ReadOnly Property ResultPredPcntStr() As String
        Get
            Return CStr(IIf(Me.ResultPredPcnt = -1, "", Me.ResultPredPcnt.ToString))
        End Get

    End Property
    Public Property ResultPredPcnt() As Decimal
        Get
            ResultPredPcnt = Decimal.Round(mvarResultPredPcnt, 2)
        End Get
        Set(ByVal Value As Decimal)
            If mvarResultPredPcnt <> Value Then
                mvarResultPredPcnt = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnResultPredPcntChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ' Properties that aren't editable
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

#Region " Events "

    ''' <summary>
    ''' Live values for the identity fields. The m-prefixed fields that follow are the SaveState
    ''' snapshot used by RestoreState.
    ''' </summary>
    Private mvarID As Integer
    Private mvarSpiroID As Integer
    Private mParameter As String
    Private mMeasureUnit As String
    Private mResult As Decimal
    Private mResultPredPcnt As Decimal
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mID As Integer
    Private mSpiroID As Integer

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Save assigns the generated key through this setter after an insert, which marks the
            ' row dirty; Save's clearDirty then resets it.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SpiroID() As Integer
        Get
            SpiroID = mvarSpiroID
        End Get
        Set(ByVal Value As Integer)
            If mvarSpiroID <> Value Then
                mvarSpiroID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSpiroIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event ParameterChanged As EventHandler
    Public Event MeasureUnitChanged As EventHandler
    Public Event ResultChanged As EventHandler
    Public Event ResultPredPcntChanged As EventHandler
    Public Event IDChanged As EventHandler
    Public Event SpiroIDChanged As EventHandler

    ''' <summary>
    ''' Notifications are swallowed while mIsEditing is set. EndEdit clears that flag before raising
    ''' a single "All" notification.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Me.mIsEditing Then
            Exit Sub
        End If
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' CancelEdit raises this for a row that has never completed an edit, so a listening collection
    ''' can drop it.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Protected Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnParameterChanged(ByVal e As EventArgs)
        RaiseEvent ParameterChanged(Me, e)
        OnPropertyChangedMethod("Parameter")
    End Sub

    Protected Sub OnMeasureUnitChanged(ByVal e As EventArgs)
        RaiseEvent MeasureUnitChanged(Me, e)
        OnPropertyChangedMethod("MeasureUnit")
    End Sub

    Protected Sub OnResultChanged(ByVal e As EventArgs)
        RaiseEvent ResultChanged(Me, e)
        OnPropertyChangedMethod("Result")
    End Sub

    Protected Sub OnResultPredPcntChanged(ByVal e As EventArgs)
        RaiseEvent ResultPredPcntChanged(Me, e)
        OnPropertyChangedMethod("ResultPredPcnt")
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnSpiroIDChanged(ByVal e As EventArgs)
        RaiseEvent SpiroIDChanged(Me, e)
        OnPropertyChangedMethod("SpiroID")
    End Sub

#End Region

#Region " DB Layer Methods "

    ''' <summary>
    ''' Resets only the persistence flag. mIsEditableDirty, which drives EndEdit's notification, is
    ''' left alone.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#End Region

#Region " IEditableObject used to User Edit in Collection Layer "

    ''' <summary>
    ''' A repeated BeginEdit during an open edit is ignored, so the first snapshot is the one
    ''' CancelEdit restores. SaveState sets mIsEditing, and mIsEditableDirty restarts from False.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If mIsEditing Then
            Return
        End If
        SaveState()
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' With no open edit this does nothing. A row that has never gone through EndEdit raises
    ''' RemoveMe instead of being restored. Otherwise RestoreState rewinds the fields without
    ''' raising any change events.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If Not mIsEditing Then
            Exit Sub
        End If
        If mIsEditableNew Then
            OnRemoveMe(New EventArgs)
            mIsEditing = False
        Else
            RestoreState()
        End If
    End Sub

    ''' <summary>
    ''' Runs even when no edit is open. It clears mIsEditableNew so a later CancelEdit restores
    ''' rather than removes. mIsEditing is cleared first so the "All" notification is not
    ''' suppressed, and that notification fires only if a setter changed a value since BeginEdit.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

#End Region

#Region " IEditableObject Supporting Methods "

    Protected mIsEditableDirty As Boolean = False
    Protected mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit; CancelEdit uses it to tell an unfinished new row from an
    ''' existing one.
    ''' </summary>
    Protected mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Copies every editable field plus both flags. IsNormal and the session date/time are not
    ''' captured.
    ''' </summary>
    Protected Overridable Sub SaveState()
        mIsEditing = True
        mParameter = mvarParameter
        mMeasureUnit = mvarMeasureUnit
        mResult = mvarResult
        mResultPredPcnt = mvarResultPredPcnt
        mResultPredicted = _ResultPredicted
        mResultChangePcnt = _ResultChangePcnt
        mID = mvarID
        mSpiroID = mvarSpiroID
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Restores the flags as well, so a cancelled edit also undoes any dirtiness that edit caused.
    ''' It ends the edit state.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        mvarParameter = mParameter
        mvarMeasureUnit = mMeasureUnit
        mvarResult = mResult
        mvarResultPredPcnt = mResultPredPcnt
        _ResultPredicted = mResultPredicted
        _ResultChangePcnt = mResultChangePcnt
        mvarSpiroID = mSpiroID
        mvarID = mID
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub

#End Region

    ''' <summary>
    ''' Joins the rounded numeric getters with spaces. Parameter "X", unit "L", Result 3.456 and
    ''' ResultPredPcnt 85 give "X L 3.46 85".
    ''' </summary>
    ReadOnly Property [ToString]() As String
        Get
            Return Parameter & " " & MeasureUnit & " " & Result & " " & ResultPredPcnt
        End Get
    End Property

End Class

''' <summary>
''' Loads rows with a pooled handler that it frees itself, and saves them through a handler owned by
''' the caller.
''' </summary>
Public Class DvResultSpiroRowDBLayer

    Private Const TABLE_NAME As String = "DEV_PATIENT_SPIRO_ROW"
    Private Const INS_PROC As String = "DEV_PATIENT_SPIRO_ROW_INSERT"
    Private Const UPD_PROC As String = "DEV_PATIENT_SPIRO_ROW_UPDATE"
    Private Const ID_FIELD As String = "DEV_PAT_SPIRO_ROW_ID"
    ''' <summary>
    ''' Assignments happen inside BeginEdit/EndEdit, so no per-property PropertyChanged is raised.
    ''' Flags are cleared before EndEdit, leaving a loaded row clean and not new. EndEdit still
    ''' raises one "All" notification if any value differed from the row's prior state.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As DvResultSpiroRow, ByVal reader As IDataReader, Optional ByVal readdate As Boolean = False)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.SpiroID = DBFunction.DBToInt(reader, "DEV_PAT_SPIRO_ID", False)
        item.Parameter = DBFunction.DBtoString(reader("DEV_PAT_SPIRO_ROW_PARAMETER").ToString)
        item.MeasureUnit = DBFunction.DBtoString(reader("DEV_PAT_SPIRO_ROW_MEA_UNIT").ToString)
        item.Result = DBFunction.DBToDecimal(reader, "DEV_PAT_SPIRO_ROW_RESULT", True)
        item.ResultPredPcnt = DBFunction.DBToDecimal(reader, "DEV_PAT_SPIRO_ROW_RESULT_PRE", True)
        item.ResultPredicted = DBFunction.DBToDecimal(reader, "DEV_PAT_SPIRO_ROW_PREDICTED", True)
        item.ResultChangePcnt = DBFunction.DBToDecimal(reader, "DEV_PAT_SPIRO_ROW_CHG_PCNT", True)
        Dim rs_typ As String = DBFunction.DBtoString(reader("DEV_PAT_SPIRO_ROW_RESULT_TYP").ToString)
        ' Any code other than "P" or "N" leaves IsNormal as it was. getCollection presets True,
        ' but getSingle does not, so a fresh row there keeps the default False.
        If rs_typ = "P" Then
            item.IsNormal = False
        ElseIf rs_typ = "N" Then
            item.IsNormal = True
        End If
        ' Only GetByPatientID passes True; its query joins the parent table that the date and time
        ' columns are read from.
        If readdate Then
            item.SetSessionDtTime(DBFunction.DBToDate(reader("DEV_PAT_SPIRO_DATE").ToString), DBFunction.DBToTime(reader("DEV_PAT_SPIRO_TIME").ToString))
        End If

        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    Public Shared Function GetByID(ByVal id As Integer) As DvResultSpiroRow
        ' The integer key is appended directly into the SQL text.
        Return getSingle("select * from DEV_PATIENT_SPIRO_ROW where DEV_PAT_SPIRO_ROW_ID = " & CStr(id) & " order by DEV_PAT_SPIRO_ROW_ID")
    End Function

    Public Shared Function GetBySpiroID(ByVal id As Integer) As DvResultSpiroRows
        Return getCollection("select * from DEV_PATIENT_SPIRO_ROW where DEV_PAT_SPIRO_ID = " & CStr(id) & " order by DEV_PAT_SPIRO_ROW_ID")
    End Function

    Public Shared Function GetByPatientID(ByVal id As Integer) As DvResultSpiroRows
        Dim query As String = " select * from DEV_PATIENT_SPIRO_ROW join DEV_PATIENT_SPIRO "
        query = query & " on DEV_PATIENT_SPIRO_ROW.DEV_PAT_SPIRO_ID = DEV_PATIENT_SPIRO.DEV_PAT_SPIRO_ID "
        ' The patient filter sits in the join condition, so only rows whose parent session belongs
        ' to that patient are returned.
        query = query & " and DEV_PATIENT_SPIRO.PATIENT_ID = {0} "
        query = query & " order by DEV_PATIENT_SPIRO_ROW.DEV_PAT_SPIRO_ROW_ID "
        Return getCollection(String.Format(query, DBFunction.IntToDB(id)), True)
    End Function

    ''' <summary>
    ''' Returns Nothing when the query yields no row, and only the first row is read. Passing i
    ''' refills an existing instance instead of creating one.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As DvResultSpiroRow = Nothing) As DvResultSpiroRow
        Dim hdlr As IDBHandler
        Dim ret As DvResultSpiroRow
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    ret = New DvResultSpiroRow
                Else
                    ret = i
                End If
                populateObject(ret, reader)
                ret.ResultChangePcnt = DBFunction.DBToDecimal(reader, "DEV_PAT_SPIRO_ROW_CHG_PCNT", True)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader DvResultSpiroRow method getSingle:" & ex.Message)
            Throw ex
        Finally
            ' Runs on success and failure alike, returning the pooled handler.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds a new row for each record. An empty result gives an empty collection, not Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String, Optional ByVal readdate As Boolean = False) As DvResultSpiroRows
        Dim hdlr As IDBHandler
        Dim ret As New DvResultSpiroRows
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim item As DvResultSpiroRow
            Dim reader As IDataReader = hdlr.executeQry(str)
            While reader.Read
                item = New DvResultSpiroRow
                ' Preset so that a row whose result type is neither "P" nor "N" still loads as
                ' normal.
                item.IsNormal = True
                populateObject(item, reader, readdate)
                ret.Add(item)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader DvResultSpiroRow method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' The caller supplies and owns the handler, so it is not freed here. An insert is a select
    ''' over the insert procedure, whose first column returns the new key. An update passes ID first
    ''' and omits SpiroID and Parameter, so changes to those two are not written on update.
    ''' </summary>
    Public Shared Sub Save(ByVal item As DvResultSpiroRow, ByVal hdlr As IDBHandler)
        Dim insflg As Boolean = False
        Dim qry As String
        If item.IsNew Then
            qry = "select * from " & INS_PROC & "("
            insflg = True
            qry = qry & DBFunction.IntToDB(item.SpiroID) & ","
            qry = qry & DBFunction.StringToDB(item.Parameter, False, True, True) & ","
        Else
            qry = "execute procedure " & UPD_PROC & "("
            qry = qry & CStr(item.ID) & ","
        End If
        qry = qry & DBFunction.StringToDB(item.MeasureUnit, False, True, True) & ","
        qry = qry & DBFunction.DecimalToDB(item.Result) & ","
        qry = qry & DBFunction.DecimalToDB(item.ResultPredPcnt) & ","
        ' Only one of ResultPredicted/ResultChangePcnt is sent, the other as null, followed by
        ' type 'N' or 'P'. A normal update with ID 5 produces "execute procedure
        ' DEV_PATIENT_SPIRO_ROW_UPDATE(5,unit,result,pct,predicted,null,'N')".
        If item.IsNormal = True Then
            qry = qry & DBFunction.DecimalToDB(item.ResultPredicted) & ","
            qry = qry & "null,"
            qry = qry & "'N',"
        Else
            qry = qry & "null,"
            qry = qry & DBFunction.DecimalToDB(item.ResultChangePcnt) & ","
            qry = qry & "'P',"
        End If
        ' Removes the comma left after the final type argument before the closing parenthesis.
        qry = qry.TrimEnd(","c)
        qry = qry & ")"
        Try
            If insflg Then
                Dim reader As IDataReader = hdlr.executeQry(qry)
                If reader.Read Then
                    item.ID = CInt(reader(0))
                End If
            Else
                ' Inserts always run, but an update is sent only for a dirty row. Flags are
                ' cleared either way.
                If item.IsDirty Then hdlr.executeCmd(qry)
            End If
            item.clearDirty()
            item.clearNew()
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error saving DvResultSpiroRow method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

End Class

Public Class DvResultSpiroRows
    Inherits BindingListAdapter


    ''' <summary>
    ''' Stamps every row with the same session date and time. clearDirty also discards dirtiness
    ''' from earlier edits, so a later Save skips the update for those rows.
    ''' </summary>
    Public Sub SetDate(ByVal dt As Date, ByVal tm As Date)
        Dim item As DvResultSpiroRow
        For Each item In Me.List
            item.SetSessionDtTime(dt, tm)
            item.clearDirty()
        Next
    End Sub

    Public Sub Add(ByVal item As DvResultSpiroRow)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As DvResultSpiroRow)
        Me.List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As DvResultSpiroRow
        Get
            Return CType(Me.List(index), DvResultSpiroRow)
        End Get
    End Property

    ''' <summary>
    ''' Adds a blank row that is still new for both saving and editing, so a CancelEdit on it raises
    ''' RemoveMe.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim tmp As New DvResultSpiroRow
        Me.List.Add(tmp)
        Return tmp
    End Function

End Class

''' <summary>
''' Wires each inserted item's RemoveMe and PropertyChanged to this list so item edits surface as
''' list changes.
''' </summary>
Public Class DvResultSpiros
    Inherits BindingListAdapter

    Public Sub Add(ByVal item As DvResultSpiro)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As DvResultSpiro)
        Me.List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As DvResultSpiro
        Get
            Return CType(Me.List(index), DvResultSpiro)
        End Get
        Set(ByVal Value As DvResultSpiro)
            Me.List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through Add so OnInsertComplete hooks the new item's handlers.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim tmp As New DvResultSpiro
        Me.Add(tmp)
        Return tmp
    End Function

    Private Sub addhandlers(ByVal item As DvResultSpiro)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As DvResultSpiro)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Removing the sender triggers OnRemoveComplete, which unhooks the same item's handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, DvResultSpiro))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reports the sender's current position as an ItemChanged change. A sender not in the list
        ' gives index -1.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Handlers are attached only after the base insert succeeds, and detached again on removal, so
    ''' a removed item no longer drives this list's events.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, DvResultSpiro))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, DvResultSpiro))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
