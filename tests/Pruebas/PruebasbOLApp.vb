Imports obteNia

''' <summary>
''' bOLApp desde su inicio (My.MyApplication.CrearFormularioPrincipal, con el servicio web de
''' sustitución), con el control sustituto y el Acrobat sustituto.
''' </summary>
Public Class PruebasbOLApp

    ''' <summary>
    ''' Window titles are this text followed by " - Acceso vía VPN" or " - Acceso por internet",
    ''' depending on the route taken.
    ''' </summary>
    Private Const Version As String = "Brilenor OnLine App (Versión 1.0.8)"
    ''' <summary>
    ''' A minimal payload that starts with the PDF header; it is sent base64-encoded over the BOLPR
    ''' channel, and its byte Length is the size the print event must report.
    ''' </summary>
    Private Shared ReadOnly Pdf As Byte() = Text.Encoding.ASCII.GetBytes("%PDF-1.4" & vbLf & "% canal BOLPR" & vbLf)

    ''' <summary>
    ''' Builds the main form the way the program does from its arguments, using the shared
    ''' substitute service and the AcroRd32.exe in the test folder. In these tests the cases that
    ''' expect a VPN connection pass "7" as the second argument.
    ''' </summary>
    Private Shared Function Iniciar(ByVal ParamArray argumentos() As String) As Form
        Return Global.My.MyApplication.CrearFormularioPrincipal(argumentos, UrlServicio, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AcroRd32.exe"))
    End Function

    ''' <summary>
    ''' The clear-text password is only available through the control's non-scriptable interface, so
    ''' the OCX is cast to IMsTscNonScriptable.
    ''' </summary>
    Private Shared Function Contrasena(ByVal frm As frmEscritorioRemoto) As String
        Return CType(frm.rdpclient.GetOcx(), MSTSCLib.IMsTscNonScriptable).ClearTextPassword
    End Function

    <Fact>
    Public Sub EscritorioPorVPN_ConectaALaIPConLaContrasenaYElTamanoDeLaSesion()
        ' Under xunit this call reruns the test in its own Pruebas.exe and returns True, so the
        ' outer run stops here. Inside that process the body below runs on the main thread.
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        ' Clears the shared log so that Single() below sees only the lines from this run.
        VaciarEventos()
        ' After connecting, the substitute control reports a disconnection with code 1, which ends
        ' the session so the test can finish.
        EventosRDP("desconexion 1")
        Dim titulo As String = Nothing, clave As String = Nothing, tamano As Size
        Dim salida As String
        ' A local HTTP server on port 8091 answers the program's ping; an empty body for /ping.jpg
        ' is enough for the request to succeed.
        Using vpn As New ServidorHttp(8091)
            vpn.Ficheros("/ping.jpg") = New Byte() {}
            salida = EnHiloGrafico(Sub()
                                       Dim frm As frmEscritorioRemoto = Iniciar("escritorio", "7")
                                       ' The values are read in OnConnected, while the form is
                                       ' live, and checked only after Application.Run has
                                       ' returned.
                                       AddHandler frm.rdpclient.OnConnected, Sub()
                                                                                 titulo = frm.Text
                                                                                 clave = Contrasena(frm)
                                                                                 tamano = New Size(frm.rdpclient.DesktopWidth, frm.rdpclient.DesktopHeight)
                                                                             End Sub
                                       Application.Run(frm)
                                   End Sub)
            Assert.True(vpn.Peticiones.ContainsKey("/ping.jpg"))
        End Using
        Assert.Equal(Version & " - Acceso vía VPN", titulo)
        ' An empty "gateway=" means the VPN route connects straight to the IP with no gateway.
        Assert.Contains("RDP conectar: servidor=203.0.113.10 gateway= usuario=BOL\usuario1", salida)
        Assert.Equal("Contraseña1", clave)
        ' 1024x768 is the session's configured desktop size. By contrast, the pantallacompleta
        ' session leaves the height at 0.
        Assert.Equal(New Size(1024, 768), tamano)
        ' Single() also proves the start is logged exactly once. The logged name is the server's
        ' host name, not the IP it connected to.
        Dim inicio As String = Eventos("Sesion=escritorio | TipoEvento=Info | Asunto=Sesión RDP iniciada").Single()
        Assert.Contains("NombreServidor=rds01.bol.example | SesionPorGateway=False", inicio)
    End Sub

    <Fact>
    Public Sub EscritorioSinVPN_ConPermiso_ConectaPorElGateway()
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        VaciarEventos()
        EventosRDP("desconexion 1")
        Dim titulo As String = Nothing, credenciales As String = Nothing
        Dim salida As String = EnHiloGrafico(Sub()
                                                 Dim frm As frmEscritorioRemoto = Iniciar("escritorio")
                                                 AddHandler frm.rdpclient.OnConnected, Sub()
                                                                                           titulo = frm.Text
                                                                                           With frm.rdpclient.TransportSettings2
                                                                                               credenciales = String.Join("|", .GatewayDomain, .GatewayUsername, .GatewayPassword)
                                                                                           End With
                                                                                       End Sub
                                                 Application.Run(frm)
                                             End Sub)
        Assert.Equal(Version & " - Acceso por internet", titulo)
        ' Without the VPN, the host name is used both as the server and as the gateway.
        Assert.Contains("RDP conectar: servidor=rds01.bol.example gateway=rds01.bol.example usuario=BOL\usuario1", salida)
        Assert.Equal("BOL|usuario1|Contraseña1", credenciales)
        Assert.Contains("SesionPorGateway=True", Eventos("Sesion=escritorio | TipoEvento=Info | Asunto=Sesión RDP iniciada").Single())
    End Sub

    ''' <summary>
    ''' Si la URL de comprobación da error pero el servidor responde al ping, se entra por la VPN.
    ''' </summary>
    <Theory>
    <InlineData("escritorio")>
    <InlineData("aplicacion")>
    Public Sub ComprobacionConError_ServidorQueRespondeAlPing_ConectaPorVPN(ByVal sesion As String)
        ' The theory argument is passed on, so the child process runs the same case.
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod(), sesion) Then Return
        EventosRDP("desconexion 1")
        Dim salida As String
        Using vpn As New ServidorHttp(8091)
            salida = EnHiloGrafico(Sub()
                                       Dim frm As Form = Iniciar(sesion, "7")
                                       CObj(frm).PropiedadesRDP.IpServidor = "127.0.0.1"
                                       Application.Run(frm)
                                   End Sub)
            Assert.True(vpn.Peticiones.ContainsKey("/ping.jpg"))
        End Using
        Assert.Contains("RDP conectar: servidor=127.0.0.1 gateway= usuario=BOL\usuario1", salida)
    End Sub

    ''' <summary>
    ''' Sin VPN ni permiso se pregunta; con Salir no se conecta ni se registra un error.
    ''' </summary>
    <Theory>
    <InlineData("sinpermisos", False)>
    <InlineData("sinpermisos", True)>
    <InlineData("aplicacion", False)>
    Public Sub SinVPNNiPermiso_PreguntaAntesDeConectar(ByVal sesion As String, ByVal continuar As Boolean)
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod(), sesion, continuar) Then Return
        VaciarEventos()
        EventosRDP("desconexion 1")
        Dim aviso As String = Nothing
        Dim salida As String = EnHiloGrafico(Sub()
                                                 Dim frm As Form = Iniciar(sesion)
                                                 ' Set after the form is built but before
                                                 ' Application.Run, so the value applies to the
                                                 ' connection attempt made once the form runs.
                                                 CObj(frm).PropiedadesRDP.TienePermisoRedExterna = False
                                                 ' The watcher must be registered before
                                                 ' Application.Run, because its Windows Forms timer
                                                 ' only ticks inside a message loop.
                                                 AlAparecer(Of frmMensaje)(Sub(f)
                                                                               aviso = f.lblErrorGeneral.Text
                                                                               ' btnContinuar goes ahead without the permission,
                                                                               ' while btnAceptar declines to connect.
                                                                               If continuar Then f.btnContinuar.PerformClick() Else f.btnAceptar.PerformClick()
                                                                           End Sub)
                                                 Application.Run(frm)
                                             End Sub)
        Assert.Equal("Permisos insuficientes", aviso)
        If continuar Then
            Assert.Contains("RDP conectar: servidor=203.0.113.10 gateway= usuario=BOL\usuario2", salida)
        Else
            Assert.DoesNotContain("RDP conectar", salida)
            ' The file is read directly because Eventos would wait 15 s for a line that must never
            ' appear.
            Assert.DoesNotContain("Asunto=Error al iniciar sesión", File.ReadAllText(FicheroEventos))
        End If
    End Sub

    <Fact>
    Public Sub PantallaCompleta_CubreLaPantalla_SeMinimizaYSeRestaura()
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        ' The substitute control's sequence: it asks to minimize, then asks to leave full screen,
        ' then disconnects.
        EventosRDP("minimizar", "salirpantallacompleta", "desconexion 1")
        Dim completa, restaurada, minimizada As Boolean
        ' Starting at -1 distinguishes "never connected" from the height of 0 that is expected.
        Dim alto As Integer = -1
        EnHiloGrafico(Sub()
                          Dim frm As frmEscritorioRemoto = Iniciar("pantallacompleta")
                          AddHandler frm.rdpclient.OnConnected, Sub()
                                                                    ' Full screen means a borderless, topmost form, with
                                                                    ' the control in FullScreen and bounds equal to the
                                                                    ' primary monitor.
                                                                    completa = frm.FormBorderStyle = FormBorderStyle.None AndAlso frm.TopMost AndAlso frm.rdpclient.FullScreen AndAlso
                                                                        frm.Bounds = New Rectangle(Point.Empty, SystemInformation.PrimaryMonitorSize)
                                                                    alto = frm.rdpclient.DesktopHeight
                                                                End Sub
                          ' Leaving full screen must give back a sizable window that is no longer
                          ' topmost.
                          AddHandler frm.rdpclient.OnRequestLeaveFullScreen, Sub() restaurada = frm.FormBorderStyle = FormBorderStyle.Sizable AndAlso Not frm.TopMost
                          ' El gestor de ventanas minimiza después de la petición.
                          AddHandler frm.rdpclient.OnRequestContainerMinimize, Sub()
                                                                                   ' A one-shot timer, stopped on its first tick,
                                                                                   ' checks the window state 500 ms after the request.
                                                                                   Dim t As New System.Windows.Forms.Timer With {.Interval = 500}
                                                                                   AddHandler t.Tick, Sub()
                                                                                                          t.Stop()
                                                                                                          minimizada = frm.WindowState = FormWindowState.Minimized
                                                                                                      End Sub
                                                                                   t.Start()
                                                                               End Sub
                          Application.Run(frm)
                      End Sub)
        Assert.True(completa, "pantalla completa")
        Assert.True(restaurada, "restaurada")
        Assert.True(minimizada, "minimizada")
        ' La sesión no escribe TamanoPantalla: el control se queda con su tamaño.
        Assert.Equal(0, alto)
    End Sub

    <Fact>
    Public Sub Minimizar_FueraDePantallaCompleta_ConservaElBorde()
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        EventosRDP("minimizar", "desconexion 1")
        ' Starting at None makes the assertion fail if the minimize request never arrives, because
        ' Sizable is expected.
        Dim borde As FormBorderStyle = FormBorderStyle.None
        EnHiloGrafico(Sub()
                          Dim frm As frmEscritorioRemoto = Iniciar("escritorio")
                          ' The border is read when the request arrives, before any minimizing.
                          AddHandler frm.rdpclient.OnRequestContainerMinimize, Sub() borde = frm.FormBorderStyle
                          Application.Run(frm)
                      End Sub)
        Assert.Equal(FormBorderStyle.Sizable, borde)
    End Sub

    <Fact>
    Public Sub Desconexion260_ReintentaUnaVezYLaSegundaCierra()
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        VaciarEventos()
        EventosRDP("desconexion 260")
        Dim salida As String = EnHiloGrafico(Sub() Application.Run(Iniciar("escritorio")))
        ' Splitting on the marker gives one more piece than the number of matches, e.g. 3 pieces
        ' means 2 connection attempts.
        Assert.Equal(2, salida.Split(New String() {"RDP conectar:"}, StringSplitOptions.None).Length - 1)
        ' The first 260 is logged once as a warning and then retried. The second 260 closes the
        ' form without adding another warning.
        Assert.Single(Eventos("TipoEvento=Aviso | Asunto=Error al conectar al servidor por nombre"))
        ' Each of the two attempts logs its own session start.
        Assert.Equal(2, Eventos("Sesion=escritorio | TipoEvento=Info | Asunto=Sesión RDP iniciada").Count)
    End Sub

    <Theory>
    <InlineData("2", "")>
    <InlineData("2308", "Existe un problema con el servidor rds01.bol.example (Socket cerrado). Consulte con su administrador.")>
    Public Sub DesconexionDelEscritorio_CierraYSoloExplicaLasInesperadas(ByVal codigo As String, ByVal descripcion As String)
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod(), codigo, descripcion) Then Return
        VaciarEventos()
        ' Code 2 must close the form without a message. Code 2308 must show the server name and
        ' log an unexpected disconnection.
        EventosRDP("desconexion " & codigo)
        Dim mostrado As String = Nothing
        Dim cerrado As Boolean
        EnHiloGrafico(Sub()
                          Dim frm As Form = Iniciar("escritorio")
                          AlAparecer(Of FrmMensajesError)(Sub(f)
                                                              mostrado = f.lblCodigoError.Text & "|" & f.lblDescripcionError.Text
                                                              f.btnAceptar.PerformClick()
                                                          End Sub)
                          Application.Run(frm)
                          ' IsDisposed, checked after Run returns, shows that the form was closed
                          ' rather than only hidden.
                          cerrado = frm.IsDisposed
                      End Sub)
        Assert.True(cerrado)
        If descripcion = String.Empty Then
            ' Nothing means FrmMensajesError never appeared. The log is again read directly to
            ' avoid the wait in Eventos.
            Assert.Null(mostrado)
            Assert.DoesNotContain("Asunto=Desconexión inesperada", File.ReadAllText(FicheroEventos))
        Else
            Assert.Equal(codigo & "|" & descripcion, mostrado)
            Assert.Contains("Error: " & codigo & ".", Eventos("Sesion=escritorio | TipoEvento=ErrorPrograma | Asunto=Desconexión inesperada").Single())
        End If
    End Sub

    <Fact>
    Public Sub AplicacionPublicada_ArrancaElProgramaSeOcultaYExplicaLaDesconexion()
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        EventosRDP("desconexion 3 9")
        Dim modoRemoteApp, ocultaTrasResultado As Boolean
        Dim mostrado As String = Nothing
        Dim salida As String = EnHiloGrafico(Sub()
                                                 Dim frm As frmAplicacionRemota = Iniciar("aplicacion", "7")
                                                 ' The handler checks that remote-program mode is on
                                                 ' and that the form is already hidden by the time
                                                 ' the result arrives.
                                                 AddHandler frm.rdpclient.OnRemoteProgramResult, Sub()
                                                                                                     modoRemoteApp = frm.rdpclient.RemoteProgram2.RemoteProgramMode
                                                                                                     ocultaTrasResultado = Not frm.Visible
                                                                                                 End Sub
                                                 AlAparecer(Of FrmMensajesError)(Sub(f)
                                                                                     mostrado = f.lblCodigoError.Text & "|" & f.lblDescripcionError.Text
                                                                                     f.btnAceptar.PerformClick()
                                                                                 End Sub)
                                                 Application.Run(frm)
                                             End Sub)
        Assert.True(modoRemoteApp)
        ' The remote program and its working folder come from the "aplicacion" session.
        Assert.Contains("RDP programa remoto: programa=/Programas/bOL/bOL.exe carpeta=/Programas/bOL", salida)
        Assert.True(ocultaTrasResultado)
        ' For the published application, the message names the disconnect reason instead of
        ' showing a number.
        Assert.Equal("exDiscReasonServerInsufficientPrivileges|No tiene privilegios suficientes para abrir la aplicación remota.", mostrado)
    End Sub

    <Fact>
    Public Sub Impresion_PorElCanalBOLPR_LlegaAAcrobatYLoQueNoEsBase64SeRegistraComoError()
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod()) Then Return
        VaciarEventos()
        ' Two BOLPR data lines, one valid base64 PDF and one that is not base64; each must lead to
        ' exactly one log event.
        EventosRDP("datos BOLPR " & Convert.ToBase64String(Pdf), "datos BOLPR esto no es base64", "desconexion 1")
        Dim salida As String = EnHiloGrafico(Sub() Application.Run(Iniciar("escritorio")))
        Dim impresion As String = Eventos("Sesion=escritorio | TipoEvento=Info | Asunto=bOLPrint - Impresión").Single()
        ' The reported size is the decoded byte count, Pdf.Length, not the length of the base64
        ' text.
        Assert.Contains("PesoEnBytes=" & Pdf.Length, impresion)
        Assert.Single(Eventos("Sesion=escritorio | TipoEvento=ErrorPrograma | Asunto=bOLPrint - Error al recibir datos"))
    End Sub

    <Theory>
    <InlineData("", False)>
    <InlineData("desconocida", False)>
    <InlineData("escritorio 99", False)>
    <InlineData("escritorio", True)>
    Public Sub PeticionQueNoSePuedeAtender_MuestraErrorGeneral(ByVal argumentos As String, ByVal sinServicio As Boolean)
        ' Covers no arguments, an unknown session, "escritorio 99", and a valid session with no
        ' service listening; every case must return no form and show "Error general".
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod(), argumentos, sinServicio) Then Return
        Dim aviso As String = Nothing
        Dim formulario As Form = Nothing
        EnHiloGrafico(Sub()
                          ' No Application.Run is called here, so the message must appear during
                          ' CrearFormularioPrincipal in a modal loop, which is what lets this
                          ' timer tick.
                          AlAparecer(Of frmMensaje)(Sub(f)
                                                        aviso = f.lblErrorGeneral.Text
                                                        f.btnAceptar.PerformClick()
                                                    End Sub)
                          ' Nothing listens on the port from PuertoLibre, so the call to the
                          ' service fails.
                          Dim url As String = If(sinServicio, String.Format("http://127.0.0.1:{0}/bOL.svc", PuertoLibre()), UrlServicio)
                          ' Called directly rather than through Iniciar, so the URL can vary.
                          ' RemoveEmptyEntries turns "" into an empty argument array.
                          formulario = Global.My.MyApplication.CrearFormularioPrincipal(argumentos.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), url, "AcroRd32.exe")
                      End Sub)
        Assert.Null(formulario)
        Assert.Equal("Error general", aviso)
    End Sub

    ''' <summary>
    ''' Las dos tablas de códigos de FrmMensajesError, con el consejo de conexión delante.
    ''' </summary>
    <Theory>
    <InlineData("260", False, True, True, "260", "Error al conectar al servidor remoto")>
    <InlineData("9", True, False, True, "exDiscReasonServerInsufficientPrivileges", "Actualmente no tiene conexión con Brilenor.|El usuario es incorrecto o no está correctamente configurado para abrir la aplicación publicada.")>
    <InlineData("4711", False, False, False, "4711", "Actualmente no tiene conexión con Brilenor y no tiene permiso para conectarse desde fuera de su red habitual. |Error sin información adicional")>
    Public Sub FrmMensajesError_ExplicaCadaCodigo(ByVal codigo As String, ByVal appPublicada As Boolean, ByVal tieneConexion As Boolean,
                                                  ByVal permisoRedExterna As Boolean, ByVal codigoMostrado As String, ByVal causa As String)
        If EnSuProceso(Reflection.MethodBase.GetCurrentMethod(), codigo, appPublicada, tieneConexion, permisoRedExterna, codigoMostrado, causa) Then Return
        VaciarEventos()
        ' The parameters are filled in by hand so FrmMensajesError can be tested on its own,
        ' without starting the application.
        Dim parametros As New ParametrosRDP
        parametros.Servidor = "rds01.bol.example"
        parametros.SesionBOL = "mensajes-" & codigo
        parametros.URLServicioWeb = UrlServicio
        parametros.TienePermisoRedExterna = permisoRedExterna
        Dim mostrado As String = Nothing
        EnHiloGrafico(Sub()
                          Dim frm As New FrmMensajesError(codigo, parametros, tieneConexion, appPublicada)
                          AlAparecer(Of FrmMensajesError)(Sub(f)
                                                              ' The cause can run over several lines, so trailing
                                                              ' space is trimmed and line breaks become "|",
                                                              ' giving one string to compare; the code-9 case, for
                                                              ' example, joins two sentences.
                                                              mostrado = f.lblCodigoError.Text & "|" & f.lblCausa.Text.TrimEnd().Replace(Environment.NewLine, "|")
                                                              f.btnAceptar.PerformClick()
                                                          End Sub)
                          ' ShowDialog runs its own message loop, which lets the AlAparecer timer
                          ' fire.
                          frm.ShowDialog()
                      End Sub)
        Assert.Equal(codigoMostrado & "|" & causa, mostrado)
        ' Even when built directly, the form logs the unexpected disconnection with the code it
        ' shows, e.g. "Error: exDiscReasonServerInsufficientPrivileges." for code 9.
        Assert.Contains("Error: " & codigoMostrado & ".", Eventos("Sesion=mensajes-" & codigo & " | TipoEvento=ErrorPrograma | Asunto=Desconexión inesperada").Single())
    End Sub

End Class
