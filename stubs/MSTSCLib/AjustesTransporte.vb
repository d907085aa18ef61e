' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    ''' <summary>
    ''' TransportSettings2: the Remote Desktop Gateway to go through.
    ''' </summary>
    Public Class AjustesTransporte
        Public Property GatewayHostname As String
        Public Property GatewayCredsSource As Integer
        Public Property GatewayProfileUsageMethod As Integer
        Public Property GatewayUsageMethod As Integer
        Public Property GatewayDomain As String
        Public Property GatewayUsername As String
        Public Property GatewayPassword As String
    End Class
End Namespace
