' Persists medication lists and per-staff default doses through pooled database handlers. Both
' save overloads take one handler from the pool, save each medication's current-medication record,
' then save the records of medications removed from the list. They return the handler with False
' on success, or with True when any step throws, and then rethrow. The overload taking a
' PrescriptionSession also marks removed prescription items for deletion and saves every
' prescription in the session on the same handler. Default-dose reads and writes are keyed on the
' staff ID from mv_staff plus product, formulation and pack-size codes and a generic flag.
Imports HWSCommon

Public Class MedicationDBLayer
    Public Shared Sub save(ByVal items As Medications)
        Dim i As Integer
        Dim med As Medication
        Dim prevCount As Integer
        Dim handler As IDBHandler
        Try

            handler = DBPoolHandlerFactory.GetInstance().getNewHandler()

            ' The index is checked against Count again on every pass, so items added while a
            ' record is saved are still reached.
            While i < items.Count
                prevCount = items.Count
                med = CType(items.Item(i), Medication)
                If Not med.CurrentMedication Is Nothing Then
                    CurrentMedicationDBLayer.save(med.CurrentMedication, handler)
                    'If row removed from Grid, IsDeleted is already set
                    If med.CurrentMedication.IsDeleted Then
                        ' Detaching the saved deleted record from the medication means a later
                        ' save of this list does not send it again.
                        med.CurrentMedication = Nothing
                    End If
                End If

                If prevCount < items.Count Then 'please note: else checking not usefull
                    ' When a save adds items, the index steps back by the growth before the
                    ' increment: at i = 2 with Count going from 5 to 7, i becomes 2 - 2 + 1 = 1,
                    ' so index 1 is visited again.
                    i -= (items.Count - prevCount) ' step count back
                End If
                i += 1
            End While

            'removing objects has been deleted in presentationlayer from database
            Dim oldmed As Medication
            ' ItemsDeleted is filled by Medications.Remove with items that were not new; each of
            ' their current-medication records is flagged deleted and saved on the same handler as
            ' the loop above.
            For Each oldmed In items.ItemsDeleted
                If Not oldmed.CurrentMedication Is Nothing Then
                    oldmed.CurrentMedication.IsDeleted = True
                    CurrentMedicationDBLayer.save(oldmed.CurrentMedication, handler)
                End If
            Next
            ' Cleared only after every save succeeded; if one throws, the list keeps its entries
            ' and a retry sends them again.
            items.ItemsDeleted.Clear()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        Catch ex As Exception
            ' True marks the failure path; the exception is then passed on to the caller.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, True)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Same walk as the other overload, plus removal of deleted medications' prescription items
    ''' from the session and a save of every prescription in it.
    ''' </summary>
    Public Shared Sub save(ByVal items As Medications, ByVal ps As PrescriptionSession)
        Dim i As Integer
        Dim med As Medication
        Dim prevCount As Integer
        Dim handler As IDBHandler
        Try

            handler = DBPoolHandlerFactory.GetInstance().getNewHandler()

            While i < items.Count
                prevCount = items.Count
                med = CType(items.Item(i), Medication)
                If Not med.CurrentMedication Is Nothing Then
                    CurrentMedicationDBLayer.save(med.CurrentMedication, handler)
                    'If row removed from Grid, IsDeleted is already set
                    If med.CurrentMedication.IsDeleted Then
                        med.CurrentMedication = Nothing
                    End If
                End If

                If prevCount < items.Count Then 'please note: else checking not usefull
                    i -= (items.Count - prevCount) ' step count back
                End If
                i += 1
            End While

            'removing objects has been deleted in presentationlayer from database
            Dim oldmed As Medication
            For Each oldmed In items.ItemsDeleted
                If Not oldmed.PrescriptionItem Is Nothing Then
                    ' The item is flagged before ps.Delete is called, and prescriptions are saved
                    ' only after this loop, so every removal is registered on the session before
                    ' any prescription is written.
                    oldmed.PrescriptionItem.ToBeDeleted = True
                    ps.Delete(oldmed.PrescriptionItem)
                End If
                If Not oldmed.CurrentMedication Is Nothing Then
                    oldmed.CurrentMedication.IsDeleted = True
                    CurrentMedicationDBLayer.save(oldmed.CurrentMedication, handler)
                End If
            Next
            For Each p As Prescription In ps.ListOfPrescriptions
                ' Uses the shared handler, so a failure here also frees it with True and leaves
                ' ItemsDeleted uncleared.
                PrescriptionDBLayer.save(p, handler)
            Next
            items.ItemsDeleted.Clear()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, True)
            Throw ex
        End Try
    End Sub

    Public Shared Function getDefaultDose(ByVal prodCode As Integer, ByVal formCode As Integer, ByVal psCode As Integer, ByVal isGeneric As Boolean) As DefaultDose
        ' Finds the current staff member's stored dose for one product, formulation, pack size and
        ' generic flag; returns Nothing when no row matches and reads only the first row
        ' otherwise.
        Dim qry As String = "select default_dose_desc,default_dose_freq,default_dose_inst from default_dose where STAFF_ID = {0} and MIMS_PRODUCT_CODE = {1} and MIMS_FORMULATION_CODE = {2} and MIMS_PS_CODE={3} and MIMS_PR_ITEM_IS_GENERIC = {4}"
        qry = String.Format(qry, mv_staff.ID, prodCode, formCode, psCode, DBFunction.BoolToDB(CStr(isGeneric)))
        Dim handler As IDBHandler
        Dim result As DefaultDose = Nothing
        Try
            handler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = handler.executeQry(qry)

            If reader.Read() Then
                result = New DefaultDose()
                ' Columns are read by position, so their order must match the select list.
                result.Dosage = DBFunction.DBtoString(reader(0))
                result.Frequency = DBFunction.DBtoString(reader(1))
                result.Instruction = DBFunction.DBtoString(reader(2))
            End If

            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, True)
            Throw ex
        End Try
        Return result
    End Function

    Public Shared Sub saveDefaultDose(ByVal prodCode As Integer, ByVal formCode As Integer, ByVal psCode As Integer, ByVal isGeneric As Boolean, ByVal dose As DefaultDose)
        ' Runs the default_dose_save database function through a select; the three dose texts all
        ' pass through DBFunction.StringToDB with the same flags.
        Dim qry As String = "select * from default_dose_save({0},{1},{2},{3},{4},{5},{6},{7})"
        qry = String.Format(qry, mv_staff.ID, prodCode, formCode, psCode, DBFunction.BoolToDB(CStr(isGeneric)), _
                                                                    DBFunction.StringToDB(dose.Dosage, False, True, True), _
                                                                     DBFunction.StringToDB(dose.Frequency, False, True, True), _
                                                                      DBFunction.StringToDB(dose.Instruction, False, True, True))
        Dim handler As IDBHandler
        Try
            handler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = handler.executeQry(qry)
            ' The returned row is read once and its values are not used.
            reader.Read()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, True)
            Throw ex
        End Try
    End Sub

End Class
