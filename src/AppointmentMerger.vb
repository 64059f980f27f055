' Finds the appointment a letter merge should use and keeps its DataTable row in MyRec. GetData
' reads appointment and patient IDs from the record IDs. getAppointment then loads rows by
' appointment, by patient, or for the current staff member today. Without an appointment ID, the
' user picks from a selection dialog. The first remaining row supplies the appointment and its ID,
' cached until reset.
Imports HWSCommon
Imports GPC.HIC.Interfaces
Public Class AppointmentMerger
    Inherits BaseMerger
    Private mData As DataTable
    ''' <summary>
    ''' A value of -1 means no appointment has been chosen; GetData and getAppointment test for
    ''' values below 0.
    ''' </summary>
    Dim AppointmentId As Integer = -1
    Dim PatientID As Integer = -1

    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub

    ''' <summary>
    ''' PatientID is not cleared here, so a later GetData without a PatientId entry still searches
    ''' by the earlier patient.
    ''' </summary>
    Public Sub reset()
        mData = Nothing
        Me.AppointmentId = -1
        MyRec = Nothing
        DataRetrieved = False
    End Sub

    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property

    Private Sub fetchRecord()

    End Sub

    Private Function getAppointment() As DataTable
        Dim dt As DataTable
        ' Example: AppointmentId -1 and PatientID 42 loads that patient's appointments, while a
        ' PatientID of 0 or -1 falls back to today's appointments for mv_staff.ID.
        If AppointmentId < 0 Then
            If PatientID > 0 Then
                dt = AppointmentFactory.getAppointmentsbyPatientIDDT(PatientID, False)
            Else
                dt = AppointmentFactory.presentApptsByDTDocIDDT(mv_staff.ID, Today, Today)
            End If
        Else
            dt = AppointmentFactory.getAppointmentByIdDT(AppointmentId)
        End If
        ' The DTSelected column is added to every result, including single-appointment lookups.
        dt.Columns.Add(New DataColumn("DTSelected", GetType(Boolean)))
        dt.TableName = "APPOINTMENT"
        Return dt
    End Function
    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then

            For Each rid As RecordID In recids
                If rid.RecordIDType = RecordIdType.AppointmentId Then
                    Me.AppointmentId = rid.Value
                ElseIf rid.RecordIDType = RecordIdType.PatientId Then
                    Me.PatientID = rid.Value
                End If
            Next rid

            mData = getAppointment()

            ' The dialog only runs when no appointment ID was given and rows exist. With
            ' IsSuppress the dialog is skipped, but the Appointment.gxl stream is still opened and
            ' closed and removeNonSelected still runs.
            If Me.AppointmentId < 0 AndAlso mData.Rows.Count > 0 Then

                Dim stream As System.IO.Stream = GetFilestream(GetPath(Paths.Patient) + "Appointment.gxl", System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read, 2, 500, False, False)
                If Not IsSuppress Then
                    Dim myfrm As CustomControls.FrmSelect
                    myfrm = New CustomControls.FrmSelect(stream, mData, "Please Select a Appointment", "Select Appointment")
                    MdlCommon.Theme.LoadColorSchemeInSingleForm(myfrm)
                    myfrm.ShowDialog()
                    myfrm.Dispose()
                End If
                stream.Close()
                removeNonSelected(mData)
            End If

            ' If no row remains, AppointmentId returns to -1 and MyRec keeps its previous value.
            If mData.Rows.Count > 0 Then
                Me.MyRec = mData.Rows(0)
                If Me.AppointmentId < 0 Then
                    Me.AppointmentId = CInt(MyRec("APPOINTMENT_ID"))
                End If
            Else
                Me.AppointmentId = -1
            End If
        End If
        mDataRetrieved = True
    End Sub
    Protected Overrides Property HasData() As Boolean
        Get
            Return Not (MyRec Is Nothing)
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

End Class
