' Reads exam rows from ENCOUNTER_SKIN into ExamDS objects and writes them back through an insert
' or update stored procedure. Both reads and the save borrow a handler from the shared pool and
' return it when done. Loading runs inside an edit session so no per-property notifications fire,
' and the object ends up clean and not new.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports System.Text

Public Class ExamDSDbLayer

#Region " DB Constants "
    Private Const TABLE_NAME As String = "ENCOUNTER_SKIN"

    Private Const INS_PROC As String = "ENCOUNTER_SKIN_INSERT"
    Private Const UPD_PROC As String = "ENCOUNTER_SKIN_UPDATE"

    Private Const ID_FIELD As String = "ENSKI_ID"
    Const ENC_ID As String = "PATIENT_E_ID"
#End Region

#Region " Populate Objects "
    ''' <summary>
    ''' SystemNotes must be set before populateLegionsFromXML so the legions are parsed from this
    ''' row. clearDirty then wipes the dirty state caused by loading. The Annotation setter always
    ''' marks the edit dirty, so EndEdit always raises "All" once.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamDS, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.Notes = DBFunction.DBtoString(reader("ENSKI_NOTES").ToString)
        item.SystemNotes = DBFunction.DBtoString(reader("ENSKI_SYSTEM_NOTES").ToString)
        item.populateLegionsFromXML()
        item.Annotation = ImgBytes(reader("ENS_IMG"))
        item.DBImg = DBFunction.DBtoString(reader("ENS_IMGNM").ToString)
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

#End Region

#Region " Public Methods "
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamDS = Nothing) As ExamDS
        Dim h As IDBHandler = Nothing
        Dim item As ExamDS = Nothing
        Try
            h = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = h.executeQry(str)
            ' Only the first row is read. If there is no row, Nothing is returned, even when an
            ' existing object was passed in, and that object is left untouched.
            If reader.Read Then
                If i Is Nothing Then item = New ExamDS Else item = i
                populateObject(item, reader)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamDS method getSingle:" + ex.Message)
            'Throw errors to the business layer class
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
        Return item
    End Function
    Private Shared Function getCollection(ByVal str As String) As ExamDss
        Dim h As IDBHandler = Nothing
        Dim col As New ExamDss
        Try
            h = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = h.executeQry(str)
            While reader.Read
                Dim item As New ExamDS
                populateObject(item, reader)
                col.Add(item)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamDS method getCollection:" + ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
        Return col
    End Function
    Public Shared Function GetByID(ByVal id As Integer) As ExamDS
        Return ExamDSDbLayer.getSingle(String.Format("select * from {0} where {1} = {2}", _
       TABLE_NAME, ID_FIELD, id))
    End Function
    Public Shared Function GetByEncID(ByVal id As Integer, ByVal e As ExamDS) As ExamDS
        Return ExamDSDbLayer.getSingle(String.Format("select * from {0} where {1} = {2}", _
        TABLE_NAME, ENC_ID, id), e)
    End Function

    ''' <summary>
    ''' UpdateXML runs first so the saved SystemNotes matches the current legions.
    ''' </summary>
    Public Shared Sub Save(ByVal item As ExamDS)
        Dim command As FbCommand
        Dim handler As IDBHandler = Nothing
        Dim NewID As Boolean = False
        Dim encoding = New ASCIIEncoding()
        item.UpdateXML()
        Dim str As String
        ' The insert procedure is selected from so its first result column can be read as the new
        ' ID. The update procedure takes the existing ID as its first argument, e.g.
        ' ENCOUNTER_SKIN_UPDATE(5,enc,pat,@Notes,@SystemNotes,@IMG,@DBImg).
        If item.IsNew Then
            str = String.Format("select * from {0}(", INS_PROC)
            NewID = True
        Else
            str = String.Format("execute procedure {0}(", UPD_PROC)
            str &= String.Format("{0},", item.ID)
        End If
        str &= DBFunction.IntToDB(item.EncounterID) & ","
        str &= DBFunction.IntToDB(item.PatientID) & ","
        str &= "@Notes,"
        str &= "@SystemNotes,"
        str &= "@IMG,"
        str &= "@DBImg,"
        str = str.TrimEnd(CChar(","))
        str += ")"

        Try
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler
            command = handler.getCommand
            command.CommandText = str
            command.CommandType = CommandType.Text
            If Trim(item.SystemNotes) = "" Then
                command.Parameters.Add("@SystemNotes", FbDbType.Binary).Value = Nothing
            Else
                ' SystemNotes is sent as ASCII bytes, so any non-ASCII character becomes "?".
                ' Blank text is sent as Nothing.
                command.Parameters.Add("@SystemNotes", FbDbType.Binary).Value = encoding.GetBytes(item.SystemNotes)
            End If
            If Trim(item.Notes) = "" Then
                command.Parameters.Add("@Notes", FbDbType.Text).Value = Nothing
            Else
                command.Parameters.Add("@Notes", FbDbType.Text).Value = item.Notes
            End If
            command.Parameters.Add("@IMG", FbDbType.Binary).Value = item.Annotation
            command.Parameters.Add("@DBImg", FbDbType.VarChar).Value = item.DBImg
            ' Inserts always run. Updates run only when the item is dirty, yet both paths then
            ' clear the dirty flags, including the one set by assigning the new ID.
            If NewID Then
                Dim reader = handler.executeQry(command)
                If reader.Read Then item.ID = reader(0)
            Else
                If item.IsDirty Then
                    handler.executeCmd(command)
                End If
            End If
            item.clearDirty()
            item.clearNew()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        Catch ex As Exception
            ' On failure the handler is freed with True and the exception is rethrown. The item
            ' keeps its dirty and new flags.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving ExamDS method save:" + ex.Message)
            Throw ex
        End Try
    End Sub

#End Region
End Class
