' Loads and saves ExamEndocrine records in the ENCOUNTER_END table through pooled database
' handlers. Both lookups build a select statement and pass it to getSingle or getCollection, which
' read the rows and fill objects through populateObject. Filling an object clears its dirty and
' new flags, so a freshly loaded item counts as existing and unchanged. Save branches on IsNew:
' new items go through the insert procedure, whose first result column becomes the item's ID, and
' existing items go through the update procedure only when dirty. The annotation image is sent as
' a binary @IMG parameter, while every other value is concatenated into the command text.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

Public Class ExamEndocrineDbLayer
    Const TABLE_NAME As String = "ENCOUNTER_END"
    Const INS_PROC As String = "ENCOUNTER_END_INSERT"
    Const UPD_PROC As String = "ENCOUNTER_END_UPDATE"

    Const ID_FIELD As String = "ENEND_ID"
    ''' <summary>
    ''' Column linking a row to its encounter, used both when reading a row and for the lookup in
    ''' GetByEncID.
    ''' </summary>
    Const ENC_ID As String = "PATIENT_E_ID"

    ''' <summary>
    ''' Copies one row into the item between BeginEdit and EndEdit. The final clearDirty and
    ''' clearNew make the item count as stored and unchanged, so a later Save takes the update path
    ''' and writes nothing unless a value is edited.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamEndocrine, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.Thyroid = DBFunction.dbToNormalAbnormal(reader("ENEND_THYROID").ToString)
        item.ThyroidNotes = DBFunction.DBtoString(reader("ENEND_THYROID_NOTES").ToString)
        item.OtherNotes = DBFunction.DBtoString(reader("ENEND_OTHER").ToString)
        item.BreastLeft = DBFunction.dbToNormalAbnormal(reader("ENEND_BREAST_LEFT").ToString)
        item.BreastLeftNotes = DBFunction.DBtoString(reader("ENEND_BREAST_LEFT_NOTES").ToString)
        item.BreastRight = DBFunction.dbToNormalAbnormal(reader("ENEND_BREAST_RIGHT").ToString)
        item.BreastRightNotes = DBFunction.DBtoString(reader("ENEND_BREAST_RIGHT_NOTES").ToString)
        item.Annotation = ImgBytes(reader("ENEND_IMG"))
        item.DBImg = DBFunction.DBtoString(reader("ENEND_IMGNM").ToString)
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Reads only the first row returned. When i is given, that object is filled in place and
    ''' returned. When no row matches, the result is Nothing and i is left untouched. Errors are
    ''' traced and rethrown, and the handler is freed in every case.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamEndocrine = Nothing) As ExamEndocrine
        Dim conn As IDBHandler
        Dim ret As ExamEndocrine
        Try
            'Get DB Handler
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = conn.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    'make new object
                    ret = New ExamEndocrine
                Else
                    'Update Reference
                    ret = i
                End If
                populateObject(ret, reader)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamEndocrine method getSingle:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds one new ExamEndocrine per row, so an empty result gives an empty collection rather
    ''' than Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamEndocrines
        Dim conn As IDBHandler
        Dim ret As ExamEndocrine
        Dim items As New ExamEndocrines
        Try
            'Get DB Handler
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = conn.executeQry(str)
            While reader.Read
                ret = New ExamEndocrine
                populateObject(ret, reader)
                items.Add(ret)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamEndocrine method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        End Try
        Return items
    End Function

    Public Shared Function GetByID(ByVal id As Integer) As ExamEndocrine
        Dim str As String = "select * from " + TABLE_NAME + " where ENEND_ID = " & id
        Return getSingle(str)
    End Function

    ''' <summary>
    ''' Fills e in place from the row for encounter id, so callers keep their own reference. The
    ''' returned object is ignored, and e stays unchanged when no row matches.
    ''' </summary>
    Public Shared Sub GetByEncID(ByVal id As Integer, ByVal e As ExamEndocrine)
        Dim str As String = "select * from " + TABLE_NAME + " where " & ENC_ID & " = " & id
        getSingle(str, e)
    End Sub

    ' Updates and inserts ENCOUNTER_END
    Public Shared Sub Save(ByVal item As ExamEndocrine)
        Dim conn As IDBHandler
        Dim bNew As Boolean = False

        'build qry
        Dim strQry As String
        ' New items use select from the insert procedure so its output row can be read. Existing
        ' items use execute procedure with the ID as the first argument, e.g. item ID 7 gives
        ' ENCOUNTER_END_UPDATE(7, followed by the shared values.
        If item.IsNew Then
            strQry = "select * from " & INS_PROC & "("
            bNew = True
        Else
            strQry = "execute procedure " & UPD_PROC & "("
            strQry &= item.ID & ","
        End If

        ' The argument order must match the procedure's parameter list, and it is the same for
        ' both procedures after the update's leading ID.
        strQry &= DBFunction.IntToDB(item.EncounterID) & ","
        strQry &= DBFunction.IntToDB(item.PatientID) & ","
        strQry &= DBFunction.NormalAbnormaltoDB(item.Thyroid) & ","
        strQry &= DBFunction.StringToDB(item.ThyroidNotes, False, True, True) & ","
        strQry &= DBFunction.StringToDB(item.OtherNotes, False, True, True) & ","
        strQry &= DBFunction.NormalAbnormaltoDB(item.BreastLeft) & ","
        strQry &= DBFunction.StringToDB(item.BreastLeftNotes, False, True, True) & ","
        strQry &= DBFunction.NormalAbnormaltoDB(item.BreastRight) & ","
        strQry &= DBFunction.StringToDB(item.BreastRightNotes, False, True, True) & ","
        ' The image is bound as a parameter instead of being written into the text.
        strQry &= "@IMG,"
        strQry &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","
        ' Strips the trailing comma left by the last argument before the list is closed.
        strQry = strQry.TrimEnd(","c)
        strQry &= ")"

        Try
            'Get DB Handler
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler

            'Get command object for query
            Dim cmd As FbCommand = CType(conn.getCommand, FbCommand)
            cmd.Parameters.Clear()
            cmd.CommandText = strQry
            cmd.CommandType = CommandType.Text
            Dim prmStr As New FbParameter("@IMG", FbDbType.Binary)
            prmStr.Value = item.Annotation
            cmd.Parameters.Add(prmStr)

            If bNew Then
                ' returns next available key  - note order of Arguments is important reader( primary key field first)
                Dim dr As IDataReader = conn.executeQry(cmd)
                ' The new key comes from the first column of the procedure's result. If no row
                ' comes back, ID keeps its old value.
                If dr.Read Then
                    item.ID = CInt(dr(0))
                End If
            Else
                ' An unchanged existing item is not written, yet the flags below are still
                ' cleared.
                If item.IsDirty Then
                    conn.executeCmd(cmd)
                End If
            End If

            item.clearDirty()
            item.clearNew()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)

        Catch ex As Exception
            ' On failure the handler is returned with True, whereas the normal paths pass False.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving ExamEndocrine method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

End Class
