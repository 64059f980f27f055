' Moves pregnancy (Obstetric) objects and their child records, pathology results, scans and babies
' between memory and database rows through stored procedures and plain selects and deletes. Each
' public Save or Delete takes one handler from the pool, and the private overloads pass that
' handler down so a whole pregnancy and its children are written on it. The handler is freed with
' False when the work finishes and with True when an exception escapes, and the exception is then
' rethrown. The private Save overloads use the IsNew and IsDirty flags to choose between an insert
' procedure, which is selected so it returns the new ID, and an update procedure, which takes the
' ID first. The populate methods fill objects from a reader row and clear both flags, so loaded
' objects count as saved and unchanged.
Imports HWSCommon

''' <summary>
''' Every member is Shared and the class keeps no fields, so all state travels in the arguments and
''' in the handler each entry point obtains.
''' </summary>
Public Class ObstetricDBLayer

    '////
    '//// Save a Collection of Obstetrics.
    '////
    Public Shared Sub Save(ByVal obss As Obstetrics)
        ' One handler serves the whole collection, so every element goes through the same
        ' connection; elements saved before a failing one have already been sent on it when the
        ' Catch runs.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Dim obs As Obstetric

        Try
            For Each obs In obss
                Save(obs, db)
            Next
            ' Reached only after every element saved; a throw skips to the Catch, so the handler
            ' is freed exactly once on either path.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Save an Obstetric to Database
    '////
    Public Shared Sub Save(ByVal obs As Obstetric)
        ' Single-object entry point: the private overload below also saves the records, babies,
        ' pathology and scans, all on this one handler.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            Save(obs, db)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Save an Obstetric to Database (Overloaded)
    '////
    Private Shared Sub Save(ByVal obs As Obstetric, ByVal hdlr As IDBHandler)
        Dim strQry As String
        Dim bIsInsert As Boolean = False
        Dim rdr As IDataReader
        Dim bNoAction As Boolean = False

        ' New objects use the insert procedure; existing dirty ones use the update procedure with
        ' their ID first; existing clean ones set bNoAction so no statement runs for the obstetric
        ' itself, but its children are still saved further down.
        If obs.IsNew Then
            bIsInsert = True
            strQry = "select * from patient_obstetric_insert("
        Else
            If obs.IsDirty Then
                strQry = "execute procedure patient_obstetric_update("
                strQry = strQry & obs.ID & ","
            Else
                bNoAction = True
            End If
        End If

        ' Arguments are appended by position, so this order must match the parameter list of both
        ' procedures, the update differing only by its leading ID. Example: a new pregnancy for
        ' patient 12 starts "select * from patient_obstetric_insert(12,", while updating pregnancy
        ' 7 starts "execute procedure patient_obstetric_update(7,12,".
        strQry = strQry & obs.PatientID & ","
        strQry = strQry & DBFunction.IntToDB(obs.PregnancyNo) & ","
        strQry = strQry & DBFunction.DateToDB(obs.LNMP) & ","
        strQry = strQry & DBFunction.DateToDB(obs.EDC) & ","
        strQry = strQry & DBFunction.DateToDB(obs.EDCByScan) & ","
        strQry = strQry & DBFunction.BoolToDB(obs.UseScan) & ","
        strQry = strQry & DBFunction.BoolToDB(obs.IsCertain) & ","
        strQry = strQry & DBFunction.IntToDB(obs.LMPCycle) & ","
        strQry = strQry & DBFunction.BoolToDB(obs.LMPIrregular) & ","
        strQry = strQry & DBFunction.StringToDB(obs.TwinTriplet, False, True, True) & ","
        strQry = strQry & DBFunction.IntToDB(obs.Gestation) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Feeding, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Epiciotomy, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.DeliveryPresentation, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Induction, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Notes, False, True, True) & ","
        strQry = strQry & DBFunction.DateToDB(obs.Test1Date) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1HB, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1AB, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1Urine, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1Rubella, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1Syphilis, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1HepB, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1HepC, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1HIV, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1CMV, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1PapSmear, False, True, True) & ","
        strQry = strQry & DBFunction.BoolToDB(obs.IsComplete) & ","

        ' The outcome type is sent as one quoted character: Miscarriage gives 'M', Termination
        ' gives 'T', and any other value gives 'P'; populateObstetric maps anything other than M
        ' or T back to Para, so the round trip holds.
        Select Case obs.OutcomeType
            Case OutcomeTypes.Miscarriage
                strQry = strQry & "'M'"
            Case OutcomeTypes.Termination
                strQry = strQry & "'T'"
            Case Else
                strQry = strQry & "'P'"
        End Select
        strQry = strQry & ","

        ' Outcome text comes after the outcome code, matching the procedures' parameter order.
        strQry = strQry & DBFunction.StringToDB(obs.Outcome, False, True, True) & ","
        strQry = strQry & DBFunction.DateToDB(obs.FinishDate) & ","
        strQry = strQry & DBFunction.IntToDB(obs.EDCWeeks) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Cardio, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Chest, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Breasts, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Abdomen, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.PV, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Labour, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Perineum, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Placenta, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Complication, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Hospital, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obs.Test1MSU, False, True, True) & ","
        strQry = strQry & DBFunction.IntToDB(obs.EDCDays) & ","
        strQry = strQry & DBFunction.BoolToDB(obs.IsHighRisk) & ","
        ' RiskReason is the last argument, so unlike the lines above it carries no trailing comma
        ' before the closing bracket.
        strQry = strQry & DBFunction.StringToDB(obs.RiskReason, False, True, True)

        strQry = strQry & ")"

        Try
            If bIsInsert Then
                ' The first column of the first row is taken as the generated ID and written to
                ' obs.ID before any child is saved, so the stamping below gives new children the
                ' ID just created.
                rdr = hdlr.executeQry(strQry)
                rdr.Read()
                obs.ID = rdr(0)
            Else
                ' A clean existing pregnancy runs nothing here; its children below may still be
                ' dirty or new.
                If Not bNoAction Then hdlr.executeCmd(strQry)
            End If

            ' Records, babies, pathology and scans are saved in this order, all on the caller's
            ' handler, so a failure in any of them reaches the public Save that frees it with
            ' True.
            If obs.HasRecords Then ObstetricRecordDBLayer.Save(obs.Records, hdlr)
            ' This overload stamps each baby with the parent's ID. Pathology results and scans are
            ' stamped below. Records are saved with whatever ObsID they already hold.
            If obs.HasBabies Then Save(obs.Babies, obs, hdlr)
            If obs.HasPaths Then
                For Each obsPath As ObsPath In obs.Paths
                    ' Only a mismatched ObsID is reassigned, so children already carrying this
                    ' pregnancy's ID are left untouched.
                    If obsPath.ObsID <> obs.ID Then obsPath.ObsID = obs.ID
                Next
                Save(obs.Paths, hdlr)
            End If
            If obs.HasUs Then
                For Each obsUS As ObsUS In obs.USS
                    If obsUS.ObsID <> obs.ID Then obsUS.ObsID = obs.ID
                Next
                Save(obs.USS, hdlr)
            End If

            ' Flags are cleared only after the pregnancy and all its children saved; if anything
            ' above throws, obs keeps its new or dirty state.
            obs.clearDirty()
            obs.clearNew()
        Catch ex As Exception
            ' The handler is not freed here; the public caller that took it does that.
            Throw ex
        End Try
    End Sub

    '////
    '//// Delete an Obstetric from Database
    '////
    Public Shared Sub Delete(ByVal obs As Obstetric)
        Dim strQry As String
        Dim hdlr As IDBHandler

        ' An unsaved pregnancy has no rows, so the method returns before taking a handler.
        If obs.IsNew Then Return

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

            ' Delete Records
            ObstetricRecordDBLayer.DeleteByObsID(obs.ID, hdlr)

            ' Delete Babies
            strQry = "delete from obstetric_baby where pobs_id = " & obs.ID
            hdlr.executeCmd(strQry)

            ' Delete Pathology Records
            strQry = "delete from obstetric_path where pobs_id = " & obs.ID
            hdlr.executeCmd(strQry)

            ' Delete Scan Records
            strQry = "delete from obstetric_us where pobs_id = " & obs.ID
            hdlr.executeCmd(strQry)

            ' Delete Obstetric
            strQry = "delete from patient_obstetric where pobs_id = " & obs.ID
            hdlr.executeCmd(strQry)

            ' The in-memory obstetric is not changed: its ID and flags keep their values after its
            ' rows are gone.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Get a PatientID from an Obstetric ID
    '////
    Public Shared Function GetPatientID(ByVal obsid As Integer) As Integer
        Dim strQry As String
        Dim iPatientID As Integer = 0
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler

        ' Returns 0 when no pregnancy has this ID. On failure the handler is freed with True and
        ' the exception is passed on to the caller.
        strQry = "select patient_id from patient_obstetric where pobs_id=" & obsid
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
            rdr = hdlr.executeQry(strQry)
            ' When no row matches, Read returns False and iPatientID keeps its initial 0.
            If rdr.Read() Then iPatientID = DBFunction.DBToInt(rdr, 0, False)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try

        Return iPatientID
    End Function

    '////
    '//// Get an Obstetric Collection from a Patient ID
    '////
    Public Shared Function getByPatientID(ByVal id As Integer, Optional ByVal obss As Obstetrics = Nothing) As Obstetrics
        Dim strQry As String
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler
        Dim obsrec As ObstetricRecord
        Dim obs As Obstetric
        ' A supplied collection is appended to rather than cleared, so passing one that already
        ' holds pregnancies keeps them.
        If obss Is Nothing Then obss = New Obstetrics()

        ' Return Obstetric Info with related records
        strQry = "select * from patient_obstetric " & _
                 "left join obstetric_record " & _
                 "on patient_obstetric.pobs_id = obstetric_record.pobs_id " & _
                 "where patient_obstetric.patient_id = " & id & _
                 " order by patient_obstetric.pobs_id"

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
            rdr = hdlr.executeQry(strQry)
            Do While rdr.Read()
                ' A new Obstetric starts only when pobs_id differs from the previous row, which
                ' relies on the ORDER BY. Example: rows with pobs_id 5, 5, 9 yield two
                ' pregnancies, the first holding two records.
                If (obs Is Nothing) OrElse (obs.ID <> rdr("pobs_id")) Then
                    obs = New Obstetric()
                    populateObstetric(obs, rdr)
                    obss.Add(obs)
                End If

                ' Obstetric Record Related
                If Not IsDBNull(rdr("obsrec_id")) Then
                    obsrec = New ObstetricRecord()
                    ' The record is filled from the same joined row the pregnancy was read from.
                    ObstetricRecordDBLayer.populateObsRecord(obsrec, rdr)
                    obs.AddRecord(obsrec)
                    ' Flags are cleared after each AddRecord so a freshly loaded pregnancy and its
                    ' record list do not look changed to a later Save.
                    obs.clearDirty()
                    obs.Records.clearDirty()
                End If
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try

        Return obss
    End Function

    '////
    '//// Populate an Obs Object from a Database Reader
    '////
    Private Shared Sub populateObstetric(ByVal obs As Obstetric, ByVal reader As IDataReader)
        ' Fields are set between BeginEdit and EndEdit, and both flags are cleared before EndEdit,
        ' so a Save straight after loading finds the object neither new nor dirty and runs no
        ' statement for it.
        obs.BeginEdit()
        obs.ID = DBFunction.DBToInt(reader, "POBS_ID", False)
        obs.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        obs.PregnancyNo = DBFunction.DBToInt(reader, "POBS_PREGNANCY_NO", False)
        obs.LNMP = DBFunction.DBToDate(reader("POBS_LNMP"))
        obs.EDC = DBFunction.DBToDate(reader("POBS_EDC"))
        obs.EDCByScan = DBFunction.DBToDate(reader("POBS_EDCSCAN"))
        obs.UseScan = DBFunction.DBToBool(reader("POBS_USESCAN"))
        obs.IsCertain = DBFunction.DBToBool(reader("POBS_IS_CERTAIN"))
        obs.LMPCycle = DBFunction.DBToInt(reader, "POBS_LMPCYCLE", False)
        obs.LMPIrregular = DBFunction.DBToBool(reader("POBS_LMP_IRREGULAR"))
        obs.TwinTriplet = DBFunction.DBtoString(reader("POBS_TWINTRIPLET"))
        obs.Gestation = DBFunction.DBToInt(reader, "POBS_GESTATION", False)
        obs.Feeding = DBFunction.DBtoString(reader("POBS_FEEDING"))
        obs.Outcome = DBFunction.DBtoString(reader("POBS_OUTCOME"))
        ' The Epiciotomy property is read from POBS_EPISIOTOMY; Save sends it in the matching
        ' position, so keep these paired when renaming either side.
        obs.Epiciotomy = DBFunction.DBtoString(reader("POBS_EPISIOTOMY"))
        obs.DeliveryPresentation = DBFunction.DBtoString(reader("POBS_DELPRESENTATION"))
        obs.Induction = DBFunction.DBtoString(reader("POBS_INDUCTION"))
        obs.Notes = DBFunction.DBtoString(reader("POBS_NOTES"))
        obs.Test1Date = DBFunction.DBToDate(reader("POBS_DATE1"))
        obs.Test1HB = DBFunction.DBtoString(reader("POBS_HB1"))
        obs.Test1AB = DBFunction.DBtoString(reader("POBS_AB1"))
        obs.Test1Urine = DBFunction.DBtoString(reader("POBS_URINE1"))
        obs.Test1Rubella = DBFunction.DBtoString(reader("POBS_RUBELLA1"))
        obs.Test1Syphilis = DBFunction.DBtoString(reader("POBS_SYPHILIS1"))
        obs.Test1HepB = DBFunction.DBtoString(reader("POBS_HEPB1"))
        obs.Test1HepC = DBFunction.DBtoString(reader("POBS_HEPC1"))
        obs.Test1HIV = DBFunction.DBtoString(reader("POBS_HIV1"))
        obs.Test1CMV = DBFunction.DBtoString(reader("POBS_CMV1"))
        obs.Test1PapSmear = DBFunction.DBtoString(reader("POBS_PAPSMEAR1"))
        obs.IsComplete = DBFunction.DBToBool(reader("POBS_ISCOMPLETE"))

        ' Any stored code other than M or T, including null, loads as Para.
        Dim otype As String = DBFunction.DBtoString(reader("POBS_OUTCOME_TYPE"))
        If otype = "M" Then
            obs.OutcomeType = OutcomeTypes.Miscarriage
        ElseIf otype = "T" Then
            obs.OutcomeType = OutcomeTypes.Termination
        Else
            obs.OutcomeType = OutcomeTypes.Para
        End If

        obs.FinishDate = DBFunction.DBToDate(reader("POBS_FINISH_DATE"))
        ' EDCWeeks and EDCDays come from the POBS_SCAN_WEEKS and POBS_SCAN_DAYS columns, not
        ' columns named after the properties.
        obs.EDCWeeks = DBFunction.DBToInt(reader, "POBS_SCAN_WEEKS", False)
        obs.Cardio = DBFunction.DBtoString(reader("POBS_CARDIO"))
        obs.Chest = DBFunction.DBtoString(reader("POBS_CHEST"))
        obs.Breasts = DBFunction.DBtoString(reader("POBS_BREASTS"))
        obs.Abdomen = DBFunction.DBtoString(reader("POBS_ABDOMEN"))
        obs.PV = DBFunction.DBtoString(reader("POBS_PV"))
        obs.Labour = DBFunction.DBtoString(reader("POBS_LABOUR"))
        obs.Perineum = DBFunction.DBtoString(reader("POBS_PERINIUM"))
        obs.Placenta = DBFunction.DBtoString(reader("POBS_PLACENTA"))
        obs.Complication = DBFunction.DBtoString(reader("POBS_COMPLICATION"))
        obs.Hospital = DBFunction.DBtoString(reader("POBS_HOSPITAL"))
        ' Test1MSU is stored in POBS_MSU.
        obs.Test1MSU = DBFunction.DBtoString(reader("POBS_MSU"))
        obs.EDCDays = DBFunction.DBToInt(reader, "POBS_SCAN_DAYS", False)
        obs.IsHighRisk = DBFunction.DBToBool(reader("POBS_IS_HIGH_RISK"))
        obs.RiskReason = DBFunction.DBtoString(reader("POBS_RISK_REASON"))

        ' Reset Flags
        obs.clearDirty()
        obs.clearNew()
        obs.EndEdit()
    End Sub
#Region "OBSPATH"
    Public Shared Sub Save(ByVal obsPaths As ObsPaths)
        ' Saves a pathology collection on its own handler; unlike the pregnancy save, ObsID is not
        ' stamped here, so each item must already carry its pregnancy's ID.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Dim obsPath As ObsPath

        Try
            For Each obsPath In obsPaths
                Save(obsPath, db)
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Save an ObsPath to Database
    '////
    Public Shared Sub Save(ByVal obsPath As ObsPath)
        ' Single pathology entry point with the same handler handling as the collection overload.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            Save(obsPath, db)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Delete ObsPath from Database
    '////
    Public Shared Sub Delete(ByVal obsPath As ObsPath)
        Dim strQry As String
        Dim hdlr As IDBHandler

        ' If nothing in db yet, do nothing
        If obsPath.IsNew Then Exit Sub

        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            ' Deletes only this one row by op_id; the object's ID and flags are left as they are.
            strQry = "delete from obstetric_path where op_id=" & obsPath.ID
            hdlr.executeCmd(strQry)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub


    '////
    '//// Save a Collection of ObsPath to Database (Overloaded)
    '////
    Friend Shared Sub Save(ByVal obsPaths As ObsPaths, ByVal hdlr As IDBHandler)
        ' The caller owns the handler, so nothing is freed here; the pregnancy save calls this
        ' after stamping ObsID on each item.
        Dim obsPath As ObsPath

        For Each obsPath In obsPaths
            Save(obsPath, hdlr)
        Next
    End Sub

    '////
    '//// Save an ObsPath to Database (Overloaded)
    '////
    Private Shared Sub Save(ByVal obsPath As ObsPath, ByVal hdlr As IDBHandler)
        Dim strQry As String
        Dim bIsInsert As Boolean
        Dim rdr As IDataReader

        ' Unlike the pregnancy overload, an existing clean item returns immediately and nothing is
        ' sent.
        If obsPath.IsNew Then
            strQry = "select * from obstetric_path_insert("
            bIsInsert = True
        Else
            If Not obsPath.IsDirty Then Exit Sub
            strQry = "execute procedure obstetric_path_update("
            strQry = strQry & DBFunction.IntToDB(obsPath.ID) & ","
            bIsInsert = False
        End If

        ' Parameter order must match both path procedures; the update adds only the leading ID.
        strQry = strQry & DBFunction.IntToDB(obsPath.ObsID) & ","
        strQry = strQry & DBFunction.StringToDB(obsPath.Hb, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obsPath.Gluc, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obsPath.Ab, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obsPath.GBS, False, True, True) & ","
        strQry = strQry & DBFunction.DateToDB(obsPath.Date) & ","
        strQry = strQry & DBFunction.StringToDB(obsPath.GDM, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obsPath.CTG, False, True, True)
        strQry = strQry & ")"

        If bIsInsert Then
            rdr = hdlr.executeQry(strQry)
            If rdr.Read() Then
                obsPath.ID = rdr(0)
            Else
                ' An insert returning no row raises before the flags are cleared, so the item
                ' stays new.
                Throw New Exception("No ID Received on Insert")
            End If
        Else
            hdlr.executeQry(strQry)
        End If
        ' Flags are cleared only after the statement ran without an exception.
        obsPath.clearDirty()
        obsPath.clearNew()
    End Sub

    '////
    '//// Get ObsPath Collection from ID
    '////
    Public Shared Sub getObstetricPath(ByVal obsPathS As ObsPaths, ByVal obsId As Integer)

        Dim strQry As String
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler
        Dim obsPath As ObsPath

        ' The target collection is emptied first, so on success it holds exactly the rows for
        ' obsId; a failure part way leaves the rows read so far.
        obsPathS.Clear()

        ' Return pathology records of the Obstetric
        strQry = "select * from obstetric_path where pobs_id=" & obsId

        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            rdr = hdlr.executeQry(strQry)

            Do While rdr.Read()
                obsPath = New ObsPath()
                populateObsPath(obsPath, rdr)
                obsPathS.Add(obsPath)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Populate an ObsPath from Database
    '////
    Private Shared Sub populateObsPath(ByVal obsPath As ObsPath, ByVal reader As IDataReader)
        ' Both flags are cleared inside the edit so loaded items count as saved and unchanged.
        obsPath.BeginEdit()
        obsPath.ObsID = DBFunction.DBToInt(reader, "POBS_ID", False)
        obsPath.ID = DBFunction.DBToInt(reader, "OP_ID", False)
        obsPath.Hb = DBFunction.DBtoString(reader("OP_HB"))
        obsPath.Gluc = DBFunction.DBtoString(reader("OP_GLUCOSE"))
        obsPath.Ab = DBFunction.DBtoString(reader("OP_AB"))
        obsPath.GBS = DBFunction.DBtoString(reader("OP_GBS"))
        obsPath.Date = DBFunction.DBToDate(reader("OP_DATE"))
        obsPath.GDM = DBFunction.DBtoString(reader("OP_GDM"))
        obsPath.CTG = DBFunction.DBtoString(reader("OP_CTG"))


        obsPath.clearDirty()
        obsPath.clearNew()
        obsPath.EndEdit()
    End Sub
#End Region
#Region "US"
    '////
    '//// Save a Collection of ObsUS.
    '////
    Public Shared Sub Save(ByVal obsUSS As ObsUSS)
        ' Saves a scan collection on one handler; ObsID is not stamped here, so each scan must
        ' already hold its pregnancy's ID.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Dim obsUS As ObsUS

        Try
            For Each obsUS In obsUSS
                Save(obsUS, db)
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Save an Obstetric US to Database
    '////
    Public Shared Sub Save(ByVal obsUS As ObsUS)
        ' Single scan entry point with the same handler handling as the collection overload.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            Save(obsUS, db)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Delete an ObsUS from Database
    '////
    Public Shared Sub Delete(ByVal obsUS As ObsUS)
        Dim strQry As String
        Dim hdlr As IDBHandler

        ' If nothing in db yet, do nothing
        If obsUS.IsNew Then Exit Sub

        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            ' Deletes only this scan's row by ous_id; the object itself is unchanged.
            strQry = "delete from obstetric_Us where ous_id=" & obsUS.ID
            hdlr.executeCmd(strQry)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub


    '////
    '//// Save a Collection of ObsUS to Database (Overloaded)
    '////
    Friend Shared Sub Save(ByVal obsUSS As ObsUSS, ByVal hdlr As IDBHandler)
        ' The caller owns the handler; the pregnancy save uses this after stamping ObsID.
        Dim obsUS As ObsUS

        For Each obsUS In obsUSS
            Save(obsUS, hdlr)
        Next
    End Sub

    '////
    '//// Save an ObsUS to Database (Overloaded)
    '////
    Private Shared Sub Save(ByVal obsUS As ObsUS, ByVal hdlr As IDBHandler)
        Dim strQry As String
        Dim bIsInsert As Boolean
        Dim rdr As IDataReader

        ' New scans are inserted and return their ID; existing clean scans return at once;
        ' existing dirty scans are updated with their ID first.
        If obsUS.IsNew Then
            strQry = "select * from obstetric_us_insert("
            bIsInsert = True
        Else
            If Not obsUS.IsDirty Then Exit Sub
            strQry = "execute procedure obstetric_us_update("
            strQry = strQry & DBFunction.IntToDB(obsUS.ID) & ","
            bIsInsert = False
        End If

        ' Argument order (pregnancy ID, date, weeks, comments) must match both scan procedures.
        strQry = strQry & DBFunction.IntToDB(obsUS.ObsID) & ","
        strQry = strQry & DBFunction.DateToDB(obsUS.USDate) & ","
        strQry = strQry & DBFunction.StringToDB(obsUS.Weeks, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(obsUS.Comments, False, True, True)
        strQry = strQry & ")"

        If bIsInsert Then
            rdr = hdlr.executeQry(strQry)
            If rdr.Read() Then
                obsUS.ID = rdr(0)
            Else
                ' A missing ID row raises before flags are cleared, so the scan stays new.
                Throw New Exception("No ID Received on Insert")
            End If
        Else
            hdlr.executeQry(strQry)
        End If
        obsUS.clearDirty()
        obsUS.clearNew()
    End Sub

    '////
    '//// Get ObsUS Collection from ID
    '////
    Public Shared Sub getObstetricUS(ByVal obsUSS As ObsUSS, ByVal obsId As Integer)

        Dim strQry As String
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler
        Dim obsUS As ObsUS

        ' Emptied first so the collection ends holding only scans with this pobs_id.
        obsUSS.Clear()

        ' Return scan records of the Obstetric
        strQry = "select * from obstetric_us where pobs_id=" & obsId

        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            rdr = hdlr.executeQry(strQry)

            Do While rdr.Read()
                obsUS = New ObsUS()
                populateObsUS(obsUS, rdr)
                obsUSS.Add(obsUS)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Populate an ObsUS from Database
    '////
    Private Shared Sub populateObsUS(ByVal obsUs As ObsUS, ByVal reader As IDataReader)
        ' Loading clears both flags so a later Save skips unchanged scans.
        obsUs.BeginEdit()
        obsUs.ID = DBFunction.DBToInt(reader, "OUS_ID", False)
        obsUs.ObsID = DBFunction.DBToInt(reader, "POBS_ID", False)
        obsUs.USDate = DBFunction.DBToDate(reader("OUS_DATE"))
        obsUs.Weeks = DBFunction.DBtoString(reader("OUS_WEEKS"))
        obsUs.Comments = DBFunction.DBtoString(reader("OUS_COMMENTS"))

        obsUs.clearDirty()
        obsUs.clearNew()
        obsUs.EndEdit()
    End Sub
#End Region


#Region "OBSBABY"
    '////
    '//// Save a Collection of ObsBaby.
    '////
    Public Shared Sub Save(ByVal ObsBabies As ObsBabies)
        ' Saves babies on one handler; this public overload does not stamp ObsID, so each baby
        ' must already carry it.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Dim ObsBaby As ObsBaby

        Try
            For Each ObsBaby In ObsBabies
                Save(ObsBaby, db)
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Save an Obstetric Baby to Database
    '////
    Public Shared Sub Save(ByVal ObsBaby As ObsBaby)
        ' Single baby entry point with the same handler handling as the collection overload.
        Dim db As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            Save(ObsBaby, db)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Delete an ObsBaby from Database
    '////
    Public Shared Sub Delete(ByVal ObsBaby As ObsBaby)
        Dim strQry As String
        Dim hdlr As IDBHandler

        ' If nothing in db yet, do nothing
        If ObsBaby.IsNew Then Exit Sub

        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            ' Deletes only this baby's row by ob_id; the object is left unchanged.
            strQry = "delete from obstetric_baby where ob_id=" & ObsBaby.ID
            hdlr.executeCmd(strQry)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub


    '////
    '//// Save a Collection of ObsBabies to Database (Overloaded)
    '////
    Friend Shared Sub Save(ByVal ObsBabies As ObsBabies, ByVal hdlr As IDBHandler)
        ' Handler-sharing overload without ID stamping; the caller must set each ObsID.
        Dim ObsBaby As ObsBaby

        For Each ObsBaby In ObsBabies
            Save(ObsBaby, hdlr)
        Next
    End Sub

    '////
    '//// Save a Collection of ObsBabies to Database (Overloaded)
    '////
    Private Shared Sub Save(ByVal ObsBabies As ObsBabies, ByVal obs As Obstetric, ByVal hdlr As IDBHandler)
        ' Used by the pregnancy save: every baby's ObsID is overwritten with obs.ID, whatever it
        ' held, before it is saved.
        Dim ObsBaby As ObsBaby

        For Each ObsBaby In ObsBabies
            ObsBaby.ObsID = obs.ID
            Save(ObsBaby, hdlr)
        Next
    End Sub

    '////
    '//// Save an ObsBaby to Database (Overloaded)
    '////
    Private Shared Sub Save(ByVal ObsBaby As ObsBaby, ByVal hdlr As IDBHandler)
        Dim strQry As String
        Dim bIsInsert As Boolean
        Dim rdr As IDataReader

        ' New babies are inserted and return their ID; existing clean ones return at once;
        ' existing dirty ones are updated with their ID first.
        If ObsBaby.IsNew Then
            strQry = "select * from obstetric_baby_insert("
            bIsInsert = True
        Else
            If Not ObsBaby.IsDirty Then Exit Sub
            strQry = "execute procedure obstetric_baby_update("
            strQry = strQry & DBFunction.IntToDB(ObsBaby.ID) & ","
            bIsInsert = False
        End If

        ' Name parts follow the pregnancy ID in last, first, middle order, matching both baby
        ' procedures.
        strQry = strQry & DBFunction.IntToDB(ObsBaby.ObsID) & ","
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Name.lastName, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Name.firstName, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Name.middleInitial, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Sex, False, True, True) & ","
        ' Weight goes through StringToDB here and is read back with DBToSng in populateObsBaby.
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Weight, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Apgar1, False, True, True) & ","
        strQry = strQry & DBFunction.StringToDB(ObsBaby.Apgar5, False, True, True)
        strQry = strQry & ")"

        If bIsInsert Then
            rdr = hdlr.executeQry(strQry)
            If rdr.Read() Then
                ObsBaby.ID = rdr(0)
            Else
                ' A missing ID row raises before flags are cleared, so the baby stays new.
                Throw New Exception("No ID Received on Insert")
            End If
        Else
            hdlr.executeQry(strQry)
        End If
        ObsBaby.clearDirty()
        ObsBaby.clearNew()
    End Sub

    '////
    '//// Get ObsBaby Collection from ID
    '////
    Public Shared Sub getObstetricBaby(ByVal ObsBabies As ObsBabies, ByVal obsId As Integer)

        Dim strQry As String
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler
        Dim obsBaby As ObsBaby

        ' Emptied first so the collection ends holding only babies with this pobs_id.
        ObsBabies.Clear()

        ' Return babies of the Obstetric
        strQry = "select * from obstetric_baby where pobs_id=" & obsId

        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Try
            rdr = hdlr.executeQry(strQry)

            Do While rdr.Read()
                obsBaby = New ObsBaby()
                populateObsBaby(obsBaby, rdr)
                ObsBabies.Add(obsBaby)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub

    '////
    '//// Populate an ObsBaby from a Database Reader
    '////
    Private Shared Sub populateObsBaby(ByVal ObsBaby As ObsBaby, ByVal reader As IDataReader)
        ObsBaby.BeginEdit()
        ObsBaby.ID = DBFunction.DBToInt(reader, "OB_ID", False)
        ObsBaby.ObsID = DBFunction.DBToInt(reader, "POBS_ID", False)
        ObsBaby.Name.lastName = DBFunction.DBtoString(reader("OB_BABY_LASTNAME"))
        ObsBaby.Name.firstName = DBFunction.DBtoString(reader("OB_BABY_FIRSTNAME"))
        ' The middle initial property is filled from the OB_BABY_MIDDLENAME column.
        ObsBaby.Name.middleInitial = DBFunction.DBtoString(reader("OB_BABY_MIDDLENAME"))
        ObsBaby.Sex = DBFunction.DBtoString(reader("OB_BABY_SEX"))
        ObsBaby.Weight = DBFunction.DBToSng(reader, "OB_BABY_WEIGHT", False)
        ObsBaby.Apgar1 = DBFunction.DBtoString(reader("OB_BABY_APGAR1"))
        ObsBaby.Apgar5 = DBFunction.DBtoString(reader("OB_BABY_APGAR5"))

        ' Like the other populate methods, this one clears both the dirty and new flags.
        ObsBaby.clearDirty()
        ObsBaby.clearNew()
        ObsBaby.EndEdit()
    End Sub
#End Region
End Class
