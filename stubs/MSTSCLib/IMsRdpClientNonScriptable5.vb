' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    Public Interface IMsRdpClientNonScriptable5
        Property UseMultimon As Boolean
    End Interface
End Namespace
