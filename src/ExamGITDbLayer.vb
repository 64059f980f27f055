' Maps rows of the ENCOUNTER_GIT table to ExamGIT objects and writes them back. Reads go through
' getSingle or getCollection, which take a pooled handler, run a select and pass each row to
' populateObject, which fills every property inside a BeginEdit/EndEdit pair. Save builds one SQL
' call to either the insert or the update procedure from the object's flags. The annotation image
' travels as a binary parameter, while every other value is formatted into the SQL text. The
' handler goes back to the pool with False after a read or a successful save, and with True when a
' save fails.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

Public Class ExamGITDbLayer
    Private Const TABLE_NAME As String = "ENCOUNTER_GIT"
    Private Const INS_PROC As String = "ENCOUNTER_GIT_INSERT"
    Private Const UPD_PROC As String = "ENCOUNTER_GIT_UPDATE"
    Private Const ID_FIELD As String = "ENGIT_ID"
    ''' <summary>
    ''' GetByEncID writes this column name out literally, so changing the constant alone does not
    ''' change that query.
    ''' </summary>
    Private Const ENC_ID As String = "PATIENT_E_ID"

    ''' <summary>
    ''' Flag columns go through dbToYesNo or dbToNormalAbnormal, and note columns through
    ''' DBtoString, all after ToString. Column names do not always match property names
    ''' (ENGIT_ASCITS feeds Ascites), so keep each pair together when editing. Clearing the dirty
    ''' and new flags after every assignment means Save treats a freshly loaded object as existing
    ''' and unchanged until it is edited.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamGIT, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.Tenderness = DBFunction.dbToYesNo(reader("ENGIT_TENDERNESS").ToString)
        item.TendernessNotes = DBFunction.DBtoString(reader("ENGIT_TENDER_NOTES").ToString)
        item.Masses = DBFunction.dbToYesNo(reader("ENGIT_MASSES").ToString)
        item.MassesNotes = DBFunction.DBtoString(reader("ENGIT_MASSES_NOTES").ToString)
        item.Ascites = DBFunction.dbToYesNo(reader("ENGIT_ASCITS").ToString)
        item.AscitesNotes = DBFunction.DBtoString(reader("ENGIT_ASCITS_NOTES").ToString)
        item.Splenomegaly = DBFunction.dbToYesNo(reader("ENGIT_SPLENOMEGALY").ToString)
        item.SplenomegalyNotes = DBFunction.DBtoString(reader("ENGIT_SPLENO_NOTES").ToString)
        item.Hepatomegaly = DBFunction.dbToYesNo(reader("ENGIT_HEPATOMEGALY").ToString)
        item.HepatomegalyNotes = DBFunction.DBtoString(reader("ENGIT_HEPATO_NOTES").ToString)
        item.Distension = DBFunction.dbToYesNo(reader("ENGIT_DISTENSION").ToString)
        item.DistensionNotes = DBFunction.DBtoString(reader("ENGIT_DISTEN_NOTES").ToString)
        item.BowelSound = DBFunction.dbToYesNo(reader("ENGIT_BOWEL_SOUND").ToString)
        item.BowelSoundNotes = DBFunction.DBtoString(reader("ENGIT_BOWEL_SND_NOTES").ToString)
        item.RectalExam = DBFunction.dbToNormalAbnormal(reader("ENGIT_RECTAL_EXAM").ToString)
        item.RectalExamNotes = DBFunction.DBtoString(reader("ENGIT_RECTAL_NOTES").ToString)
        item.OralExam = DBFunction.dbToNormalAbnormal(reader("ENGIT_ORAL").ToString)
        item.OralExamNotes = DBFunction.DBtoString(reader("ENGIT_ORAL_NOTES").ToString)
        item.Nutrition = DBFunction.dbToNormalAbnormal(reader("ENGIT_NUTRITION").ToString)
        item.NutritionNotes = DBFunction.DBtoString(reader("ENGIT_NUTRITION_NOTES").ToString)
        item.Jaundice = DBFunction.dbToYesNo(reader("ENGIT_JAUNDICE").ToString)
        item.JaundiceNotes = DBFunction.DBtoString(reader("ENGIT_JAUNDICE_NOTES").ToString)
        item.SpiderNaevi = DBFunction.dbToYesNo(reader("ENGIT_SPIDER_NAEVI").ToString)
        item.SpiderNaeviNotes = DBFunction.DBtoString(reader("ENGIT_SPIDER_NOTES").ToString)
        item.Hernia = DBFunction.dbToYesNo(reader("ENGIT_HERNIA").ToString)
        item.HerniaNotes = DBFunction.DBtoString(reader("ENGIT_HERNIA_NOTES").ToString)
        item.GITNotes = DBFunction.DBtoString(reader("ENGIT_GIT_NOTES").ToString)
        ' The raw field value goes to ImgBytes, not through ToString, so the binary image is not
        ' turned into text.
        item.Annotation = ImgBytes(reader("ENGIT_IMG"))
        item.DBImg = DBFunction.DBtoString(reader("ENGIT_IMGNM").ToString)
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Only the first row is read. When i is supplied, that instance is filled in place and
    ''' returned. When no row matches, retItem is never assigned, so the result is Nothing even if i
    ''' was passed, and i is left untouched.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamGIT = Nothing) As ExamGIT
        Dim dbHand As IDBHandler
        Dim retItem As ExamGIT
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = dbHand.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    retItem = New ExamGIT
                Else
                    retItem = i
                End If
                populateObject(retItem, reader)
            End If
        Catch ex As Exception
            ' The error is traced when the switch is enabled and then rethrown, so callers still
            ' see the failure.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamGIT method getSingle:" & ex.Message)
            Throw ex
        Finally
            ' This runs on success and on failure, always passing False.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
        Return retItem
    End Function

    ''' <summary>
    ''' Each row becomes a new ExamGIT, added in reader order. An empty result gives an empty
    ''' collection, not Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamGITs
        Dim dbHand As IDBHandler
        Dim collection As New ExamGITs
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = dbHand.executeQry(str)
            Dim item As ExamGIT
            Do While reader.Read
                item = New ExamGIT
                populateObject(item, reader)
                ' Adding through ExamGITs runs its OnInsertComplete, which hooks the item's
                ' RemoveMe and PropertyChanged events to the list.
                collection.Add(item)
            Loop
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamGIT method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
        Return collection
    End Function

    Public Shared Function GetByID(ByVal id As Integer) As ExamGIT
        ' The result is Nothing when no row has this id.
        Return getSingle("select * from " & TABLE_NAME & " where " & ID_FIELD & " = " & id)
    End Function

    ''' <summary>
    ''' Fills the caller's object instead of returning one. Because the result of getSingle is
    ''' discarded, the caller cannot tell whether a row was found; e simply stays as it was.
    ''' </summary>
    Public Shared Sub GetByEncID(ByVal id As Integer, ByVal e As ExamGIT)
        getSingle("select * from " & TABLE_NAME & " where PATIENT_E_ID = " & id, e)
    End Sub

    ''' <summary>
    ''' A new item selects from the insert procedure so its returned row can supply the generated
    ''' ID. An existing item executes the update procedure with its ID as the first argument, e.g.
    ''' ID 7 gives "execute procedure ENCOUNTER_GIT_UPDATE(7,…". Both calls then take the same
    ''' values in the same order, which must match the procedure parameters.
    ''' </summary>
    Public Shared Sub Save(ByVal item As ExamGIT)
        Dim dbHand As IDBHandler
        Dim isInserting As Boolean = False
        Dim reader As IDataReader
        Dim sqlStr As String
        If item.IsNew Then
            sqlStr = "select * from " & INS_PROC & "("
            isInserting = True
        Else
            sqlStr = "execute procedure " & UPD_PROC & "("
            sqlStr &= item.ID & ","
        End If
        sqlStr &= DBFunction.IntToDB(item.EncounterID) & ","
        sqlStr &= DBFunction.IntToDB(item.PatientID) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Tenderness) & ","
        sqlStr &= DBFunction.StringToDB(item.TendernessNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Masses) & ","
        sqlStr &= DBFunction.StringToDB(item.MassesNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Ascites) & ","
        sqlStr &= DBFunction.StringToDB(item.AscitesNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Splenomegaly) & ","
        sqlStr &= DBFunction.StringToDB(item.SplenomegalyNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Hepatomegaly) & ","
        sqlStr &= DBFunction.StringToDB(item.HepatomegalyNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Distension) & ","
        sqlStr &= DBFunction.StringToDB(item.DistensionNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.BowelSound) & ","
        sqlStr &= DBFunction.StringToDB(item.BowelSoundNotes, False, True, True) & ","
        sqlStr &= DBFunction.NormalAbnormaltoDB(item.RectalExam) & ","
        sqlStr &= DBFunction.StringToDB(item.RectalExamNotes, False, True, True) & ","
        sqlStr &= DBFunction.NormalAbnormaltoDB(item.OralExam) & ","
        sqlStr &= DBFunction.StringToDB(item.OralExamNotes, False, True, True) & ","
        sqlStr &= DBFunction.NormalAbnormaltoDB(item.Nutrition) & ","
        sqlStr &= DBFunction.StringToDB(item.NutritionNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Jaundice) & ","
        sqlStr &= DBFunction.StringToDB(item.JaundiceNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.SpiderNaevi) & ","
        sqlStr &= DBFunction.StringToDB(item.SpiderNaeviNotes, False, True, True) & ","
        sqlStr &= DBFunction.YesNotoDB(item.Hernia) & ","
        sqlStr &= DBFunction.StringToDB(item.HerniaNotes, False, True, True) & ","
        sqlStr &= DBFunction.StringToDB(item.GITNotes, False, True, True) & ","
        ' This placeholder sits between the GIT notes and the image name and is bound to
        ' item.Annotation below.
        sqlStr &= "@IMG,"
        sqlStr &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","

        ' Every appended value ends with a comma, so the trailing one is trimmed before the
        ' closing parenthesis is added.
        sqlStr = sqlStr.TrimEnd(New Char() {","c}) & ")"
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = dbHand.getCommand
            ' Clears any parameters left on the handler's command so that @IMG is the only one
            ' bound.
            cmd.Parameters.Clear()
            cmd.CommandText = sqlStr
            cmd.CommandType = CommandType.Text
            Dim ParamObj As New FbParameter("@IMG", FbDbType.Binary)
            ParamObj.Value = item.Annotation
            cmd.Parameters.Add(ParamObj)
            If isInserting Then
                ' If the insert returns no row, item.ID keeps its previous value.
                reader = dbHand.executeQry(cmd)
                If reader.Read Then
                    item.ID = reader(0)
                End If
            Else
                ' A clean existing item sends nothing to the database, but its flags are still
                ' cleared below.
                If item.IsDirty Then dbHand.executeCmd(cmd)
            End If
            item.clearDirty()
            item.clearNew()
            ' Returned to the pool with False on success; the catch path passes True instead.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving ExamGIT method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

End Class
