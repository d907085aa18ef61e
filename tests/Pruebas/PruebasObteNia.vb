Imports System.Security.Cryptography
Imports obteNia

''' <summary>
''' Tests of the obteNia library that run against the shared substitute web service and read the
''' lines it logs back through Entorno.Eventos.
''' </summary>
Public Class PruebasObteNia

    ''' <summary>
    ''' Sets both the session and the related element to the given text, so each test can find its
    ''' own log line with "Sesion=... |". The subject repeats the type, which shows which call
    ''' produced the line.
    ''' </summary>
    Private Shared Function Evento(ByVal sesion As String, ByVal tipo As String) As EventobOLApp
        Dim e As New EventobOLApp
        e.Sesion = sesion
        e.Asunto = "Asunto de " & tipo
        e.Texto = "Texto"
        e.FechaEvento = Now
        e.ElementoRelacionado = sesion
        e.TipoEvento = tipo
        Return e
    End Function

    <Fact>
    Public Sub Encriptador_DevuelveElTextoConSuClaveYNoConOtra()
        ' The ciphertext must differ from the plain text, and decrypting with the same key must
        ' give back the original text.
        Dim cifrado As String = New Encriptador("clave").Encriptar("Contraseña1")
        Assert.NotEqual("Contraseña1", cifrado)
        Assert.Equal("Contraseña1", New Encriptador("clave").Desencriptar(cifrado))
        Dim conOtra As String = Nothing
        ' A wrong key may either throw CryptographicException or decrypt to other text. Either way
        ' the test passes, because conOtra stays Nothing or holds a different string.
        Try
            conOtra = New Encriptador("otra").Desencriptar(cifrado)
        Catch ex As CryptographicException
        End Try
        Assert.NotEqual("Contraseña1", conOtra)
    End Sub

    <Theory>
    <InlineData("Información", "TipoEvento=Info")>
    <InlineData("Aviso", "TipoEvento=Aviso")>
    <InlineData("Error", "TipoEvento=ErrorPrograma")>
    Public Sub RegistrarEvento_LlegaAlServicioConSuTipo(ByVal tipo As String, ByVal esperado As String)
        ' Putting the type in the session name gives each theory case its own log line, so
        ' Single() finds exactly one line per case, e.g. "Sesion=utilidades-Error |".
        Dim sesion As String = "utilidades-" & tipo
        Assert.True(Utilidades.RegistrarEvento(UrlServicio, Evento(sesion, tipo)))
        Dim linea As String = Eventos("Sesion=" & sesion & " |").Single()
        Assert.StartsWith("GuardaEvento:", linea)
        ' The type is mapped on its way to the service, so "Error" must arrive as
        ' TipoEvento=ErrorPrograma.
        Assert.Contains(esperado, linea)
        Assert.Contains("Asunto=Asunto de " & tipo, linea)
    End Sub

    <Fact>
    Public Sub RegistrarEventoSesionRDP_LlevaLosDetallesDeLaSesion()
        Dim detalles As New DetallesSesionRDP
        detalles.NombreServidor = "rds09.bol.example"
        detalles.SesionPorGateway = True
        Assert.True(Utilidades.RegistrarEventoSesionRDP(UrlServicio, Evento("utilidades-rdp", "Información"), detalles))
        Assert.Contains("NombreServidor=rds09.bol.example | SesionPorGateway=True", Eventos("Sesion=utilidades-rdp |").Single())
    End Sub

    <Fact>
    Public Sub Registrar_SinServicioQueEscuche_DevuelveFalse()
        ' Nothing listens on the port that PuertoLibre returns, so both calls fail to connect and
        ' must return False.
        Dim url As String = String.Format("http://127.0.0.1:{0}/bOL.svc", PuertoLibre())
        Assert.False(Utilidades.RegistrarEvento(url, Evento("nadie", "Error")))
        Assert.False(Utilidades.RegistrarEventoSesionRDP(url, Evento("nadie", "Información"), New DetallesSesionRDP))
    End Sub

End Class
