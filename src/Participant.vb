Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' A private health fund (a claiming participant) that a patient's membership refers to
''' (PatientHealthFund.HealthFund). ParticipantDBLayer reads it from the PARTICIPANT table.
''' </summary>
Public Class Participant
    Private mvarParticipantID As String
    Private mvarParticipantName As String
    Private mvarIsDeleted As Boolean

    Public Property ParticipantID() As String
        Get
            Return mvarParticipantID
        End Get
        Set(ByVal Value As String)
            mvarParticipantID = Value
        End Set
    End Property

    Public Property ParticipantName() As String
        Get
            Return mvarParticipantName
        End Get
        Set(ByVal Value As String)
            mvarParticipantName = Value
        End Set
    End Property

    ''' <summary>
    ''' A fund no longer offered; memberships in it still show its name.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mvarIsDeleted = Value
        End Set
    End Property
End Class

''' <summary>
''' Reads health funds from the PARTICIPANT table on a pooled handler.
''' </summary>
Public Class ParticipantDBLayer

    ''' <summary>
    ''' The fund with this identifier, or Nothing when there is none (also for a blank id).
    ''' </summary>
    Public Shared Function GetHealthFundByParticipantID(ByVal participantID As String) As Participant
        Dim ret As Participant = Nothing
        If Trim(participantID) = "" Then Return Nothing
        Dim hdlr As IDBHandler = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.CommandText = "select PARTICIPANT_ID, PARTICIPANT_NAME, PARTICIPANT_IS_DELETED from PARTICIPANT where PARTICIPANT_ID = @PARTICIPANT_ID"
            cmd.Parameters.Add("@PARTICIPANT_ID", FbDbType.VarChar).Value = participantID
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            If reader.Read Then
                ret = New Participant
                ret.ParticipantID = DBFunction.DBtoString(reader("PARTICIPANT_ID"))
                ret.ParticipantName = DBFunction.DBtoString(reader("PARTICIPANT_NAME"))
                ret.IsDeleted = DBFunction.DBToBool(reader("PARTICIPANT_IS_DELETED"))
            End If
            reader.Close()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ParticipantDBLayer Method: GetHealthFundByParticipantID " & ex.Message)
            Throw New Exception(ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Return ret
    End Function
End Class
