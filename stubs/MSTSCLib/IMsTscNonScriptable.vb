' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    Public Interface IMsTscNonScriptable
        Property ClearTextPassword As String
    End Interface
End Namespace
