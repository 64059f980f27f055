Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Families: a FAMILY row per family, and PATIENT.FAMILY_ID / PATIENT_FAMILY_HEAD for its members
''' and its head. The writes run on the caller's handler, so they share its transaction with the
''' patient update that follows them (PatientDBLayer).
''' </summary>
Public Class FamilyDBLayer

    ''' <summary>
    ''' Creates a new family named after the patient, with the patient as its head, and returns
    ''' its FAMILY_ID. The patient is not moved into it here; ChangeFamily does that.
    ''' </summary>
    Public Shared Function insertFamily(ByVal patDet As PatientDetails, ByVal hdlr As IDBHandler) As Integer
        Dim cmd As FbCommand = hdlr.getCommand
        cmd.Parameters.Clear()
        cmd.CommandText = "insert into FAMILY (FAMILY_NAME, FAMILY_HEAD) values (@FAMILY_NAME, @FAMILY_HEAD) returning FAMILY_ID"
        cmd.Parameters.Add("@FAMILY_NAME", FbDbType.VarChar).Value = FBDBFunction.StringToDBParam(patDet.LastName, True)
        cmd.Parameters.Add("@FAMILY_HEAD", FbDbType.Integer).Value = patDet.ID
        Dim reader As IDataReader = hdlr.executeQry(cmd)
        Dim id As Integer = -1
        If reader.Read Then
            id = DBFunction.DBToInt(reader(0))
        End If
        reader.Close()
        If id <= 0 Then Throw New Exception("Could not create the family.")
        Return id
    End Function

    ''' <summary>
    ''' Moves the patient into the family familyId. When the patient was the head of the family
    ''' left behind, its remaining member with the lowest PATIENT_ID becomes head there.
    ''' </summary>
    Public Shared Sub ChangeFamily(ByVal patientId As Integer, ByVal familyId As Integer, ByVal hdlr As IDBHandler)
        Dim oldFamilyId As Integer
        Dim wasHead As Boolean
        Dim cmd As FbCommand = hdlr.getCommand
        cmd.Parameters.Clear()
        cmd.CommandText = "select FAMILY_ID, PATIENT_FAMILY_HEAD from PATIENT where PATIENT_ID = @PATIENT_ID"
        cmd.Parameters.Add("@PATIENT_ID", FbDbType.Integer).Value = patientId
        Dim reader As IDataReader = hdlr.executeQry(cmd)
        If reader.Read Then
            oldFamilyId = DBFunction.DBToInt(reader(0))
            wasHead = DBFunction.DBToBool(reader(1))
        End If
        reader.Close()

        cmd = hdlr.getCommand
        cmd.Parameters.Clear()
        cmd.CommandText = "update PATIENT set FAMILY_ID = @FAMILY_ID, PATIENT_FAMILY_HEAD = '0' where PATIENT_ID = @PATIENT_ID"
        cmd.Parameters.Add("@FAMILY_ID", FbDbType.Integer).Value = familyId
        cmd.Parameters.Add("@PATIENT_ID", FbDbType.Integer).Value = patientId
        hdlr.executeCmd(cmd)

        If wasHead AndAlso oldFamilyId > 0 AndAlso oldFamilyId <> familyId Then
            cmd = hdlr.getCommand
            cmd.Parameters.Clear()
            cmd.CommandText = "update PATIENT set PATIENT_FAMILY_HEAD = '1' where PATIENT_ID = " &
                "(select min(PATIENT_ID) from PATIENT where FAMILY_ID = @FAMILY_ID)"
            cmd.Parameters.Add("@FAMILY_ID", FbDbType.Integer).Value = oldFamilyId
            hdlr.executeCmd(cmd)
            cmd.CommandText = "update FAMILY set FAMILY_HEAD = (select min(PATIENT_ID) from PATIENT where FAMILY_ID = @FAMILY_ID) where FAMILY_ID = @FAMILY_ID"
            hdlr.executeCmd(cmd)
        End If
    End Sub

    ''' <summary>
    ''' The family of the patient with its members; the head's name becomes the family's head
    ''' name and its last name the family name. Nothing when the patient has no family.
    ''' </summary>
    Public Shared Function getFamilyByPatId(ByVal pid As Integer) As Family
        Dim familyId As Integer
        Dim hdlr As IDBHandler = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.CommandText = "select FAMILY_ID from PATIENT where PATIENT_ID = @PATIENT_ID"
            cmd.Parameters.Add("@PATIENT_ID", FbDbType.Integer).Value = pid
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            If reader.Read Then familyId = DBFunction.DBToInt(reader(0))
            reader.Close()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: FamilyDBLayer Method: getFamilyByPatId " & ex.Message)
            Throw New Exception(ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        If familyId <= 0 Then Return Nothing

        Dim fam As New Family
        fam.SetFamilyID(familyId)
        Dim p As Patient
        For Each p In PatientFactory.GetPatientsByFamily(familyId)
            fam.Patients.Add(p)
            If p.IsHead Then
                fam.SetHeadID(p.ID)
                fam.SetFamilyName(p.LastName)
                fam.HeadName.title = p.name.title
                fam.HeadName.firstName = p.name.firstName
                fam.HeadName.middleInitial = p.name.middleInitial
                fam.HeadName.lastName = p.name.lastName
                fam.HeadName.prefName = p.name.prefName
                fam.HeadName.clearDirty()
            End If
        Next
        Return fam
    End Function
End Class
