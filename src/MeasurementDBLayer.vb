Imports HWSCommon
Imports HWSCommon.Validation
Imports HWSCommon.strFunctions

''' -----------------------------------------------------------------------------
''' Project	 : AllDataObjects
''' Class	 : MeasurementDBLayer
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This object is an object creted for the Database and have all the proprty to deal with
''' All Data objects 
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' 	9/3/2005	Created
''' </history>
''' -----------------------------------------------------------------------------
Public Class MeasurementDBLayer


#Region " Methods "
    Private Const TABLE_NAME As String = "ENCOUNTER_MEASUREMENTS"
    Private Const INS_PROC As String = "ENCM_INSERT"
    Private Const UPD_PROC As String = "ENCM_UPDATE"
    Private Const ID_FIELD As String = "ENCM_ID"
    Private Const ENC_ID As String = "PATIENT_E_ID"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Populate the object from the dirver
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="reader"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Shared Sub populateObject(ByVal item As Measurement, ByVal reader As IDataReader)
        ' The whole load sits between BeginEdit and EndEdit, and the flags are cleared before
        ' EndEdit, so the item ends up marked neither dirty nor new even though every setter
        ' ran.
        item.BeginEdit()
        item.ID = DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBToInt(reader, ENC_ID, False)
        item.PatientID = DBToInt(reader, "PATIENT_ID", False)
        item.BPSysSupine = DBToInt(reader, "ENCM_BP_SYS_SUP", False)
        item.BPDiaSupine = DBToInt(reader, "ENCM_BP_DIAS_SUP", False)
        item.BPSysStanding = DBToInt(reader, "ENCM_BP_SYS_STAND", False)
        item.BPDiaStanding = DBToInt(reader, "ENCM_BP_DIAS_STAND", False)
        item.BPSysSitting = DBToInt(reader, "ENCM_BP_SYS_SIT", False)
        item.BPDiaSitting = DBToInt(reader, "ENCM_BP_DIAS_SIT", False)
        item.Pulse = DBToInt(reader, "ENCM_PULSE", False)
        ' These three fields are read as text and mapped by their own converters instead of
        ' DBToInt or DBToSng. ToString turns a DBNull into an empty string before the
        ' converter sees it.
        item.PulseIsReg = dbToPulse(reader.Item("ENCM_PULSE_ISREG").ToString())
        item.Temperature = DBToSng(reader, "ENCM_TEMPERATURE", False)
        item.RespiratoryRate = DBToInt(reader, "ENCM_RESPIRATORY_RATE", False)
        item.Height = DBToSng(reader, "ENCM_HEIGHT", False)
        item.Weight = DBToSng(reader, "ENCM_WEIGHT", False)
        item.WeightDresses = dbToYesNo(reader.Item("ENCM_WEIGHT_DRESSED").ToString())
        item.ChestIns = DBToSng(reader, "ENCM_CHEST_INS", False)
        item.ChestExp = DBToSng(reader, "ENCM_CHEST_EXP", False)
        item.Abdomen = DBToSng(reader, "ENCM_ABDOMEN", False)
        item.Hip = DBToSng(reader, "ENCM_HIP", False)
        item.Waist = DBToSng(reader, "ENCM_WAIST", False)
        item.VisionR = DBtoString(reader.Item("ENCM_VISION_RIGHT"))
        item.VisionL = DBtoString(reader.Item("ENCM_VISION_LEFT"))
        item.Ischiara = dbToNormalAbnormal(reader.Item("ENCM_ISCHIARA").ToString())
        item.IschiaraNotes = DBtoString(reader.Item("ENCM_ISCHIARA_NOTES").ToString())
        item.HDL = DBToSng(reader, "ENCM_HDL", False)
        item.LDL = DBToSng(reader, "ENCM_LDL", False)
        item.TG = DBToSng(reader, "ENCM_TG", False)
        item.BSL = DBToSng(reader, "ENCM_BSL", False)
        item.HeadCir = DBToSng(reader, "ENCM_HEAD_CIR", False)
        item.Length = DBToSng(reader, "ENCM_LENGTH", False)
        item.TotalCholestrol = DBToSng(reader, "ENCM_CHOLESTROL", False)

        ' This reset runs after every setter, so it clears any change flag they raise. An
        ' assignment moved below this line would not be reset.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get Collection of Measurement objects.
    ''' </summary>
    ''' <param name="str">SQL select stmt without the where clause</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Shared Function getCollection(ByVal str As String) As Measurements
        Dim dbHandler As IDBHandler
        Dim measurements As New Measurements
        Try
            ' The handler comes from the shared pool. The Finally block always gives it back,
            ' also when the query or a row fails.
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim item As Measurement
            ' str is executed exactly as given, so any filtering must already be part of it.
            Dim reader As IDataReader = dbHandler.executeQry(str)
            ' Each row becomes a new Measurement. With no rows, an empty collection is
            ' returned, not Nothing.
            While reader.Read
                item = New Measurement
                populateObject(item, reader)
                measurements.Add(item)
            End While
        Catch ex As Exception
            ' This is written only when the TraceBS switch is on. The exception is then thrown
            ' again, so the caller still sees the failure.
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader Measurement method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler, False)
        End Try
        Return measurements
    End Function

    ''' <summary>
    ''' return measurement object by its patient_Eid
    ''' </summary>
    ''' <param name="id">Patient_Eid</param>
    ''' <param name="e">Measurement object is populated with</param>
    ''' <remarks></remarks>
    ''' <history>Pharmacy
    ''' 	11/15/2005	Created
    ''' </history>
    Public Shared Sub GetByEncID(ByVal id As Integer, ByVal e As Measurement)
        ' The encounter's measures are read through PatientMeasureDBLayer and copied into e.
        ' The caller's object is filled in place; nothing is returned.
        Dim mdl As PatientMeasures = PatientMeasureDBLayer.GetByEncID(id)
        mdl.SetMeasurement(e)
    End Sub

    ''' <summary>
    ''' Save the Measurement(Measurement got a property of meausre_type(Vitals, Anthromtric...etc)),From it we will get ther right type property
    ''' and fill the right object by the property 
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="enc"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	11/29/2005	Created
    ''' </history>
    Public Shared Sub Save(ByVal item As Measurement, ByVal enc As EncounterNote)
        Dim pm As New PatientMeasures
        ' A single Measurement is turned into a PatientMeasures set tied to enc before saving,
        ' so the save runs through PatientMeasureDBLayer, not through this class.
        pm.LoadFromMeasurement(item, enc)
        PatientMeasureDBLayer.Save(pm, enc, Nothing)

    End Sub

#End Region

End Class
