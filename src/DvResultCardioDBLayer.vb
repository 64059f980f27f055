' Loads and saves patients' ECG result records, mapping rows of the DEV_PATIENT_ECG table onto
' DvResultCardio objects. Reads go through getSingle or getCollection, which take a pooled
' handler, run the query and pass each row to populateObject. populateObject also looks up the
' stored file linked to the row. Save chooses the insert or update procedure from the item's IsNew
' flag. On insert it stores the local document first, inserts the row, then writes a DevResultFile
' row linking the two on the same handler, and errors are traced and rethrown after the handler is
' released.
Imports HWSCommon

''' <summary>
''' Lower-layer manager class for the DvResultCardio object collection
''' </summary>
''' <remarks></remarks>
Public Class DvResultCardioDBLayer

    Private Const TABLE_NAME As String = "DEV_PATIENT_ECG"
    Private Const INS_PROC As String = "DEV_PATIENT_ECG_INSERT"
    Private Const UPD_PROC As String = "DEV_PATIENT_ECG_UPDATE"

    ''' <summary>
    ''' Key column, used both to read the ID back and in the where clause of GetByID.
    ''' </summary>
    Private Const ID_FIELD As String = "DEV_PAT_ECG_ID"

    ''' <summary>
    ''' Copies the row the reader is already positioned on into item, between BeginEdit and EndEdit.
    ''' Clearing the dirty and new flags after the copy makes a later Save take the update path, and
    ''' skip the write until something changes.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As DvResultCardio, ByVal reader As IDataReader)

        item.BeginEdit()

        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.DeviceID = DBFunction.DBtoString(reader("DEV_PAT_ECG_DEV_ID").ToString)
        item.Dt = DBFunction.DBToDate(reader("DEV_PAT_ECG_DATE").ToString)
        item.Time = DBFunction.DBToTime(reader("DEV_PAT_ECG_TIME").ToString)
        item.ECGType = DBFunction.DBtoString(reader("DEV_PAT_ECG_TYPE").ToString)
        item.IsDeleted = DBFunction.DBToBool(reader("DEV_PAT_ECG_ISDELETED").ToString)


        ' The ID must be assigned before this lookup because the lookup is keyed on it, so each
        ' row read costs one extra lookup. When no file row exists, the two file fields keep
        ' whatever they held.
        Dim ecgFile As DevResultFile = DevResultFileDBLayer.GetByECGID(item.ID)
        If ecgFile IsNot Nothing Then
            item.DBFileNumber = ecgFile.DevFileNumber
            item.DBFileName = ecgFile.DevFileName
        End If

        item.clearDirty()
        item.clearNew()

        item.EndEdit()


    End Sub

    ''' <summary>
    ''' Runs str and fills an object from the first row only; any further rows are ignored. When i
    ''' is given, that existing object is refilled instead of a new one. If the query returns no
    ''' rows, nothing is created and the function returns Nothing.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As DvResultCardio = Nothing) As DvResultCardio

        Dim retItem As DvResultCardio
        Dim myReader As IDataReader
        Dim dbhandler As IDBHandler

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            myReader = dbhandler.executeQry(str)

            If myReader.Read Then

                If i Is Nothing Then
                    retItem = New DvResultCardio
                Else
                    retItem = CType(i, DvResultCardio)
                End If

                populateObject(retItem, myReader)
            End If

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader DvResultCardio method getSingle:" & ex.Message)
            Throw ex
        Finally
            ' The handler goes back to the pool whether the read succeeded or threw.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        End Try

        Return retItem

    End Function

    ''' <summary>
    ''' Creates one new DvResultCardio per row returned; an empty result gives an empty collection
    ''' rather than Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As DvResultCardios

        Dim retCollection As New DvResultCardios
        Dim newObject As DvResultCardio
        Dim myReader As IDataReader
        Dim dbhandler As IDBHandler

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            myReader = dbhandler.executeQry(str)

            While myReader.Read
                newObject = New DvResultCardio
                populateObject(newObject, myReader)
                retCollection.Add(newObject)
            End While

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader DvResultCardio method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        End Try

        Return retCollection
    End Function


    ''' <summary>
    ''' Returns Nothing when no row has this ID.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As DvResultCardio

        Return getSingle("select * from " & TABLE_NAME & " where " & ID_FIELD & " = " & id, Nothing)

    End Function

    Public Shared Function GetByPatientID(ByVal id As Integer) As DvResultCardios

        Return getCollection("select * from " & TABLE_NAME & " where patient_id = " & id)

    End Function

    ''' <summary>
    ''' Both procedure calls share the parameter order PatientID, DeviceID, Dt, Time, ECGType,
    ''' IsDeleted, which must match the procedures' signatures, and the update form puts the ID
    ''' first. For example, for an item with ID 7 the update string begins execute procedure
    ''' DEV_PATIENT_ECG_UPDATE(7, while a new item gives select * from DEV_PATIENT_ECG_INSERT(.
    ''' </summary>
    Public Shared Sub Save(ByVal item As DvResultCardio)
        'call insert or update procedure
        Dim dbhandler As IDBHandler
        Dim insUpd As Boolean = False
        Dim myReader As IDataReader

        Dim str As String

        If item.IsNew Then
            ' The insert procedure is selected from rather than executed, so that it returns a row
            ' holding the new ID.
            str = "select * from " & INS_PROC & "("
            insUpd = True
        Else
            str = "execute procedure " & UPD_PROC & "("
            str &= item.ID & ","

        End If

        str &= DBFunction.IntToDB(item.PatientID) & ","
        str &= DBFunction.StringToDB(item.DeviceID, False, True, True) & ","
        str &= DBFunction.DateToDB(item.Dt) & ","
        str &= DBFunction.TimeToDB(item.Time) & ","
        str &= DBFunction.StringToDB(item.ECGType, False, True, True) & ","
        str &= DBFunction.BoolToDB(CStr(item.IsDeleted)) & ","

        ' Every parameter is appended with a trailing comma; this strips the one after the last
        ' parameter before the closing bracket.
        str = str.TrimEnd(CType(",", Char))
        str &= ")"



        'save the file.
        'get correspondence database file name
        Dim dbfilename As String
        Dim dbfilenumber As String
        ' As in the spiro save, the document is stored only on insert, before the row is
        ' written. LocalFileName must then name an existing file, or FileMode.Open throws and
        ' the catch below runs.
        Try



            'store data in DB
            If insUpd Then
                Dim ext As String = System.IO.Path.GetExtension(item.LocalFileName)
                Using fs As New System.IO.FileStream(item.LocalFileName, IO.FileMode.Open)

                    ' storeDocument is given the open stream, the patient number and the
                    ' extension, and returns the name by which the file number is then looked up.
                    dbfilename = HWSCommon.DocumentStoreManager.storeDocument(fs, item.PatientNumber, ext)
                    dbfilenumber = CorrespondenceDBLayer.GetFileNumber(dbfilename)
                End Using

                item.DBFileName = dbfilename
                item.DBFileNumber = dbfilenumber
            End If

            'store ecg
            dbhandler = DBPoolHandlerFactory.GetInstance.getNewHandler


            If insUpd Then
                myReader = dbhandler.executeQry(str)

                ' The first column of the returned row is the new key; if no row comes back, the
                ' ID stays unchanged.
                If myReader.Read Then
                    item.ID = CInt(myReader.Item(0))
                End If

                'now save ecg file
                Dim file As New DevResultFile()
                ' The link row ties the stored document to the new ECG row: DeviceID holds the ECG
                ' ID and DevType E marks it as an ECG file. It is saved on the same handler as the
                ' insert.
                file.BeginEdit()

                file.DevFileName = item.DBFileName
                file.DevFileNumber = item.DBFileNumber
                file.DeviceID = item.ID
                file.DevType = "E"

                DevResultFileDBLayer.Save(file, dbhandler)
                file.EndEdit()
            Else
                ' The update path writes only the ECG row, and only when it is dirty; the
                ' document and its DevResultFile row stay as they were.
                If item.IsDirty Then
                    dbhandler.executeCmd(str)
                End If
            End If

            ' After a successful save the item counts as existing and unchanged, so saving it
            ' again goes down the update path.
            item.clearDirty()
            item.clearNew()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, False)
        Catch ex As Exception
            ' The failure path releases the handler with True, where the success path passes
            ' False.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving DvResultCardio method save:" & ex.Message)
            Throw ex
        End Try

    End Sub


End Class
