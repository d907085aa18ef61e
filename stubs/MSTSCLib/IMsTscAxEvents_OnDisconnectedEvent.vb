' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace AxMSTSCLib
    Public Class IMsTscAxEvents_OnDisconnectedEvent
        Public discReason As Integer

        Public Sub New(ByVal discReason As Integer)
            Me.discReason = discReason
        End Sub
    End Class
End Namespace
