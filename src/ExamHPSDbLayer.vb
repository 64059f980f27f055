' Loads and saves examination records of the ENCOUNTER_HPS table as ExamHPS objects through a
' pooled database handler. GetByID and GetByEncID build a select and pass it to getSingle, which
' fills either a new object or the caller's object from the first row. Save chooses the insert or
' update procedure from the item's IsNew flag and binds the image as a binary parameter. It then
' clears the new and dirty flags so that a later Save takes the update path.
Imports HWSCommon

Public Class ExamHPSDbLayer
#Region " Private Constants "
    Private Const TABLE_NAME As String = "ENCOUNTER_HPS"
    Private Const INS_PROC As String = "ENCOUNTER_HPS_INSERT"
    Private Const UPD_PROC As String = "ENCOUNTER_HPS_UPDATE"
    Private Const ID_FIELD As String = "ENHPS_ID"
    Private Const ENC_ID As String = "PATIENT_E_ID"
#End Region

#Region " Private Populate Object "
    ''' <summary>
    ''' All columns are assigned between BeginEdit and EndEdit, and the dirty and new flags are
    ''' cleared last. A freshly loaded item therefore reads as saved and unchanged, which Save
    ''' relies on to choose update and to skip untouched items.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamHPS, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.Lymph = DBFunction.dbToNormalAbnormal(reader("ENHPS_LYMPH").ToString())
        item.LymphNotes = DBFunction.DBtoString(reader("ENHPS_LYMPH_NOTES").ToString())
        item.Bruising = DBFunction.dbToYesNo(reader("ENHPS_BRUISE").ToString())
        item.BruisingNotes = DBFunction.DBtoString(reader("ENHPS_BRUISE_NOTES").ToString())
        item.Pallor = DBFunction.dbToYesNo(reader("ENHPS_PALLOR").ToString())
        item.PallorNotes = DBFunction.DBtoString(reader("ENHPS_PALLOR_NOTES").ToString())
        item.Splenomegaly = DBFunction.dbToYesNo(reader("ENHPS_SPLENOMEGALY").ToString())
        item.SplenomegalyNotes = DBFunction.DBtoString(reader("ENHPS_SPLENO_NOTES").ToString())
        item.Hepatomegaly = DBFunction.dbToYesNo(reader("ENHPS_HEPATOMEGALY").ToString())
        item.HepatomegalyNotes = DBFunction.DBtoString(reader("ENHPS_HEPATO_NOTES").ToString())
        item.OtherNotes = DBFunction.DBtoString(reader("ENHPS_OTHER").ToString())
        ' The image column is read as bytes when it holds binary data, otherwise through its string
        ' form. Save writes those bytes as a binary parameter.
        item.Annotation = ImgBytes(reader("ENHPS_IMG"))
        item.DBImg = DBFunction.DBtoString(reader("ENHPS_IMGNM").ToString())
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub
#End Region

#Region " Private Get Single And Collection "
    ''' <summary>
    ''' Only the first row is read. With no row, item is never assigned and Nothing is returned even
    ''' when an object was supplied, and that object keeps its previous values.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamHPS = Nothing) As ExamHPS
        Dim dbh As IDBHandler
        Dim item As ExamHPS
        Dim reader As IDataReader

        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbh.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    item = New ExamHPS
                Else
                    item = i
                End If
                populateObject(item, reader)
            End If
        Catch excp As Exception
            ' The error is traced only when ErrorHandler.TraceBS is enabled and is then rethrown;
            ' the Finally block still hands the handler back with the flag False.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamHPS method getSingle:" & excp.Message)
            Throw excp
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Each row becomes a new ExamHPS added in reader order, so a query with no rows yields an
    ''' empty collection rather than Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamHPSs
        Dim dbh As IDBHandler
        Dim coll As New ExamHPSs
        Dim item As ExamHPS
        Dim reader As IDataReader
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbh.executeQry(str)
            While reader.Read
                item = New ExamHPS
                populateObject(item, reader)
                coll.Add(item)
            End While
        Catch excp As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamHPS method getCollection:" & excp.Message)
            Throw excp
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        End Try
        Return coll
    End Function

#End Region

#Region " Public Shared Find "
    Public Shared Function GetByID(ByVal id As Integer) As ExamHPS
        Return getSingle("select * from ENCOUNTER_HPS where ENHPS_ID = " & id)
    End Function

    ''' <summary>
    ''' Fills the given object in place. The result of getSingle is dropped, so when no row matches,
    ''' the only sign is that the object keeps its old values.
    ''' </summary>
    Public Shared Sub GetByEncID(ByVal id As Integer, ByVal e As ExamHPS)
        getSingle("select * from ENCOUNTER_HPS where PATIENT_E_ID = " & id, e)
    End Sub
#End Region

#Region " Persit "
    Public Shared Sub Save(ByVal item As ExamHPS)
        Dim dbh As IDBHandler
        Dim blnInsert As Boolean = False
        Dim str As String
        Dim reader As IDataReader
        ' New items use the selectable insert procedure so that its result row can be read back
        ' for the ID. Existing items use the update procedure with the ID as the first argument.
        ' The arguments after it must follow the procedure's parameter order: 15 for the insert,
        ' 16 for the update.
        If item.IsNew Then
            str = "select * from ENCOUNTER_HPS_INSERT("
            blnInsert = True
        Else
            str = "execute procedure ENCOUNTER_HPS_UPDATE("
            str &= item.ID & ","
        End If
        str &= DBFunction.IntToDB(item.EncounterID) & ","
        str &= DBFunction.IntToDB(item.PatientID) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Lymph) & ","
        str &= DBFunction.StringToDB(item.LymphNotes, False, True, True) & ","
        str &= DBFunction.YesNotoDB(item.Bruising) & ","
        str &= DBFunction.StringToDB(item.BruisingNotes, False, True, True) & ","
        str &= DBFunction.YesNotoDB(item.Pallor) & ","
        str &= DBFunction.StringToDB(item.PallorNotes, False, True, True) & ","
        str &= DBFunction.YesNotoDB(item.Splenomegaly) & ","
        str &= DBFunction.StringToDB(item.SplenomegalyNotes, False, True, True) & ","
        str &= DBFunction.YesNotoDB(item.Hepatomegaly) & ","
        str &= DBFunction.StringToDB(item.HepatomegalyNotes, False, True, True) & ","
        str &= DBFunction.StringToDB(item.OtherNotes, False, True, True) & ","
        str &= "@IMG,"
        str &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","
        ' Every value is appended with a trailing separator, so the last one is trimmed before the
        ' bracket closes. An update of ID 12 thus ends up as "execute procedure
        ' ENCOUNTER_HPS_UPDATE(12,…,@IMG,name)".
        str = str.TrimEnd(","c)
        str &= ")"
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = CType(dbh.getCommand, FirebirdSql.Data.FirebirdClient.FbCommand)
            ' Removes any parameters already on the command taken from the handler, so @IMG is the
            ' only one bound.
            cmd.Parameters.Clear()
            cmd.CommandText = str
            cmd.CommandType = CommandType.Text
            Dim p As New FirebirdSql.Data.FirebirdClient.FbParameter("@IMG", FirebirdSql.Data.FirebirdClient.FbDbType.Binary)
            p.Value = item.Annotation
            cmd.Parameters.Add(p)
            If blnInsert Then
                reader = CType(dbh.executeQry(cmd), IDataReader)
                If reader.Read Then
                    item.ID = CInt(reader(0))
                End If
            Else
                ' An unchanged existing item causes no database call, though its flags are still
                ' cleared below; an insert always runs.
                If item.IsDirty Then
                    dbh.executeCmd(cmd)
                End If
            End If
            ' These run only after the statement succeeds, so a failed save leaves the item new or
            ' dirty and a retry takes the same path.
            item.clearDirty()
            item.clearNew()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        Catch excp As Exception
            ' The failure path releases the handler with the flag True, unlike success, before the
            ' error is traced and rethrown.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving ExamHPS method save:" & excp.Message)
            Throw excp
        End Try
    End Sub
#End Region

End Class
