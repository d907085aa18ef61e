Imports Microsoft.VisualBasic.ApplicationServices

Namespace My

    ''' <summary>
    ''' Inicio de bOLApp: "bOLApp.exe idSesion [idOrganizacionServicio]". Pide al servicio web los
    ''' datos de la sesión y abre el escritorio remoto o la aplicación publicada.
    ''' </summary>
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Receives the form from CrearFormularioPrincipal. When that form is Nothing, Startup sets
        ''' e.Cancel, so the application ends before running.
        ''' </summary>
        Private _formularioPrincipal As Form

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As StartupEventArgs) Handles Me.Startup
            ' Path.Combine returns PathAcrobat unchanged when the setting is already an absolute
            ' path. A relative setting is resolved against the application's own folder.
            _formularioPrincipal = CrearFormularioPrincipal(e.CommandLine, My.Settings.URLServicioWeb,
                                                            IO.Path.Combine(Me.Info.DirectoryPath, My.Settings.PathAcrobat))
            ' Sin formulario, frmMensaje ya ha explicado el error y la aplicación termina.
            e.Cancel = _formularioPrincipal Is Nothing
        End Sub

        ''' <summary>
        ''' Devuelve frmAplicacionRemota o frmEscritorioRemoto con sus parámetros RDP; si la petición
        ''' no se puede atender, muestra frmMensaje con el error general y devuelve Nothing.
        ''' </summary>
        Friend Shared Function CrearFormularioPrincipal(ByVal argumentos As IList(Of String), ByVal urlServicioWeb As String,
                                                        ByVal pathAcrobat As String) As Form
            ' Created before Try so the Catch can still pass idSesion to frmMensaje, even when
            ' parsing the arguments fails.
            Dim peticion As New PeticionSesion
            Try
                ' With no arguments, this index throws, and the general error dialog is shown.
                peticion.idSesion = argumentos(0)
                ' A second argument that is not a number makes CLng throw, with the same result.
                ' With one argument, idOrganizacionServicio keeps its initial value. Arguments
                ' after the second are ignored.
                If argumentos.Count > 1 Then peticion.idOrganizacionServicio = CLng(argumentos(1))

                ' The three calls below each go to the web service in turn. Any failure ends in
                ' the Catch.
                Dim servicio As conectorSW.IbOL = Utilidades.ConectarServicio(urlServicioWeb)
                Dim sesion As Sesion = servicio.ObtieneDatosSesionV2(peticion.idSesion, peticion.idOrganizacionServicio)
                Dim clave As String = servicio.ObtieneClaveEncriptacion()
                Dim configuracion As ConfiguracionRDP = servicio.ObtieneConfiguracionRDP(peticion.idSesion)

                Dim parametros As New ParametrosRDP
                parametros.IpServidor = sesion.IP
                parametros.Servidor = sesion.Servidor
                parametros.Usuario = sesion.Usuario
                parametros.Dominio = sesion.Dominio
                ' The password arrives encrypted and is decrypted here with the key the service
                ' returned.
                parametros.Contrasena = New Encriptador(clave).Desencriptar(sesion.Clave)
                parametros.GatewayPublico = sesion.GatewayPublico
                parametros.TienePermisoRedExterna = sesion.PermisoRedesExternas
                parametros.RutaAplicacionPublicada = sesion.RutaAplicacionPublicada
                parametros.urlComprobacionVPN = sesion.urlComprobacionVPN
                parametros.SesionBOL = peticion.idSesion
                parametros.URLServicioWeb = urlServicioWeb
                ' frmEscritorioRemoto clears this flag on its one retry after a 260 or 1288
                ' disconnect.
                parametros.PrimeraConexion = True

                ' TamanoPantalla se escribe "ANCHOxALTO"; de otro modo se queda en 0 y 0.
                Dim tamano() As String = (configuracion.TamanoPantalla & String.Empty).Split("x"c)
                Dim ancho, alto As Integer
                ' "1280x1024" gives 1280 and 1024. "1280X1024" (capital X) or "1280x" leaves both
                ' at their defaults, even though TryParse may already have filled ancho.
                ' frmEscritorioRemoto checks only the height.
                If tamano.Length = 2 AndAlso Integer.TryParse(tamano(0), ancho) AndAlso Integer.TryParse(tamano(1), alto) Then
                    parametros.AnchoPantalla = ancho
                    parametros.AltoPantalla = alto
                End If
                parametros.PantallaCompleta = configuracion.PantallaCompleta
                parametros.MultiMonitor = configuracion.Multimonitor
                parametros.MostrarUnidadesLocales = configuracion.MostrarUnidadesLocales
                parametros.AjusteInteligente = configuracion.AjusteInteligente
                parametros.ImpresorasAutocreadas = configuracion.ImpresorasCreadas
                parametros.TieneBOLPrint = configuracion.TienebOLPrint
                parametros.DefinicionColor = configuracion.DefinicionColor
                parametros.Compresion = configuracion.Compresion
                parametros.BitmapCache = configuracion.BitmapCache
                parametros.TipoConexion = configuracion.TipoConexion

                ' Typed as Object so both form types take the same assignments through late
                ' binding. A missing member fails only at run time and lands in the Catch.
                Dim formulario As Object
                If sesion.AplicacionPublicada Then
                    formulario = New frmAplicacionRemota
                Else
                    formulario = New frmEscritorioRemoto
                End If
                formulario.PropiedadesRDP = parametros
                formulario.PathAcrobat = pathAcrobat
                ' Read from the executable's file version. It appears in window titles and logged
                ' event texts.
                formulario.VersionApp = FileVersionInfo.GetVersionInfo(GetType(MyApplication).Assembly.Location).ProductVersion
                Return formulario
            Catch ex As Exception
                ' The server is passed empty. ShowDialog blocks until the user closes the message.
                Dim frmError As New frmMensaje("errorgeneral", String.Empty, peticion.idSesion)
                frmError.ShowDialog()
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
