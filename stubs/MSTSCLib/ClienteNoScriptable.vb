' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    ''' <summary>
    ''' What GetOcx() answers: the settings that the control keeps out of script's reach.
    ''' </summary>
    Public Class ClienteNoScriptable
        Implements IMsTscNonScriptable, IMsRdpClientNonScriptable5
        Public Property ClearTextPassword As String Implements IMsTscNonScriptable.ClearTextPassword
        Public Property UseMultimon As Boolean Implements IMsRdpClientNonScriptable5.UseMultimon
    End Class
End Namespace
