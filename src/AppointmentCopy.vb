' Holds a serializable copy of an appointment's fields and, when the appointment is cut, checks
' and deletes the original. A pooled database handler is fetched lazily by CanCut or CreateHandler
' and kept in MyHdlr. CutComplete then uses that handler to delete the appointment. Dispose or
' RollBack return the handler to the pool, each passing a different flag to freeDBHandler.
Option Strict Off
Option Explicit On 

Imports HWSCommon

<Serializable()> Public Class AppointmentCopy
    Implements IDisposable
    Public IsCut As Boolean
    Public AppointmentID As Integer
    Public PatientID As Integer
    Public AppointmentLengthMinute As Integer
    Public AppointmentTypeID As Integer
    Public AppointmentFor As String
    Public AppointmentPatientTitle As String
    Public AppointmentPatientLName As String
    Public AppointmentPatientFName As String
    Public AppointmentPatientMI As String
    Public AppointmentClass As String
    Public AppointmentSubject As String
    Public AppointmentStatus As String
    Public AppointmentImp As String
    Public AppointmentPrescribed As String
    Public AppointmentPatientSEX As String
    Public AppointmentPatientPrefName As String
    Public AppointmentPatientNumber As Integer
    Public AppointmentTypeName As String
    Public AppointmentMadeTime As Date
    Public AppointmentComment As String
    ''' <summary>
    ''' This field is skipped during serialization, so a deserialized copy starts with Nothing here.
    ''' Call CreateHandler or CanCut before CutComplete.
    ''' </summary>
    <NonSerialized()> Public MyHdlr As IDBHandler
    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If Not Me.MyHdlr Is Nothing Then
                ' Dispose frees the handler with False, while RollBack frees it with True.
                DBPoolHandlerFactory.GetInstance.freeDBHandler(Me.MyHdlr, False)
                Me.MyHdlr = Nothing
            End If
        End If
        ' This is set even when no handler was held, so any later Dispose call does nothing.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Sub New()

    End Sub

    Public Sub New(ByVal app As Appointment)
        AppointmentTypeID = app.TypeID
        AppointmentTypeName = app.TypeName
        AppointmentClass = app.AppointmentClass
        AppointmentFor = app.AppFor
        AppointmentID = app.ID
        AppointmentImp = app.Importance
        ' The length uses only the time of day. For example, 09:30 to 10:15 gives 45 minutes, and
        ' 23:30 to 00:15 gives -1395.
        AppointmentLengthMinute = CInt(app.ToTime.TimeOfDay.Subtract(app.ForTime.TimeOfDay).TotalMinutes)
        ' The separate made date and made time are merged into one Date value.
        AppointmentMadeTime = DBFunction.CombineDateTime(app.MadeDate, app.MadeTime)
        AppointmentPatientFName = app.FirstName
        AppointmentPatientLName = app.LastName
        AppointmentPatientMI = app.MiddleInitial
        AppointmentPatientNumber = app.PatientNumber
        AppointmentPatientPrefName = app.PrefName
        AppointmentPatientSEX = app.PatientSex
        AppointmentPatientTitle = app.Title
        AppointmentPrescribed = app.Prescribed
        AppointmentStatus = app.Status
        AppointmentSubject = app.Subject
        PatientID = app.PatientID
    End Sub

    Public Sub CreateHandler()
        If Me.MyHdlr Is Nothing Then
            MyHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
        End If
    End Sub
    Public Sub RollBack()
        If Not Me.MyHdlr Is Nothing Then
            DBPoolHandlerFactory.GetInstance.freeDBHandler(Me.MyHdlr, True)
            Me.MyHdlr = Nothing
        End If
    End Sub
    Public Function CanCut() As Boolean

        ' Any exception from getting the handler or from the rule checks is swallowed, and the
        ' function returns False.
        Try
            If Me.MyHdlr Is Nothing Then
                Me.MyHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            End If
            ' Call discards any return value from PrefOK, so only an exception it throws can block
            ' the cut.
            Call AppointmentRules.PrefOK(Me.AppointmentMadeTime, Me.PatientID, Me.AppointmentID, Me.MyHdlr)
            If Not AppointmentRules.StatusOK(Me.AppointmentID, Me.MyHdlr) Then
                ' Exit Function leaves with the Boolean default, False.
                Exit Function
            End If
            Return True
        Catch e As Exception

        End Try
        Return False
    End Function
    Public Function CutComplete()
        ' The deletion runs on whatever handler MyHdlr holds, and that handler stays held until
        ' Dispose or RollBack.
        AppointmentFactory.deleteAppointment(Me.AppointmentID, Me.AppointmentStatus, Me.PatientID, Me.MyHdlr)
    End Function
End Class
