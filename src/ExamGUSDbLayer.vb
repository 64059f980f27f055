' Maps rows of the ENCOUNTER_GUS table to ExamGUS objects and writes them back, and provides a
' bindable collection of those objects. Reads go through getSingle or getCollection, which take a
' handler from DBPoolHandlerFactory, run the SQL and fill each object through populateObject. Save
' builds a call to an insert or update procedure from the object's fields, sends the annotation
' bytes as a binary parameter, and reads back the new ID on insert. ExamGUSs hooks each inserted
' item's RemoveMe and PropertyChanged events, so an item can remove itself and its edits show up
' as ItemChanged list notifications.
Option Strict On
Option Explicit On

Imports HWSCommon
Imports System.ComponentModel

Public Class ExamGUSDbLayer
#Region " Constants "
    Const TABLE_NAME As String = "ENCOUNTER_GUS"
    Const INS_PROC As String = TABLE_NAME & "_INSERT"
    Const UPD_PROC As String = TABLE_NAME & "_UPDATE"

    Const ID_FIELD As String = "ENGUS_ID"
    Const ENC_ID = "PATIENT_E_ID"
#End Region

#Region " Utility Functions "
    ''' <summary>
    ''' Copies one reader row into item between BeginEdit and EndEdit. Lab values are read as
    ''' integers, Nitrites as a yes/no value, the four exams as normal/abnormal values with
    ''' free-text notes, and the image as bytes plus a stored name.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamGUS, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = HWSCommon.DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.Blood = HWSCommon.DBFunction.DBToInt(reader, "ENGUS_BLOOD", False)
        item.Protein = HWSCommon.DBFunction.DBToInt(reader, "ENGUS_PROTEIN", False)
        item.Glucose = HWSCommon.DBFunction.DBToInt(reader, "ENGUS_GLUCOSE", False)
        item.Ketones = HWSCommon.DBFunction.DBToInt(reader, "ENGUS_KETONES", False)
        item.Leucocytes = HWSCommon.DBFunction.DBToInt(reader, "ENGUS_LEUCOCYTES", False)
        item.Bilirubin = HWSCommon.DBFunction.DBToInt(reader, "ENGUS_BILIRUBIN", False)
        item.Nitrites = HWSCommon.DBFunction.dbIntToYesNo(reader("ENGUS_NITRITES").ToString())
        item.KidneyExam = HWSCommon.DBFunction.dbToNormalAbnormal(reader("ENGUS_KIDNEY_EXAM").ToString())
        item.KidneyExamNotes = HWSCommon.DBFunction.DBtoString(reader("ENGUS_KIDNEY_NOTES").ToString())
        item.GenitalExam = HWSCommon.DBFunction.dbToNormalAbnormal(reader("ENGUS_GENETAL_EXAM").ToString())
        item.GenitalExamNotes = HWSCommon.DBFunction.DBtoString(reader("ENGUS_GENETAL_NOTES").ToString())
        item.ProstateExam = HWSCommon.DBFunction.dbToNormalAbnormal(reader("ENGUS_PROSTATE_EXAM").ToString())
        item.ProstateExamNotes = HWSCommon.DBFunction.DBtoString(reader("ENGUS_PROSTATE_NOTES").ToString())
        item.PelvisExam = HWSCommon.DBFunction.dbToNormalAbnormal(reader("ENGUS_PELVIS").ToString())
        item.PelvisExamNotes = HWSCommon.DBFunction.DBtoString(reader("ENGUS_PELVIS_NOTES").ToString())

        item.Annotation = ImgBytes(reader("ENGUS_IMG"))

        item.DBImg = DBFunction.DBtoString(reader("ENGUS_IMGNM").ToString())

        ' Flags are cleared only after every field is assigned, so a freshly loaded object counts
        ' as unchanged and not new, and a later Save will update it rather than insert it.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub
#End Region

#Region " Private Shared "

    ''' <summary>
    ''' Reads only the first row. When i is given, that instance is filled in place rather than a
    ''' new one being made. If no row matches, Nothing is returned and i is left as it was.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamGUS = Nothing) As ExamGUS
        Dim handler As IDBHandler
        Dim reader As IDataReader
        Dim item As ExamGUS

        Try
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = handler.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    item = New ExamGUS
                Else
                    item = i
                End If
                populateObject(item, reader)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.traceBS.Enabled, "Error reader ExamGUS method getSingle:" & ex.Message)

            Throw ex
        Finally
            ' The handler is released here after both success and failure, always with False.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        End Try

        Return item
    End Function

    ''' <summary>
    ''' One new ExamGUS is made per row, so a query with no rows gives an empty collection, not
    ''' Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamGUSs
        Dim handler As IDBHandler
        Dim reader As IDataReader
        Dim item As ExamGUS
        Dim collection As New ExamGUSs

        Try
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = handler.executeQry(str)
            While reader.Read
                item = New ExamGUS
                populateObject(item, reader)
                collection.Add(item)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.traceBS.Enabled, "Error reader ExamGUS method getCollection:" & ex.Message)

            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        End Try

        Return collection
    End Function

#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Returns Nothing when no row has this ID.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As ExamGUS
        Return getSingle("select * from " & TABLE_NAME & " where " & ID_FIELD & " = " & id)
    End Function

    ''' <summary>
    ''' Fills the caller's e and discards the return value. If no row has this encounter ID, e keeps
    ''' its current values and the caller gets no signal.
    ''' </summary>
    Public Shared Sub GetByEncID(ByVal id As Integer, ByVal e As ExamGUS)
        getSingle("select * from " & TABLE_NAME & " where " & "PATIENT_E_ID" & " = " & id, e)
    End Sub

    Public Shared Sub Save(ByVal item As ExamGUS)
        Dim handler As IDBHandler
        Dim reader As IDataReader
        Dim strSQL As String
        Dim isNew As Boolean

        ' Insert is issued as a select so the procedure's result row can return the new ID. Update
        ' uses execute procedure and puts the existing ID first.
        If item.IsNew Then
            strSQL = "select * from " & INS_PROC & "("
            isNew = True
        Else
            strSQL = "execute procedure " & UPD_PROC & "("
            'add item id
            strSQL &= item.ID & ","
        End If

        strSQL &= DBFunction.IntToDB(item.EncounterID) & ","
        strSQL &= DBFunction.IntToDB(item.PatientID) & ","
        strsql &= DBFunction.IntToDB(item.Blood) & ","
        strsql &= DBFunction.IntToDB(item.Protein) & ","
        strsql &= DBFunction.IntToDB(item.Glucose) & ","
        strsql &= DBFunction.IntToDB(item.Ketones) & ","
        strsql &= DBFunction.IntToDB(item.Leucocytes) & ","
        strsql &= DBFunction.IntToDB(item.Bilirubin) & ","
        strsql &= DBFunction.YesNotoDBInt(item.Nitrites) & ","
        strsql &= DBFunction.NormalAbnormaltoDB(item.KidneyExam) & ","
        strsql &= DBFunction.StringToDB(item.KidneyExamNotes, False, True, True) & ","
        strsql &= DBFunction.NormalAbnormaltoDB(item.GenitalExam) & ","
        strsql &= DBFunction.StringToDB(item.GenitalExamNotes, False, True, True) & ","
        strsql &= DBFunction.NormalAbnormaltoDB(item.ProstateExam) & ","
        strsql &= DBFunction.StringToDB(item.ProstateExamNotes, False, True, True) & ","
        strsql &= DBFunction.NormalAbnormaltoDB(item.PelvisExam) & ","
        strsql &= DBFunction.StringToDB(item.PelvisExamNotes, False, True, True) & ","
        ' A named placeholder rather than a literal, because the annotation bytes are bound as a
        ' binary parameter once the command exists.
        strsql &= "@IMG" & ","
        strSQL &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","

        ' clean up last comma
        strSQL = strSQL.TrimEnd(CChar(","))

        'close function
        strSQL &= ")"
        Try
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = DirectCast(handler.getCommand, FirebirdSql.Data.FirebirdClient.FbCommand)
            ' The command comes from the handler, so any parameters left from earlier use are
            ' removed before @IMG is added.
            cmd.Parameters.Clear()
            cmd.CommandText = strSQL
            cmd.CommandType = CommandType.Text

            Dim param As New FirebirdSql.Data.FirebirdClient.FbParameter("@IMG", FirebirdSql.Data.FirebirdClient.FbDbType.Binary)
            param.Value = item.Annotation
            cmd.Parameters.Add(param)

            ' An insert always runs. An update is sent only when the item is dirty, so saving an
            ' unchanged existing item issues no SQL but still clears its flags.
            If isNew Then
                reader = handler.executeQry(CType(cmd, IDbCommand))
                If reader.Read Then
                    ' The new ID is taken from the first column of the first result row. If there
                    ' is no row, item.ID keeps its old value.
                    item.ID = CInt(reader(0))
                End If
            Else
                If item.IsDirty Then
                    handler.executeCmd(CType(cmd, IDbCommand))
                End If
            End If
            item.clearDirty()
            item.clearNew()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        Catch ex As Exception
            ' On failure the handler is released with True, unlike the success path, which passes
            ' False.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.traceBS.Enabled, "Error saving ExamGUS method save:" & ex.Message)

            Throw ex
        End Try
    End Sub

#End Region
End Class

''' <summary>
''' A typed wrapper over the base List. It exists so ExamGUS items can raise list-change
''' notifications and remove themselves.
''' </summary>
Public Class ExamGUSs
    Inherits HWSCommon.BindingListAdapter

#Region " Methods "
    Public Sub Add(ByVal item As ExamGUS)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ExamGUS)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As ExamGUS
        Get
            Return CType(List(index), ExamGUS)
        End Get

        Set(ByVal value As ExamGUS)
            List(index) = value
        End Set
    End Property
#End Region

#Region " Overrides Methods "
    ''' <summary>
    ''' Creates a blank ExamGUS and adds it through Add, so the insert override attaches its
    ''' handlers like any other added item.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim I As New ExamGUS
        Add(I)
        Return I
    End Function
#End Region

#Region " One-time handlers "
    ''' <summary>
    ''' Attached once per insertion. removeHandlers must detach these same two delegates, or removed
    ''' items would still call back into this list.
    ''' </summary>
    Private Sub addhandlers(ByVal item As ExamGUS)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamGUS)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Removing the sender runs OnRemoveComplete, which detaches this handler from that item.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ExamGUS))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The position is looked up at the time of the event, so it stays correct after other
        ' items are added or removed. A sender not found in the list gives index -1.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

#End Region

#Region " Overrides Events "
    ''' <summary>
    ''' Handlers are attached after the base list has stored the item and before base notification,
    ''' so listeners see an item that is already wired.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ExamGUS))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Detaches handlers when the item leaves the list, so a removed item's RemoveMe or
    ''' PropertyChanged no longer affects this list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ExamGUS))
        MyBase.OnRemoveComplete(index, value)
    End Sub
#End Region
End Class
