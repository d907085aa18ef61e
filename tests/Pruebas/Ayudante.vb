''' <summary>
''' Programa de las pruebas de dralaNix (ver PruebasdralaNix): arranca dralaNix en este proceso con
''' los argumentos recibidos y, según PRUEBA_DRALANIX, actúa sobre sus pantallas y escribe lo que ve.
''' </summary>
Module Ayudante
    <STAThread>
    Sub Main(ByVal args() As String)
        dralaNix.My.MyApplication.Main(args)
        Console.WriteLine("fin")
    End Sub
End Module
