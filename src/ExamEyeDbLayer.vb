' Maps rows of the ENCOUNTER_EYE table to ExamEye objects, writes them back through stored
' procedures, and provides a bindable collection of them. Reads go through getSingle or
' getCollection. Each borrows a pooled handler, runs a SQL string and fills each row through
' populateObject, which clears the dirty and new flags so a freshly loaded object counts as
' unchanged. Save builds a procedure call as text, passes the drawing as a binary @IMG parameter,
' chooses insert or update from IsNew, and resets the flags afterwards. ExamEyes hooks each
' inserted item's RemoveMe and PropertyChanged events so that changes reach bound controls.
Imports HWSCommon
Imports System.Windows.Forms
Imports TXTextControl

Public Class ExamEyeDbLayer
    Private Const TABLE_NAME As String = "ENCOUNTER_EYE"
    Private Const INS_PROC As String = "ENCOUNTER_EYE_INSERT"
    Private Const UPD_PROC As String = "ENCOUNTER_EYE_UPDATE"
    Private Const ID_FIELD As String = "ENEYE_ID"
    Private Const ENC_ID As String = "PATIENT_E_ID"

    ''' <summary>
    ''' Copies the current reader row into item inside a BeginEdit/EndEdit pair. The integer columns
    ''' go through DBToInt, and each text column is turned into a string with ToString before
    ''' DBtoString.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamEye, ByVal reader As IDataReader)

        item.BeginEdit()

        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)

        item.WithGlassR = DBFunction.DBtoString(reader.Item("ENEYE_W_R").ToString())
        item.WithGlassL = DBFunction.DBtoString(reader.Item("ENEYE_W_L").ToString())
        item.WithoutGlassR = DBFunction.DBtoString(reader.Item("ENEYE_WO_R").ToString())
        item.WithoutGlassL = DBFunction.DBtoString(reader.Item("ENEYE_WO_L").ToString())

        item.NearWithGlassR = DBFunction.DBtoString(reader.Item("ENEYE_N_W_R").ToString())
        item.NearWithGlassL = DBFunction.DBtoString(reader.Item("ENEYE_N_W_L").ToString())
        item.NearWithoutGlassR = DBFunction.DBtoString(reader.Item("ENEYE_N_WO_R").ToString())
        item.NearWithoutGlassL = DBFunction.DBtoString(reader.Item("ENEYE_N_WO_L").ToString())

        item.PressureL = DBFunction.DBtoString(reader.Item("ENEYE_INT_PRESSURE_L").ToString())
        item.PressureR = DBFunction.DBtoString(reader.Item("ENEYE_INT_PRESSURE_R").ToString())
        item.RetinaL = DBFunction.DBtoString(reader.Item("ENEYE_RETINA_L").ToString())
        item.RetinaR = DBFunction.DBtoString(reader.Item("ENEYE_RETINA_R").ToString())

        item.Observation = DBFunction.DBtoString(reader.Item("ENEYE_OBS").ToString())

        ' The drawing column is read as bytes when it holds binary data, otherwise as text turned
        ' into bytes. Save writes the bytes back as a Binary parameter.
        item.Annotation = ImgBytes(reader.Item("ENEYE_IMG"))

        item.DBImg = DBFunction.DBtoString(reader.Item("ENEYE_IMGNM").ToString())

        ' The flags are cleared only after every field is assigned, so a loaded item reads as
        ' neither dirty nor new. Save relies on this to take the update path and to skip sending
        ' an unchanged row.
        Item.clearDirty()
        Item.clearNew()

        Item.EndEdit()

    End Sub

    ''' <summary>
    ''' Uses only the first row the query returns. When i is supplied, that same object is refilled
    ''' and returned; otherwise a new ExamEye is built. With no row the result is Nothing and i is
    ''' left untouched. The handler goes back to the pool in Finally with False on both paths.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamEye = Nothing) As ExamEye
        Dim dbh As IDBHandler


        Try
            dbh = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = dbh.executeQry(str)
            If reader.Read() Then
                If i Is Nothing Then
                    Dim item As New ExamEye()

                    populateObject(item, reader)

                    Return item
                Else
                    populateObject(i, reader)

                    Return i
                End If

            End If
        Catch ex As Exception

            ' The message is traced only when the switch is enabled, then the exception goes on to
            ' the caller.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamEye method getSingle:" & ex.Message)

            Throw ex

        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh, False)
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Builds one new ExamEye per row, in the order the reader returns them. A query with no rows
    ''' yields an empty collection, not Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamEyes
        Dim dbh As IDBHandler
        Dim bc As New ExamEyes()
        Dim item As ExamEye

        Try
            dbh = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = dbh.executeQry(str)
            While reader.Read()
                item = New ExamEye()

                populateObject(item, reader)

                bc.Add(item)

            End While

        Catch ex As Exception

            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamEye method getCollection:" & ex.Message)

            Throw ex

        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh, False)
        End Try

        Return bc
    End Function


    ''' <summary>
    ''' The id is an Integer, so only digits and a sign are concatenated into the SQL. For example,
    ''' 42 gives "... where ENEYE_ID = 42". Returns Nothing when no row matches.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As ExamEye
        Return getSingle("select * from ENCOUNTER_EYE where ENEYE_ID = " & id)
    End Function


    ''' <summary>
    ''' Looks up by the encounter key column and refills e when it is not Nothing. If several rows
    ''' share the key, only the first one read is used.
    ''' </summary>
    Public Shared Function GetByEncID(ByVal id As Integer, ByVal e As ExamEye) As ExamEye
        Return getSingle("select * from ENCOUNTER_EYE where PATIENT_E_ID = " & id, e)
    End Function

    ''' <summary>
    ''' The arguments are positional and must follow the procedure's order: the ID (update only),
    ''' encounter, patient, the thirteen text fields, the image, then the image name. That is 17
    ''' values for insert and 18 for update. Insert is issued as a select so that the procedure's
    ''' returned row carries the new ID.
    ''' </summary>
    Public Shared Sub Save(ByVal item As ExamEye)
        Dim dbh As IDBHandler
        Dim strQry As String
        Dim reader As IDataReader
        Dim isInsert As Boolean = False
        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand


        'AICI SE POPULEAZA PARAMETRII

        If item.IsNew Then

            strQry = "select * from ENCOUNTER_EYE_INSERT("
            isInsert = True
        Else
            strQry = "execute procedure ENCOUNTER_EYE_UPDATE("
            strQry &= item.ID & ","
        End If


        strQry &= DBFunction.IntToDB(item.EncounterID) & ","
        strQry &= DBFunction.IntToDB(item.PatientID) & ","

        strQry &= DBFunction.StringToDB(item.WithGlassR, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.WithGlassL, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.WithoutGlassR, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.WithoutGlassL, False, True, True) & ","

        strQry &= DBFunction.StringToDB(item.NearWithGlassR, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.NearWithGlassL, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.NearWithoutGlassR, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.NearWithoutGlassL, False, True, True) & ","

        strQry &= DBFunction.StringToDB(item.PressureL, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.PressureR, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.RetinaL, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.RetinaR, False, True, True) & ","

        strQry &= DBFunction.StringToDB(item.Observation, False, True, True) & ","
        ' The drawing is not written into the text. This placeholder is bound below to a Binary
        ' parameter holding item.Annotation.
        strQry &= "@IMG,"


        strQry &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","


        ' Every value is followed by a comma, so the last one is trimmed before the closing
        ' parenthesis. For example, "...,@IMG,x," becomes "...,@IMG,x" and then "...,@IMG,x)".
        strQry = strQry.TrimEnd(New Char() {","c})

        strQry &= ")"

        Try


            dbh = DBPoolHandlerFactory.GetInstance().getNewHandler()
            cmd = CType(dbh.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)

            ' Clearing first ensures the pooled command carries only the @IMG parameter for this
            ' call.
            cmd.Parameters.Clear()
            cmd.CommandText = strQry
            cmd.CommandType = CommandType.Text

            Dim par As New FirebirdSql.Data.FirebirdClient.FbParameter("@IMG", FirebirdSql.Data.FirebirdClient.FbDbType.Binary)
            par.Value = item.Annotation
            cmd.Parameters.Add(par)

            ' Insert always runs and takes column 0 of the first returned row as the new ID.
            ' Update is sent only when the item is dirty. A clean item sends nothing but still
            ' reaches the flag reset.
            If isInsert Then
                reader = dbh.executeQry(cmd)
                If reader.Read() Then
                    item.ID = CInt(reader.Item(0))
                End If

            Else
                If item.IsDirty Then
                    dbh.executeCmd(cmd)
                End If
            End If

            ' Reset only after the database call succeeds, so a later Save of the same unchanged
            ' object takes the update path and skips the call.
            item.clearDirty()
            item.clearNew()

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh, False)


        Catch ex As Exception

            ' On failure the handler is returned with True, unlike the False used on success. The
            ' item's flags keep their earlier values, so it stays new or dirty for another
            ' attempt.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbh, True)

            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving ExamEye method save:" & ex.Message)
            Throw ex

        End Try

    End Sub


End Class

''' <summary>
''' Typed list of ExamEye over BindingListAdapter. Items are wired to list notifications when they
''' are inserted or set, and unwired when they are removed or replaced.
''' </summary>
Public Class ExamEyes
    Inherits BindingListAdapter

    Public Sub Add(ByVal item As ExamEye)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ExamEye)
        Me.List.Remove(item)
    End Sub


    Default Public Overloads Property Item(ByVal index As Integer) As ExamEye
        Get
            Return DirectCast(List(index), ExamEye)
        End Get
        Set(ByVal Value As ExamEye)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends a blank ExamEye through Add, so it gets the same event hooks as any inserted item,
    ''' and returns it to the caller.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New ExamEye
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As ExamEye)

        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd

    End Sub

    Private Sub removeHandlers(ByVal item As ExamEye)

        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd

    End Sub

    ''' <summary>
    ''' An item that raises RemoveMe takes itself out of this list, and the removal then unhooks its
    ''' handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)

        Remove(DirectCast(sender, ExamEye))

    End Sub

    ''' <summary>
    ''' Turns a property change on any item into an ItemChanged notice at that item's current index,
    ''' so bound views refresh that row.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(DirectCast(value, ExamEye))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(DirectCast(value, ExamEye))
        MyBase.OnRemoveComplete(index, value)
    End Sub
    ''' <summary>
    ''' When the indexer replaces an entry, the old item is unhooked and the new one hooked. Events
    ''' from the replaced item no longer reach this list.
    ''' </summary>
    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        removeHandlers(DirectCast(oldValue, ExamEye))
        addhandlers(DirectCast(newValue, ExamEye))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub


End Class
