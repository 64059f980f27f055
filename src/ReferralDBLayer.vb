' Maps rows of the REFERRAL table to Referral objects and writes them back. The read methods build
' a SELECT, then getSingle or getCollection borrows a pooled handler and runs it. Each row is
' copied into a Referral by populateObject, which leaves the object marked as neither new nor
' dirty. Save turns the same fields into a call to the insert or update procedure, chosen by the
' item's IsNew flag. Every path returns the handler to the pool, whether the call succeeds or
' throws.
Option Explicit On 

Imports HWSCommon
Imports HWSCommon.DBFunction
Imports HWSCommon.ErrorHandler

Public Class ReferralDBLayer

#Region " Database Constants "
    Private Const TABLE_NAME As String = "REFERRAL"
    Private Const INS_PROC As String = "REFERRAL_INSERT"
    Private Const UPD_PROC As String = "REFERRAL_UPDATE"
    Private Const ID_FIELD As String = "REFERRAL_ID"
    Private Const PATIENT_ID_FIELD As String = "PATIENT_ID"
#End Region

#Region " Helper Methods "
    ''' <summary>
    ''' Copies the reader's current row into item between BeginEdit and EndEdit; the caller must
    ''' already have advanced the reader with Read.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As Referral, ByVal reader As IDataReader)

        item.BeginEdit()

        item.ID = DBToInt(reader, ID_FIELD, False)
        item.PatientID = DBToInt(reader, PATIENT_ID_FIELD, False)
        item.ReferralType = DBToReferralType(reader.Item("REFERRAL_REQ_TYPE").ToString)
        item.ProviderNo = DBtoString(reader.Item("REFERRAL_PROVNO").ToString)
        item.ProviderTitle = DBtoString(reader.Item("REFERRAL_PROV_TITLE").ToString)
        item.ProviderFirstName = DBtoString(reader.Item("REFERRAL_PROV_FIRSTNAME").ToString)
        item.ProviderFamilyName = DBtoString(reader.Item("REFERRAL_PROV_FAMILYNAME").ToString)
        item.ProviderMiddleInitial = DBtoString(reader.Item("REFERRAL_PROV_SECOND_INITIAL").ToString)
        item.IsRefarralFromGP = DBToBool(reader.Item("REFERRAL_IS_REF_GP").ToString)
        item.HospitalName = DBtoString(reader.Item("REFERRAL_HOSPITAL_NAME").ToString)
        item.ReferralPeriodType = DBToReferralPeriodType(reader.Item("REFERRAL_PERIOD_TYPE_CDE").ToString)
        item.ReferralPeriodMonths = DBToInt(reader, "REFERRAL_PERIOD_MNTHS", False)
        item.ReferralIssueDt = DBToDate(reader.Item("REFERRAL_ISSUE_DT").ToString)
        item.Active = DBToBool(reader.Item("REFERRAL_ACTIVE").ToString)
        item.Address1 = DBtoString(reader.Item("REFERRAL_ADDRESS1").ToString)
        item.Address2 = DBtoString(reader.Item("REFERRAL_ADDRESS2").ToString)
        item.DoctorID = DBToInt(reader, "DOCTOR_ID", False)

        ' The flags are cleared only after every assignment, so a freshly loaded object counts as
        ' persisted. A later Save then takes the update branch and sends nothing unless a property
        ' is changed afterwards.
        item.clearDirty()
        item.clearNew()

        item.EndEdit()

    End Sub

    ''' <summary>
    ''' Only the first row of the result is used. When i is supplied, that instance is refilled in
    ''' place instead of a new one being created. If the query returns no rows, retVal stays Nothing
    ''' and is returned as such.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As Referral = Nothing) As Referral
        Dim dbConn As IDBHandler
        Dim retVal As Referral
        Try
            dbConn = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = dbConn.executeQry(str)
            If reader.Read = True Then
                If i Is Nothing Then retVal = New Referral _
                Else retVal = i
                populateObject(retVal, reader)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method getSingle:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbConn, False)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Does nothing for Nothing or an ID of zero or less, since such an item has no stored row. The
    ''' item's own flags are left unchanged after the delete.
    ''' </summary>
    Public Shared Sub delete(ByVal r As Referral)
        Dim dbConn As IDBHandler
        If (Not r Is Nothing AndAlso r.ID > 0) Then
            Try
                dbConn = DBPoolHandlerFactory.GetInstance().getNewHandler()
                Dim strDL As String
                strDL = "delete from referral where REFERRAL_ID =" & r.ID
                dbConn.executeCmd(strDL)
            Catch ex As Exception
                Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method delete:" & ex.Message)
                Throw ex
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbConn, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds one new Referral per row, in the order the query returns them. With no rows the
    ''' result is an empty collection, not Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As Referrals
        Dim dbConn As IDBHandler
        Dim retVal As New Referrals
        Try
            dbConn = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = dbConn.executeQry(str)
            Do While reader.Read = True
                Dim b As New Referral
                populateObject(b, reader)
                retVal.Add(b)
            Loop
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader Referral method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbConn, False)
        End Try
        Return retVal
    End Function
#End Region

#Region " Sync Methods "
    ''' <summary>
    ''' Passes Nothing, so getSingle creates a new object, and the result is Nothing when no row has
    ''' this ID.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As Referral
        Return getSingle("select * from REFERRAL where REFERRAL_ID = " & id, Nothing)
    End Function

    Public Shared Function GetByPatientID(ByVal id As Integer) As Referrals
        Return getCollection("select * from REFERRAL where PATIENT_ID = " & id)
    End Function

    ''' <summary>
    ''' condition with doctor
    ''' </summary>
    Public Shared Function GetLastValidReferralByPatientID(ByVal PatId As Integer, ByVal doctorID As Integer) As Referral
        Dim foundedRef As Referral
        Dim Items As Referrals

        ' Both queries sort by issue date, newest first, so the first item that is Active and
        ' IsCurrent is the most recent valid referral. For example, with doctorID 5 and a patient
        ' whose only valid referral is for doctor 3, this pass finds nothing.
        If (doctorID > 0) Then
            Items = getCollection("select * from REFERRAL where PATIENT_ID = " & PatId _
                & " and DOCTOR_ID = " & doctorID _
                & " order by REFERRAL_ISSUE_DT desc")
        Else
            Items = getCollection("select * from REFERRAL where PATIENT_ID = " & PatId _
               & " order by REFERRAL_ISSUE_DT desc")
        End If

        If (Not Items Is Nothing) Then
            For Each itm As Referral In Items
                If (itm.Active = True AndAlso itm.IsCurrent = True) Then
                    foundedRef = itm
                    Return foundedRef
                End If
            Next
        End If

        ' Fallback when a doctor was given but none of that doctor's referrals qualified. It
        ' repeats the search over all of the patient's referrals, so the doctor 3 referral from
        ' the example above is returned here.
        If (doctorID > 0) Then
            'try without doctor
            Items = getCollection("select * from REFERRAL where PATIENT_ID = " & PatId _
                  & " order by REFERRAL_ISSUE_DT desc")
            For Each itm As Referral In Items
                If (itm.Active = True AndAlso itm.IsCurrent = True) Then
                    foundedRef = itm
                    Return foundedRef
                End If
            Next

        End If

        ' Reached when no referral for the patient is both Active and IsCurrent.
        Return Nothing
    End Function

    Public Shared Sub Save(ByVal item As Referral)

        Dim isInsert As Boolean = False
        Dim dbConn As IDBHandler
        Dim reader As IDataReader
        Dim strSaveCmd As String

        ' New items go through a SELECT on the insert routine so the generated ID can be read
        ' back. Existing items use execute procedure, with their ID as the first argument.
        If item.IsNew Then
            strSaveCmd = "select * from REFERRAL_INSERT("
            isInsert = True
        Else
            strSaveCmd = "execute procedure REFERRAL_UPDATE("
            strSaveCmd &= item.ID & ","
        End If

        ' The values are appended in a fixed order, each followed by a comma. This order must
        ' match the parameter lists of both procedures, which differ only by the leading ID for
        ' updates.
        strSaveCmd += IntToDB(item.PatientID) & ","
        strSaveCmd &= ReferralTypeToDB(item.ReferralType) & ","
        strSaveCmd &= StringToDB(item.ProviderNo, False, True, True) & ","
        strSaveCmd &= StringToDB(item.ProviderTitle, False, True, True) & ","
        strSaveCmd &= StringToDB(item.ProviderFirstName, False, True, True) & ","
        strSaveCmd &= StringToDB(item.ProviderFamilyName, False, True, True) & ","
        strSaveCmd &= StringToDB(item.ProviderMiddleInitial, False, True, True) & ","
        strSaveCmd &= BoolToDB(CStr(item.IsRefarralFromGP)) & ","
        strSaveCmd &= StringToDB(item.HospitalName, False, True, True) & ","
        strSaveCmd &= ReferralPeriodTypeToDB(item.ReferralPeriodType) & ","
        strSaveCmd &= IntToDB(item.ReferralPeriodMonths) & ","
        strSaveCmd &= DateToDB(item.ReferralIssueDt) & ","
        strSaveCmd &= BoolToDB(CStr(item.Active)) & ","
        strSaveCmd &= StringToDB(item.Address1, False, True, True) & ","
        strSaveCmd &= StringToDB(item.Address2, False, True, True) & ","
        strSaveCmd &= IntToDB(item.DoctorID) & ","

        ' Strips the separator left after the last argument before the closing parenthesis is
        ' added.
        strSaveCmd = strSaveCmd.TrimEnd(",".ToCharArray)

        strSaveCmd += ")"

        Try
            dbConn = DBPoolHandlerFactory.GetInstance().getNewHandler()
            If isInsert Then
                reader = dbConn.executeQry(strSaveCmd)
                ' The first column of the first returned row is taken as the new key. If no row
                ' comes back, item.ID stays as it was.
                If reader.Read = True Then
                    item.ID = CInt(reader(0))
                End If
            Else
                ' An unchanged loaded item sends no command at all, but its flags are still
                ' cleared below.
                If item.IsDirty Then dbConn.executeCmd(strSaveCmd)
            End If

            ' The flags are cleared only after a successful write. A second Save straight
            ' afterwards therefore becomes an update that is skipped unless something changed.
            item.clearDirty()
            item.clearNew()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbConn, False)
        Catch ex As Exception
            ' On failure, the handler is released with True rather than False. The item keeps its
            ' IsNew and IsDirty flags, so a retried Save repeats the same insert or update.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbConn, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Error saving Referral method save:" & ex.Message)
            Throw ex
        End Try
    End Sub
#End Region
End Class
