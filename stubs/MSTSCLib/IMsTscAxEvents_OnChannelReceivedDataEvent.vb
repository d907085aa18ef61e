' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace AxMSTSCLib
    Public Class IMsTscAxEvents_OnChannelReceivedDataEvent
        Public data As String

        Public Sub New(ByVal data As String)
            Me.data = data
        End Sub
    End Class
End Namespace
