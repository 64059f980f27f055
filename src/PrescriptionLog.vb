''' <summary>
''' Declares fields for one prescription log entry (time, action, staff, patient, identifiers,
''' message type, status and message), with no members exposing them.
''' </summary>
Public Class PrescriptionLog

    Private _LogTime As Date
    Private _LogAction As String
    Private _StaffID As String
    Private _StaffName As String
    Private _PatientID As String
    Private _PatientName As String
    Private _SCID As String
    Private _ConfID As String
    Private _UID As String
    Private _Addresses As String
    Private _IHI As String
    Private _MsgType As String
    Private _Action As String
    Private _Status As Integer
    Private _Msg As String

End Class
