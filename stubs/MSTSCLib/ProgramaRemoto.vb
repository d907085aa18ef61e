' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    ''' <summary>
    ''' RemoteProgram2: RemoteApp mode and the program that the server starts in it.
    ''' </summary>
    Public Class ProgramaRemoto
        Private ReadOnly _control As AxMSTSCLib.AxMsRdpClient7NotSafeForScripting

        Friend Sub New(ByVal control As AxMSTSCLib.AxMsRdpClient7NotSafeForScripting)
            _control = control
        End Sub

        Public Property RemoteProgramMode As Boolean

        ''' <summary>
        ''' Writes the program and its working folder to standard output, then answers with
        ''' OnRemoteProgramResult on the control's message loop.
        ''' </summary>
        Public Sub ServerStartProgram(ByVal bstrExecutablePath As String, ByVal bstrFilePath As String, ByVal bstrWorkingDirectory As String,
                                      ByVal vbExpandEnvVarInWorkingDirectoryOnServer As Boolean, ByVal bstrArguments As String,
                                      ByVal vbExpandEnvVarInArgumentsOnServer As Boolean)
            Console.WriteLine("RDP programa remoto: programa={0} carpeta={1}", bstrExecutablePath, bstrWorkingDirectory)
            _control.ResultadoProgramaRemoto()
        End Sub
    End Class
End Namespace
