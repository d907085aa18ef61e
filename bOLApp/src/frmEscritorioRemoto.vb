Imports AxMSTSCLib
Imports obteNia

''' <summary>
''' Hosts the remote desktop control. The connection starts once the form is shown, and the form
''' closes when the session ends, except for the single retry on a server-not-found disconnect.
''' </summary>
Public Class frmEscritorioRemoto

#Region "Miembros"
    Inherits System.Windows.Forms.Form

    Const WM_NCLBUTTONDBLCLK As Int32 = &HA3

    ''' <summary>
    ''' Miembro que indica si hay que cerrar la aplicación al terminar
    ''' la sesión en RDP o sólo cerrar el formulario.
    ''' </summary>
    ''' <remarks></remarks>
    Private _cerrarAplicacionAlSalir As Boolean = True
    ''' <summary>
    ''' Shared by the full-screen, restore and minimize handlers so they all act on the same saved
    ''' window state.
    ''' </summary>
    Private _formEstadoPantalla As New formEstadoPantalla

#End Region

#Region "Propiedades"
    Private _propiedadesRDP As ParametrosRDP

    Public Property CerrarAplicacionAlSalir() As Boolean
        Get
            Return _cerrarAplicacionAlSalir
        End Get
        Set(value As Boolean)
            _cerrarAplicacionAlSalir = value
        End Set
    End Property

    Public Property PropiedadesRDP() As ParametrosRDP
        Get
            Return _propiedadesRDP
        End Get
        Set(value As ParametrosRDP)
            _propiedadesRDP = value
        End Set
    End Property

    Private _versionApp As String

    Public Property VersionApp() As String
        Get
            Return _versionApp
        End Get
        Set(value As String)
            _versionApp = value
        End Set
    End Property

    Private _pathAcrobat As String
    ''' <summary>
    '''Path de Acrobat (para la impresión)  
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PathAcrobat() As String
        Get
            Return _pathAcrobat
        End Get
        Set(value As String)
            _pathAcrobat = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means the network has not been probed yet.
    ''' </summary>
    Private _blnTieneConexionBrilenor As Nullable(Of Boolean)
    Public Property TieneConexionBrilenor() As Boolean
        Get
            ' The first read runs the network probe on the calling thread. PropiedadesRDP must
            ' already be set, or this throws NullReferenceException.
            If Not _blnTieneConexionBrilenor.HasValue Then
                _blnTieneConexionBrilenor = CompruebaConexionBrilenor(PropiedadesRDP.IpServidor,
                                                                          PropiedadesRDP.urlComprobacionVPN)
            End If
            Return _blnTieneConexionBrilenor
        End Get
        Set(value As Boolean)
            _blnTieneConexionBrilenor = value
        End Set
    End Property

#End Region

#Region "Funciones privadas"

    Private Sub frmEscritorioRemoto_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'iniciamos la sesión
        Me.Text = String.Format("Brilenor OnLine App (Versión {0}) - Estableciendo conexión", VersionApp)
        Me.Conectar()
    
    End Sub


    Private Function CompruebaConexionBrilenor(ByVal ipservidor As String, ByVal urlComprobacionVPN As String) As Boolean
        Try
            ' Crear una petición URL para comprobar la respuesta
            'IMPORTANTE: el timeout debe de ser lo más corto posible para que no tarde en conectar.
            Dim peticionURL As System.Net.HttpWebRequest
            ' The path is appended as is, so a urlComprobacionVPN ending in a slash produces a
            ' double slash. HEAD fetches only the headers, not the image.
            peticionURL = System.Net.WebRequest.Create(urlComprobacionVPN + "/ping.jpg")
            peticionURL.Method = "HEAD"
            ' Value in milliseconds. The probe runs on the UI thread while connecting, so the form
            ' can stall up to this long per call, and the ping's half second more when the URL fails.
            peticionURL.Timeout = 1000

            Dim _responseStatus As System.Net.HttpStatusCode
            Try
                Using _respuesta As System.Net.HttpWebResponse = CType(peticionURL.GetResponse(), System.Net.HttpWebResponse)
                    _responseStatus = _respuesta.StatusCode
                End Using
            Catch ex As System.Net.WebException
                ' URL inaccesible, con error o sin respuesta a tiempo: sin estado, se intenta con ping.
            End Try

            ' Any status from 100 to 399 counts as reachable, redirects included.
            If _responseStatus >= 100 AndAlso _responseStatus < 400 Then
                Return True
            Else

                If My.Computer.Network.Ping(ipservidor) Then
                    'intentamos también con ping
                    Return True
                Else
                    Return False
                End If

            End If
        Catch ex As System.Exception
            'error en el parseo de la URL o en el ping'
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Establece la sesión RDP
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Conectar()

        ' Sent with the session details so the log records which route was used.
        Dim esSesionPorGateway As Boolean = False 'para el registro de eventos

        Try
            rdpclient.Server = PropiedadesRDP.IpServidor


            ' Assigns the cached property on every call, so a reconnect from OnDisconnected probes
            ' the network again.
            TieneConexionBrilenor = CompruebaConexionBrilenor(PropiedadesRDP.IpServidor,
                                                              PropiedadesRDP.urlComprobacionVPN)
            ' The gateway is used only when all three hold. If the VPN is unreachable and the user
            ' has permission but no public gateway, the code falls to the VPN branch and connects
            ' straight to IpServidor.
            If PropiedadesRDP.GatewayPublico = True AndAlso PropiedadesRDP.TienePermisoRedExterna = True AndAlso TieneConexionBrilenor = False Then
                'Estamos fuera
                esSesionPorGateway = True
                Me.Text = String.Format("Brilenor OnLine App (Versión {0}) - Acceso por internet", VersionApp)
                ' Server changes from the IP to the host name, and the gateway host is that same
                ' name.
                rdpclient.Server = PropiedadesRDP.Servidor
                rdpclient.TransportSettings2.GatewayHostname = PropiedadesRDP.Servidor
                rdpclient.TransportSettings2.GatewayCredsSource = 4 'Credenciales de inicio de sesión
                rdpclient.TransportSettings2.GatewayProfileUsageMethod = 1
                rdpclient.TransportSettings2.GatewayUsageMethod = 1

                rdpclient.TransportSettings2.GatewayDomain = PropiedadesRDP.Dominio
                rdpclient.TransportSettings2.GatewayUsername = PropiedadesRDP.Usuario
                rdpclient.TransportSettings2.GatewayPassword = PropiedadesRDP.Contrasena

            Else
                If TieneConexionBrilenor = False AndAlso PropiedadesRDP.TienePermisoRedExterna = False Then
                    Dim frmMnsjSinPermisos As New frmMensaje("sinpermisos", PropiedadesRDP.Servidor, PropiedadesRDP.SesionBOL)
                    frmMnsjSinPermisos.ShowDialog()
                    ' Continuar is True only if the user pressed the continue button.
                    If frmMnsjSinPermisos.Continuar = False Then
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    Me.Text = String.Format("Brilenor OnLine App (Versión {0}) - Acceso vía VPN", VersionApp)
                End If
            End If

            rdpclient.UserName = PropiedadesRDP.Usuario
            rdpclient.Domain = PropiedadesRDP.Dominio

            'propiedades del cliente seguro (control seguro: se evita el paso de argumentos y pr lo tanto el código es accesible vía script)'
            CType(rdpclient.GetOcx(), MSTSCLib.IMsTscNonScriptable).ClearTextPassword = PropiedadesRDP.Contrasena

            ' Only the height is checked. 0 keeps the control's default size, and the width is
            ' ignored in that case.
            If PropiedadesRDP.AltoPantalla <> 0 Then
                rdpclient.DesktopWidth = PropiedadesRDP.AnchoPantalla
                rdpclient.DesktopHeight = PropiedadesRDP.AltoPantalla
            End If

            'Ponemos las opciones avanzadas
            If PropiedadesRDP.BitmapCache = True Then
                rdpclient.AdvancedSettings7.BitmapPeristence = 1

                rdpclient.AdvancedSettings7.BitmapPersistence = 1

                rdpclient.AdvancedSettings7.CachePersistenceActive = 1
            Else
                rdpclient.AdvancedSettings7.BitmapPeristence = 0

                rdpclient.AdvancedSettings7.BitmapPersistence = 0

                rdpclient.AdvancedSettings7.CachePersistenceActive = 0
            End If

            If PropiedadesRDP.Compresion = True Then
                rdpclient.AdvancedSettings7.Compress = 1
            Else
                rdpclient.AdvancedSettings7.Compress = 0
            End If

            rdpclient.ColorDepth = PropiedadesRDP.DefinicionColor

            rdpclient.AdvancedSettings7.SmoothScroll = 0

            ' Virtual channels can only be created before Connect. The name must match the server
            ' side and stay within the RDP limit of 7 characters.
            If PropiedadesRDP.TieneBOLPrint Then
                'Creamos canales de impresión virtuales para bOLPrint
                rdpclient.CreateVirtualChannels("BOLPR")
            End If

            ' A failure setting these is ignored, and the connection still goes ahead.
            Try
                ' 0 means automatic bandwidth detection. Any other value is passed straight
                ' through as the connection type.
                If PropiedadesRDP.TipoConexion = 0 Then
                    rdpclient.AdvancedSettings.BandwidthDetection = True
                Else
                    rdpclient.AdvancedSettings.BandwidthDetection = False
                    rdpclient.AdvancedSettings.NetworkConnectionType = PropiedadesRDP.TipoConexion
                End If
            Catch ex As Exception
            End Try

            'La propiedad 'SmartSizing' está capada, hay que hacerlo de esta manera:
            rdpclient.AdvancedSettings7.SmartSizing = PropiedadesRDP.AjusteInteligente

            rdpclient.AdvancedSettings7.RedirectDrives = PropiedadesRDP.MostrarUnidadesLocales
            rdpclient.AdvancedSettings7.RedirectPrinters = PropiedadesRDP.ImpresorasAutocreadas
            rdpclient.AdvancedSettings7.RedirectClipboard = True

            ' With 1, this form handles full screen, which is why the leave-full-screen and
            ' minimize events drive _formEstadoPantalla.
            rdpclient.AdvancedSettings2.ContainerHandledFullScreen = 1 '2 - 0: deshabilitado, 2 - 1: se minimiza el escritorio y se muestra la imagen del monitor principal'

            'Rellenamos las propiedades para el control seguro
            If PropiedadesRDP.PantallaCompleta = True Then
                rdpclient.SecuredSettings2.FullScreen = -1

                rdpclient.AdvancedSettings2.DisplayConnectionBar = True
                If PropiedadesRDP.MultiMonitor = True Then
                    CType(rdpclient.GetOcx(), MSTSCLib.IMsRdpClientNonScriptable5).UseMultimon = True

                End If
                ' Applied before Connect, so the session opens directly in full screen.
                EnviarPantallaCompleta()
            End If



            'CONECTAMOS:
            rdpclient.Connect()
            ' Connect returns before the session is up, so the start event is logged even if the
            ' connection later fails. Such failures arrive through OnDisconnected.
            Dim _detallesSesion As New obteNia.DetallesSesionRDP
            _detallesSesion.NombreServidor = PropiedadesRDP.Servidor
            _detallesSesion.SesionPorGateway = esSesionPorGateway


            Dim _evento As New obteNia.EventobOLApp
            _evento.Sesion = PropiedadesRDP.SesionBOL
            _evento.Asunto = String.Format("Sesión RDP iniciada con bOLApp (3.5)")
            _evento.Texto = String.Format("Se ha iniciado sesión en el servidor {0} con la IP: {1}. Versión bOLApp: {2}", PropiedadesRDP.Servidor, PropiedadesRDP.IpServidor, VersionApp)
            _evento.FechaEvento = Now
            _evento.ElementoRelacionado = PropiedadesRDP.SesionBOL
            _evento.TipoEvento = "Información"
            obteNia.Utilidades.RegistrarEventoSesionRDP(PropiedadesRDP.URLServicioWeb, _evento, _detallesSesion)

        Catch ex As Exception
            'Manejar el error
            Dim _evento As New obteNia.EventobOLApp
            ' Any exception above lands here, and the start event is not sent.
            _evento.Sesion = PropiedadesRDP.SesionBOL
            _evento.Asunto = String.Format("Error al iniciar sesión con bOLApp (3.5)")
            _evento.Texto = String.Format("No se ha podido conectar con el servidor {0}. Versión bOLApp: {1}", PropiedadesRDP.Servidor, VersionApp)
            _evento.FechaEvento = Now
            _evento.ElementoRelacionado = PropiedadesRDP.SesionBOL
            _evento.TipoEvento = "Error"
            obteNia.Utilidades.RegistrarEvento(PropiedadesRDP.URLServicioWeb, _evento)
            Dim _frmError As New frmMensaje("errorgeneral", PropiedadesRDP.Servidor, PropiedadesRDP.SesionBOL)
            _frmError.ShowDialog()
            Me.Close()

            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Evento que se lanza al salir de pantalla completa
    ''' </summary>
    ''' <param name="sender">Sender del control RDP</param>
    ''' <param name="e">Evento de salida de pantalla completa</param>
    ''' <remarks></remarks>
    Private Sub AxRDPControl_OnRequestLeaveFullScreen(ByVal sender As Object, ByVal e As EventArgs) Handles rdpclient.OnRequestLeaveFullScreen
        _formEstadoPantalla.Restaurar(Me, PropiedadesRDP.MultiMonitor)
    End Sub

#End Region

#Region "Funciones protegidas"

    ''' <summary>
    ''' Controla los eventos que hay que interceptar
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'Interceptamos el evento de doble clic en el título de la conexión
        If m.Msg = WM_NCLBUTTONDBLCLK Then

            'Comprobamos que estemos conectados
            If rdpclient.Connected <> 0 Then
                EnviarPantallaCompleta()
            End If

        Else
            ' Only messages other than the title-bar double-click reach the base handler. That one
            ' is always consumed, so it never maximizes or restores the window, even when not
            ' connected.
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Called before Connect and again from the title-bar double-click while connected.
    ''' </summary>
    Private Sub EnviarPantallaCompleta()

        _formEstadoPantalla.PantallaCompleta(Me, PropiedadesRDP.MultiMonitor)

        rdpclient.FullScreenTitle = "Conexión establecida"
        rdpclient.FullScreen = True

        Me.TopMost = True

    End Sub

    Private Sub AxRDPControl_OnRequestContainerMinimize(ByVal sender As Object, ByVal e As EventArgs) Handles rdpclient.OnRequestContainerMinimize
        _formEstadoPantalla.Minimizar(Me, PropiedadesRDP.MultiMonitor)
    End Sub

    ''' <summary>
    ''' Manager que controla el buen o mal final de la sesión remota
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AxRDPControl_OnDisconnected(ByVal sender As Object, ByVal e As AxMSTSCLib.IMsTscAxEvents_OnDisconnectedEvent) Handles rdpclient.OnDisconnected

        Try

            ' Reasons 1, 2 and 3 show no message and just reach Close.
            Select Case e.discReason

                Case 2, 3 'estaba en pantalla completa

                Case 1 'se ha cerrado la pestaña del explorador u otro motivo

                    'Error 260 o 1288 (no se encuentra el servidor o no responde)
                Case 260, 1288
                    ' Retried once only. The flag is cleared before reconnecting, so a second 260
                    ' or 1288 closes the form without a message.
                    If PropiedadesRDP.PrimeraConexion = True Then
                        PropiedadesRDP.PrimeraConexion = False
                        'Guardar el evento que está  conectado por IP etc
                        Dim _evento As New obteNia.EventobOLApp
                        _evento.Sesion = PropiedadesRDP.SesionBOL
                        _evento.Asunto = String.Format("Error al conectar al servidor por nombre")
                        _evento.Texto = String.Format("No se ha podido conectar con el servidor {0}. Versión bOLApp: {1}", PropiedadesRDP.Servidor, VersionApp)
                        _evento.FechaEvento = Now
                        _evento.ElementoRelacionado = PropiedadesRDP.SesionBOL
                        _evento.TipoEvento = "Aviso"
                        obteNia.Utilidades.RegistrarEvento(PropiedadesRDP.URLServicioWeb, _evento)
                        'Volvemos a intentar conectar
                        Me.Conectar()
                        ' Skips Close so the form stays open for the new attempt.
                        Exit Sub
                    End If

                Case Else

                    ' Every other reason shows its code to the user before the form closes.
                    Dim _frmError As New FrmMensajesError(CStr(e.discReason), _propiedadesRDP, TieneConexionBrilenor, False)
                    _frmError.ShowDialog()
            End Select

        Catch ex As Exception
            'Do Nothing

        End Try
        ' Runs after every case except the retry, even if the handling above threw.
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Each event is treated as one whole print job in Base64. Invalid Base64 throws
    ''' FormatException and is logged below.
    ''' </summary>
    Private Sub rdpclient_OnChannelReceivedData(sender As Object, e As IMsTscAxEvents_OnChannelReceivedDataEvent) Handles rdpclient.OnChannelReceivedData
        Try
            Dim _base64Bytes As Byte() = Convert.FromBase64String(e.data)

            Dim _bOLPrint As New bOLPrint.bOLPrint(_base64Bytes)
            _bOLPrint.PathAcrobat = _pathAcrobat
            _bOLPrint.SesionBOL = PropiedadesRDP.SesionBOL
            _bOLPrint.urlServicioWeb = PropiedadesRDP.URLServicioWeb
            _bOLPrint.versionbOLApp = VersionApp
            ' A new thread is created per job and is a foreground thread by default, so the
            ' process stays alive until the job finishes.
            Dim _hilo As New System.Threading.Thread(AddressOf _bOLPrint.RecibirImpresion)
            _hilo.Start()

        Catch ex As Exception
            Dim _evento As New obteNia.EventobOLApp
            _evento.Sesion = PropiedadesRDP.SesionBOL
            _evento.Asunto = String.Format("bOLPrint - Error al recibir datos")
            ' Logs the stack trace, not the exception message.
            _evento.Texto = String.Format("{0}. Versión bOLApp: {1}", ex.StackTrace, VersionApp)
            _evento.FechaEvento = Now
            _evento.ElementoRelacionado = PropiedadesRDP.SesionBOL
            _evento.TipoEvento = "Error"
            obteNia.Utilidades.RegistrarEvento(PropiedadesRDP.URLServicioWeb, _evento)

        End Try
    End Sub

End Class
