' Loads each row of the OBS_PATIENTS table into a new ObstetricPatientsColl. Each row becomes a
' patient built from its ID and then filled through the property setters, so every loaded object
' has its dirty flag set. The reader and the pooled handler are released in Finally whether or not
' reading succeeds.
Imports HWSCommon

Public Class ObstetricPatientDBLayer
    Public Shared Function getObstetricPatients() As ObstetricPatientsColl
        Dim db As IDBHandler = Nothing
        Dim qry As String
        Dim colList As New ObstetricPatientsColl
        Dim rd As IDataReader = Nothing
        qry = "select * from OBS_PATIENTS"
        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim p As ObstetricPatient
            rd = db.executeQry(qry)

            While rd.Read
                p = New ObstetricPatient(CInt(rd("PATIENTID")))
                p.ObsEDC = DBFunction.DBToDate(rd("POBSEDC"))
                p.ObsEDCScan = DBFunction.DBToDate(rd("POBSEDCSCAN"))
                p.PatientDOB = DBFunction.DBToDate(rd("PATIENTDOB"))
                p.PatientTitle = DBFunction.DBtoString(rd("PATIENTTITLE"))
                p.PatientFirstName = DBFunction.DBtoString(rd("PATIENTFNAME"))
                p.PatientLastName = DBFunction.DBtoString(rd("PATIENTLNAME"))
                p.PatientMI = DBFunction.DBtoString(rd("PATIENTMI"))
                p.PatientPregCode = DBFunction.DBtoString(rd("PATIENTPREGCODE"))
                p.EDCWeeks = DBFunction.DBToInt(rd, "POBSWEEKS", False)
                p.EDCDays = DBFunction.DBToInt(rd, "POBSDAYS", False)
                colList.Add(p)
            End While
        Catch ex As Exception
            ' The failure is traced only when the trace switch is enabled, then replaced by a
            ' generic exception, so callers see "Could not get data" instead of the original
            ' message.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ObstetricPatientDBLayer Method: getObstetricPatients " & ex.Message)
            Throw New Exception("Could not get data")
        Finally
            If rd IsNot Nothing Then rd.Dispose()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return colList
    End Function
End Class
