' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    ''' <summary>
    ''' SecuredSettings2.
    ''' </summary>
    Public Class AjustesSeguros
        Public Property FullScreen As Integer
    End Class
End Namespace
