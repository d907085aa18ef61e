' Replacement for the web service (contract IbOL), which can't be had here: see README.md.
' ServicioWeb.exe <puerto> [<fichero de eventos>]: serves http://127.0.0.1:<puerto>/bOL.svc with the
' sessions of sesiones.xml beside it, until Enter is pressed (with no console input, until it is ended).
Module Programa
    Sub Main(ByVal args() As String)
        Dim host As ServiceModel.ServiceHost = ServicioBOL.Iniciar(CInt(args(0)),
            If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eventos.log")))
        Console.WriteLine("Servicio web en {0}", host.Description.Endpoints(0).Address)
        If Console.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
        host.Close()
    End Sub
End Module
