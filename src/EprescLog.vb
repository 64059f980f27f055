' Holds one log record of an e-prescription message, with staff and patient names alongside the
' raw identifiers, and derives display values from the stored status code and timestamps.
Imports System.Resources
Imports System.Net.Mail

Public Class EprescLog

    Public Property LogID As Integer
    Public Property LogDate As Date
    Public Property StaffID As Integer
    Public Property PatientID As Integer
    Public Property SCID As String
    Public Property ConfID As String
    Public Property UniqID As String
    Public Property Addresses As String
    Public Property IHI As String
    Public Property MsgType As String
    Public Property Action As String
    Public Property Status As Integer
    Public Property MSG As String
    Public Property AckTime As Nullable(Of DateTime)
    Public Property PatientName As String
    Public Property StaffUser As String
    Public Property StaffName As String

    Public Property StatusText As String
        Get
            ' Maps the numeric status to a label: 1 is Success, 9 is Error, 0 is Sending, and any
            ' other value falls through to Unknown.
            If Status = 1 Then
                Return "Success"
            ElseIf Status = "9" Then
                Return "Error"
            ElseIf Status = "0" Then
                Return "Sending"
            End If
            Return "Unknown"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property AckUtcFormat As Nullable(Of DateTime)
        Get
            If Not AckTime Is Nothing Then
                ' SpecifyKind only relabels the value as UTC without shifting its clock time; when
                ' AckTime has no value the getter returns Nothing.
                Return DateTime.SpecifyKind(AckTime, System.DateTimeKind.Utc)
            End If
        End Get
    End Property

    Public ReadOnly Property LogDateUtcFormat As Nullable(Of DateTime)
        Get
            Return DateTime.SpecifyKind(LogDate, System.DateTimeKind.Utc)
        End Get
    End Property

End Class
