''' <summary>
''' Holds the outcome of one claim transmission, exposed through ITransmissionResult.
''' </summary>
Public Class TransmissionResult
    Implements GPC.HIC.Interfaces.ITransmissionResult

    Private _ResultCOde As Integer
    Private _ResultMessage As String
    Private _ResultType As GPC.HIC.Interfaces.ESendClaimResult
    ''' <summary>
    ''' Resets the code to 0, the message to "" and the type to the enum's zero value, so one
    ''' instance can be reused for the next send.
    ''' </summary>
    Public Sub ClearResult() Implements GPC.HIC.Interfaces.ITransmissionResult.ClearResult
        ResultCode = 0
        ResultMessage = ""
        _ResultType = 0
    End Sub

#Region " Properties "
    ''' <summary>
    ''' Only in case that the repsonse of message is not acknowledged from HICAPS, then use the code
    ''' to detect some errors
    ''' </summary>
    Public Property ResultCode() As Integer Implements GPC.HIC.Interfaces.ITransmissionResult.ResultCode
        Get
            Return _ResultCOde
        End Get
        Set(ByVal Value As Integer)
            _ResultCOde = Value
        End Set
    End Property

    Public Property ResultMessage() As String Implements GPC.HIC.Interfaces.ITransmissionResult.ResultMessage
        Get
            Return _ResultMessage
        End Get
        Set(ByVal Value As String)
            _ResultMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Result type include acknowledge when send claim successfully, error when send fails and etc..
    ''' </summary>
    Public Property ResultType() As GPC.HIC.Interfaces.ESendClaimResult Implements GPC.HIC.Interfaces.ITransmissionResult.ResultType
        Get
            Return _ResultType
        End Get
        Set(ByVal Value As GPC.HIC.Interfaces.ESendClaimResult)
            _ResultType = Value
        End Set
    End Property

#End Region

End Class
