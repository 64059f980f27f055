' Loads and saves spirometry session records from the DEV_PATIENT_SPIRO table as DvResultSpiro
' objects. getSingle and getCollection run a query on a pooled handler and hand each row to
' populateObject. populateObject also loads the session's stored files and, unless told to skip
' them, its result rows. Save picks the insert or update procedure from IsNew. An insert then
' stores each local file as a document, records a DevResultFile row for it and saves every result
' row, all on the handler used for the insert.
Imports HWSCommon

''' <summary>
''' Lower-layer manager class for the DvResultSpiro object collection
''' </summary>
''' <remarks></remarks>
Public Class DvResultSpiroDBLayer

    Private Const TABLE_NAME As String = "DEV_PATIENT_SPIRO"
    Private Const INS_PROC As String = "DEV_PATIENT_SPIRO_INSERT"
    Private Const UPD_PROC As String = "DEV_PATIENT_SPIRO_UPDATE"

    Private Const ID_FIELD As String = "DEV_PAT_SPIRO_ID"

    ''' <summary>
    ''' Fills item from the current reader row between BeginEdit and EndEdit, then clears the dirty
    ''' and new flags so the loaded object is written again only after it changes. The ID is set
    ''' first because the file and row lookups are keyed on it.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As DvResultSpiro, ByVal reader As IDataReader, Optional skiprows As Boolean = False)

        item.BeginEdit()

        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.sessionDt = DBFunction.DBToDate(reader("DEV_PAT_SPIRO_DATE").ToString)
        item.sessionTime = DBFunction.DBToTime(reader("DEV_PAT_SPIRO_TIME").ToString)
        item.SpiroType = DBFunction.DBtoString(reader("DEV_PAT_SPIRO_TYPE").ToString)
        item.IsDeleted = DBFunction.DBToBool(reader("DEV_PAT_SPIRO_ISDELETED").ToString)
        item.DBFiles = DevResultFileDBLayer.GetBySpiroID(item.ID)
        ' With skiprows set, Results keeps whatever the object already held, which is the empty
        ' collection for a new object. When the rows are loaded, they are given the session's date
        ' and time through SetDate.
        If Not skiprows Then
            item.Results = DvResultSpiroRowDBLayer.GetBySpiroID(item.ID)
            item.Results.SetDate(item.sessionDt, item.sessionTime)
        End If
        item.clearDirty()
        item.clearNew()

        item.EndEdit()


    End Sub

    ''' <summary>
    ''' Only the first row is used; with no row the function returns Nothing. Passing i refills that
    ''' object instead of creating a new one.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As DvResultSpiro = Nothing, Optional skiprows As Boolean = False) As DvResultSpiro

        Dim retItem As DvResultSpiro
        Dim myReader As IDataReader
        Dim dbhandler As IDBHandler

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            myReader = dbhandler.executeQry(str)

            If myReader.Read Then

                If i Is Nothing Then
                    retItem = New DvResultSpiro
                Else
                    retItem = CType(i, DvResultSpiro)
                End If

                populateObject(retItem, myReader, skiprows)
            End If

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader DvResultSpiro method getSingle:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        End Try

        Return retItem

    End Function

    ''' <summary>
    ''' Result rows are always loaded here, so each session read costs a file lookup and a row
    ''' lookup.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As DvResultSpiros

        Dim retCollection As New DvResultSpiros
        Dim newObject As DvResultSpiro
        Dim myReader As IDataReader
        Dim dbhandler As IDBHandler

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            myReader = dbhandler.executeQry(str)

            While myReader.Read
                newObject = New DvResultSpiro
                populateObject(newObject, myReader, False)
                retCollection.Add(newObject)
            End While

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader DvResultSpiro method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        End Try

        Return retCollection
    End Function


    ''' <summary>
    ''' skiprows is passed through to populateObject to leave out the result rows; the stored files
    ''' are still loaded.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer, Optional skiprows As Boolean = False) As DvResultSpiro

        Return getSingle("select * from " & TABLE_NAME & " where " & ID_FIELD & " = " & id, Nothing, skiprows)

    End Function

    Public Shared Function GetByPatientID(ByVal id As Integer) As DvResultSpiros

        Return getCollection("select * from " & TABLE_NAME & " where patient_id = " & id)

    End Function

    ''' <summary>
    ''' Parameters follow the order PatientID, sessionDt, sessionTime, SpiroType, IsDeleted, which
    ''' must match the procedures, and the update call puts the ID first. The insert procedure is
    ''' queried with select so that its returned row carries the new ID.
    ''' </summary>
    Public Shared Sub Save(ByVal item As DvResultSpiro)
        'call insert or update procedure
        Dim dbhandler As IDBHandler
        Dim insUpd As Boolean = False
        Dim myReader As IDataReader

        Dim str As String

        If item.IsNew Then
            str = "select * from " & INS_PROC & "("
            insUpd = True
        Else
            str = "execute procedure " & UPD_PROC & "("
            str &= item.ID & ","

        End If

        str &= DBFunction.IntToDB(item.PatientID) & ","
        str &= DBFunction.DateToDB(item.sessionDt) & ","
        str &= DBFunction.TimeToDB(item.sessionTime) & ","
        str &= DBFunction.StringToDB(item.SpiroType, False, True, True) & ","
        str &= DBFunction.BoolToDB(CStr(item.IsDeleted)) & ","

        ' Removes the comma left after the last parameter.
        str = str.TrimEnd(CType(",", Char))
        str &= ")"

        ' As in the ECG save, files are stored only on insert, but here only after the row
        ' exists, so each file row can reference the new ID.
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler


            If insUpd Then
                myReader = dbhandler.executeQry(str)

                If myReader.Read Then
                    item.ID = CInt(myReader.Item(0))
                End If

                'save files
                Dim dbfilename As String
                Dim dbfilenumber As String

                ' Files must be set before an insert save, since each entry is opened by its path.
                ' A path that does not name an existing file makes FileMode.Open throw, and the
                ' exception is rethrown after the insert has already run.
                For Each filename As String In item.Files
                    'store data in DB
                    Dim ext As String = System.IO.Path.GetExtension(filename)
                    Using fs As New System.IO.FileStream(filename, IO.FileMode.Open)

                        dbfilename = HWSCommon.DocumentStoreManager.storeDocument(fs, item.PatientNumber, ext)
                        dbfilenumber = CorrespondenceDBLayer.GetFileNumber(dbfilename)
                    End Using


                    'now save spiro
                    Dim file As New DevResultFile()
                    file.BeginEdit()

                    file.DevFileName = dbfilename
                    file.DevFileNumber = dbfilenumber
                    ' The file's own name, without its folder, is kept alongside the stored name;
                    ' DevType S marks it as a spirometry file.
                    file.DevOriginalFilename = System.IO.Path.GetFileName(filename)
                    file.DeviceID = item.ID
                    file.DevType = "S"

                    DevResultFileDBLayer.Save(file, dbhandler)
                    file.EndEdit()

                Next

                'save rows
                For Each row As DvResultSpiroRow In item.Results
                    ' Each row is linked to the new session ID before it is saved on the same
                    ' handler.
                    row.SpiroID = item.ID
                    DvResultSpiroRowDBLayer.Save(row, dbhandler)
                Next
            Else
                ' On update only the session row is written, and only if it changed; files and
                ' result rows are left as they are.
                If item.IsDirty Then
                    dbhandler.executeCmd(str)
                End If
            End If

            ' A saved item is treated as existing and unchanged, so a second Save takes the update
            ' path.
            item.clearDirty()
            item.clearNew()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving DvResultSpiro method save:" & ex.Message)
            Throw ex
        End Try

    End Sub



End Class
