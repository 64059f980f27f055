''' <summary>
''' Maps a Gateway value to that gateway's shared instance, SMSGatewayBondW for BelleRen and
''' SMSGatewayClickatell for Clickatell; any other value returns Nothing.
''' </summary>
Public Class SMSGatewayFactory

    Public Enum Gateway As Integer
        BelleRen = 0
        Clickatell = 1
    End Enum

    Public Shared Function GetGateway(ByVal e As Gateway) As SMSGateway
        Select Case e
            Case SMSGatewayFactory.Gateway.BelleRen
                Return SMSGatewayBondW.getInstance

            Case SMSGatewayFactory.Gateway.Clickatell
                Return SMSGatewayClickatell.getInstance

        End Select
    End Function

End Class
