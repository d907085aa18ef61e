' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace AxMSTSCLib
    Public Class IMsTscAxEvents_OnRemoteProgramResultEvent
    End Class
End Namespace
