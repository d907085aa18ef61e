Imports obteNia
Imports AxMSTSCLib
Imports bOLPrint
Imports System.Threading
Imports System.Net
Imports System.IO
Imports MSTSCLib

Public Partial Class frmAplicacionRemota
    ''' <summary>
    ''' Propiedades de la conexión RDP.
    ''' </summary>
    Dim _propiedadesRDP As ParametrosRDP
    Dim _pathAcrobat As String
    Dim _versionApp As String
    ''' <summary>
    ''' Nothing means the network check has not run yet. A value here caches its result or one set
    ''' from outside.
    ''' </summary>
    Dim _blnTieneConexionBrilenor As Boolean?
    Public Property PropiedadesRDP() As ParametrosRDP
        Get
            Return _propiedadesRDP
        End Get
        Set(ByVal value As ParametrosRDP)
            _propiedadesRDP = value
        End Set
    End Property
    ''' <summary>
    ''' Path al ejecutable de Acrobat Reader.
    ''' </summary>
    Public Property PathAcrobat() As String
        Get
            Return _pathAcrobat
        End Get
        Set(ByVal value As String)
            _pathAcrobat = value
        End Set
    End Property
    ''' <summary>
    ''' Versión bOLApp en la que se lanza esta aplicación remota;
    ''' necesaria para poder pintarla en el Evento de Sesión RDP.
    ''' </summary>
    Public Property VersionApp() As String
        Get
            Return _versionApp
        End Get
        Set(ByVal value As String)
            _versionApp = value
        End Set
    End Property
    ''' <summary>
    ''' True, si existe conexión a la red brilenor; false, en caso contrario.
    ''' </summary>
    Public Property TieneConexionBrilenor() As Boolean
        Get
            ' The probe runs at most once per form. Later reads, including the one in
            ' rdpclient_OnDisconnected, reuse the cached result.
            If Not _blnTieneConexionBrilenor.HasValue Then
                _blnTieneConexionBrilenor = CompruebaConexionBrilenor(Me.PropiedadesRDP.IpServidor, Me.PropiedadesRDP.urlComprobacionVPN)
            End If
            Return _blnTieneConexionBrilenor.Value
        End Get
        Set(ByVal value As Boolean)
            _blnTieneConexionBrilenor = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True when the check URL answers or the server answers a ping. A check URL that
    ''' does not answer (an HTTP error, a timeout) leads to the ping; any other exception counts as
    ''' having no connection.
    ''' </summary>
    Private Function CompruebaConexionBrilenor(ByVal ipservidor As String, ByVal urlComprobacionVPN As String) As Boolean
        Try
            'comprobar la conexión brilenor mediante la llamada a un GET de una imagen
            'http://stackoverflow.com/questions/932988/check-if-an-image-exists-at-a-url-c-sharp
            Dim request As HttpWebRequest = WebRequest.Create(urlComprobacionVPN & "/ping.jpg")
            ' HEAD fetches only the headers, so the image body is never downloaded.
            request.Method = "HEAD"
            ' Timeout is in milliseconds. A one-second limit keeps the startup delay short when
            ' the network is unreachable.
            request.Timeout = 1000

            Dim statusCode As Integer = 0
            Try
                Using res As HttpWebResponse = request.GetResponse
                    statusCode = res.StatusCode
                End Using
            Catch ex As WebException
                ' Sin respuesta de la URL: statusCode 0, se prueba con ping.
            End Try
            ' Status codes 100 to 399 count as reachable.
            If statusCode >= 100 AndAlso statusCode < 400 Then
                Return True
            Else
                If My.Computer.Network.Ping(ipservidor) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub frmAplicacionRemota_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'Iniciar la aplicación remota.
        IniciaAplicacionRemota()
    End Sub
    Private Sub IniciaAplicacionRemota()
        ' Sent with the session-start event so the log shows which route was used.
        Dim blnSesionPorGateway As Boolean = False
        'asignar por defecto una configuración segura
        Try
            ' The default is a direct connection by IP. The gateway branch replaces it with the
            ' public server name.
            rdpclient.Server = Me.PropiedadesRDP.IpServidor
            'seguridad reforzada: peticiones de autenticación NLA
            rdpclient.AdvancedSettings2.EnableCredSspSupport = True
            ' AndAlso short-circuits, so the network probe runs here only when a public gateway
            ' exists and external access is allowed. Otherwise the ElseIf triggers it.
            If Me.PropiedadesRDP.GatewayPublico AndAlso _
                    Me.PropiedadesRDP.TienePermisoRedExterna AndAlso _
                    Not Me.TieneConexionBrilenor() Then
                blnSesionPorGateway = True
                'sesión remota a través de gateway de conexiones remotas.
                'conectarse al servidor con su nombre público.
                rdpclient.Server = Me.PropiedadesRDP.Servidor
                'poner a trabajar al gateway
                rdpclient.TransportSettings2.GatewayHostname = Me.PropiedadesRDP.Servidor
                rdpclient.TransportSettings2.GatewayCredsSource = 4
                rdpclient.TransportSettings2.GatewayProfileUsageMethod = 1
                rdpclient.TransportSettings2.GatewayUsageMethod = 1
                rdpclient.TransportSettings2.GatewayDomain = Me.PropiedadesRDP.Dominio
                rdpclient.TransportSettings2.GatewayUsername = Me.PropiedadesRDP.Usuario
                rdpclient.TransportSettings2.GatewayPassword = Me.PropiedadesRDP.Contrasena
            ElseIf Not Me.TieneConexionBrilenor AndAlso Not Me.PropiedadesRDP.TienePermisoRedExterna Then
                'el usuario no tiene permitido la conexión por gateway ni está conectado a la red brilenor,
                'mostrar el mensaje de error de configuración avanzada.
                Dim frm As New frmMensaje("sinpermisos", Me.PropiedadesRDP.Servidor, Me.PropiedadesRDP.SesionBOL)
                frm.ShowDialog()
                ' If the user continues, the direct connection to IpServidor is kept.
                If Not frm.Continuar Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            ' These credentials apply to both the direct route and the gateway route.
            rdpclient.UserName = Me.PropiedadesRDP.Usuario
            rdpclient.Domain = Me.PropiedadesRDP.Dominio
            'contraseña segura
            CType(rdpclient.GetOcx(), MSTSCLib.IMsTscNonScriptable).ClearTextPassword = Me.PropiedadesRDP.Contrasena
            'mecanismo de caché para agilizar la comunicación RDP
            If Me.PropiedadesRDP.BitmapCache Then
                rdpclient.AdvancedSettings7.BitmapPeristence = 1
                rdpclient.AdvancedSettings7.BitmapPersistence = 1
                rdpclient.AdvancedSettings7.CachePersistenceActive = 1
            Else
                rdpclient.AdvancedSettings7.BitmapPeristence = 0
                rdpclient.AdvancedSettings7.BitmapPersistence = 0
                rdpclient.AdvancedSettings7.CachePersistenceActive = 0
            End If
            'compresión de datos
            If Me.PropiedadesRDP.Compresion Then
                rdpclient.AdvancedSettings7.Compress = 1
            Else
                rdpclient.AdvancedSettings7.Compress = 0
            End If

            rdpclient.ColorDepth = Me.PropiedadesRDP.DefinicionColor
            rdpclient.AdvancedSettings7.SmoothScroll = 0
            ' Virtual channels must be created before Connect. Data on this channel arrives in
            ' rdpclient_OnChannelReceivedData.
            If Me.PropiedadesRDP.TieneBOLPrint Then
                'añadir canal virtual character device de impresión (que se empleará en la definición del drive de impresión)
                rdpclient.CreateVirtualChannels("BOLPR")
            End If
            ' A failure while setting bandwidth options is ignored so that the connection still
            ' goes ahead.
            Try
                'conexiones MultiWAN
                'autodetección en WAN
                If Me.PropiedadesRDP.TipoConexion = 0 Then
                    rdpclient.AdvancedSettings.BandwidthDetection = True
                    'problemas con la autodetección en WAN 2008
                Else
                    rdpclient.AdvancedSettings.BandwidthDetection = False
                    rdpclient.AdvancedSettings.NetworkConnectionType = Me.PropiedadesRDP.TipoConexion
                End If
            Catch ex As Exception
                'nada
            End Try

            rdpclient.AdvancedSettings7.SmartSizing = Me.PropiedadesRDP.AjusteInteligente
            rdpclient.AdvancedSettings7.RedirectDrives = Me.PropiedadesRDP.MostrarUnidadesLocales
            rdpclient.AdvancedSettings7.RedirectPrinters = Me.PropiedadesRDP.ImpresorasAutocreadas
            rdpclient.AdvancedSettings7.RedirectClipboard = True
            ' This enables RemoteApp mode. The program itself is started in rdpclient_OnConnected
            ' once the session is up.
            rdpclient.RemoteProgram2.RemoteProgramMode = True

            ' The control and the remote desktop are both sized to the working area of the primary
            ' screen.
            rdpclient.Width = My.Computer.Screen.WorkingArea.Width
            rdpclient.Height = My.Computer.Screen.WorkingArea.Height
            rdpclient.DesktopHeight = My.Computer.Screen.WorkingArea.Height
            rdpclient.DesktopWidth = My.Computer.Screen.WorkingArea.Width
            ' Connect returns before the session is established. This catch only sees setup
            ' errors, and later failures arrive in rdpclient_OnDisconnected.
            rdpclient.Connect()

            'Registrar el evento de Inicio de Sesión en bOLApp
            Dim objDetallesSesion As New obteNia.DetallesSesionRDP
            objDetallesSesion.NombreServidor = Me.PropiedadesRDP.Servidor
            objDetallesSesion.SesionPorGateway = blnSesionPorGateway
            Dim objevento As New obteNia.EventobOLApp
            objevento.Sesion = Me.PropiedadesRDP.SesionBOL

            objevento.Asunto = String.Format("Sesión RDP iniciada con bOLApp (3.5)")
            objevento.Texto = String.Format("Se ha iniciado sesión en el servidor {0} con la IP: {1}. Versión bOLApp: {2}", Me.PropiedadesRDP.Servidor, Me.PropiedadesRDP.IpServidor, Me.VersionApp)

            objevento.FechaEvento = Now
            objevento.ElementoRelacionado = Me.PropiedadesRDP.SesionBOL
            objevento.TipoEvento = "Información"
            ' The start event is logged once Connect has been requested, not once the connection
            ' is confirmed.
            obteNia.Utilidades.RegistrarEventoSesionRDP(Me.PropiedadesRDP.URLServicioWeb, objevento, objDetallesSesion)

        Catch ex As Exception
            'Registrar el evento de error al establecer la sesión remota
            Dim objevento As New obteNia.EventobOLApp
            objevento.Sesion = Me.PropiedadesRDP.SesionBOL

            objevento.Asunto = String.Format("Error al iniciar sesión remota con bOLApp (3.5)")
            objevento.Texto = String.Format("No se ha podido conectar con el servidor {0}. Versión bOLApp: {1}", Me.PropiedadesRDP.Servidor, Me.VersionApp)

            objevento.FechaEvento = Now
            objevento.ElementoRelacionado = Me.PropiedadesRDP.SesionBOL
            objevento.TipoEvento = "Error"
            obteNia.Utilidades.RegistrarEvento(Me.PropiedadesRDP.URLServicioWeb, objevento)
            Dim frmError As New frmMensaje("errorgeneral", Me.PropiedadesRDP.Servidor, Me.PropiedadesRDP.SesionBOL)
            frmError.ShowDialog()
            Me.Close()
        End Try
    End Sub
    Private Sub rdpclient_OnChannelReceivedData(ByVal sender As Object, ByVal e As AxMSTSCLib.IMsTscAxEvents_OnChannelReceivedDataEvent) Handles rdpclient.OnChannelReceivedData
        Try
            Dim impresion() As Byte
            ' Each channel message is expected as Base64. Invalid text throws and is logged below
            ' as a receive error.
            impresion = Convert.FromBase64String(e.data)
            Dim bOLPr As New bOLPrint.bOLPrint(impresion)
            bOLPr.PathAcrobat = _pathAcrobat
            'traspasar los datos de registro en BD para poder visualizarla en el entorno web.
            bOLPr.SesionBOL = Me.PropiedadesRDP.SesionBOL
            bOLPr.urlServicioWeb = Me.PropiedadesRDP.URLServicioWeb
            bOLPr.versionbOLApp = Me.VersionApp
            'lanzar un hilo para procesar la impresión de forma asíncrona
            Dim thread As New Thread(AddressOf bOLPr.RecibirImpresion)
            thread.Start()
        Catch ex As Exception
            'registrar en BD el error
            Dim objevento As New obteNia.EventobOLApp
            objevento.Sesion = Me.PropiedadesRDP.SesionBOL
            objevento.Asunto = String.Format("bOLPrint - Error al recibir datos")
            objevento.Texto = String.Format("{0}. Versión bOLApp: {1}", ex.StackTrace, Me.VersionApp)
            objevento.FechaEvento = Now
            objevento.ElementoRelacionado = Me.PropiedadesRDP.SesionBOL
            objevento.TipoEvento = "Error"
            obteNia.Utilidades.RegistrarEvento(Me.PropiedadesRDP.URLServicioWeb, objevento)
        End Try

    End Sub

    ''' <summary>
    ''' The working directory is the parent folder of the published path. A root path has no parent,
    ''' and then FullName throws.
    ''' </summary>
    Private Sub rdpclient_OnConnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdpclient.OnConnected
        'iniciar la aplicación remota
        rdpclient.RemoteProgram2.ServerStartProgram(Me.PropiedadesRDP.RutaAplicacionPublicada, "", System.IO.Directory.GetParent(Me.PropiedadesRDP.RutaAplicacionPublicada).FullName, False, "", False)
    End Sub

    Private Sub rdpclient_OnDisconnected(ByVal sender As Object, ByVal e As AxMSTSCLib.IMsTscAxEvents_OnDisconnectedEvent) Handles rdpclient.OnDisconnected
        'comprobar el código de error de la desconexión
        Dim reason As ExtendedDisconnectReasonCode = CType(sender, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).ExtendedDisconnectReason
        ' The listed reasons count as normal ends and close the form silently. Any other reason
        ' shows its code in the error form before closing.
        Select Case reason
            'no post_panic en caso de cierre normal de sesión
            Case ExtendedDisconnectReasonCode.exDiscReasonNoInfo, _
                ExtendedDisconnectReasonCode.exDiscReasonAPIInitiatedDisconnect, _
                ExtendedDisconnectReasonCode.exDiscReasonAPIInitiatedLogoff, _
                ExtendedDisconnectReasonCode.exDiscReasonReplacedByOtherConnection, _
                ExtendedDisconnectReasonCode.exDiscReasonRpcInitiatedDisconnectByUser, _
                ExtendedDisconnectReasonCode.exDiscReasonLogoffByUser
                Me.Close()
            Case Else
                Dim frm As New FrmMensajesError(CStr(reason), Me.PropiedadesRDP, Me.TieneConexionBrilenor, True)
                frm.ShowDialog()
                Me.Close()
        End Select
    End Sub

    Private Sub rdpclient_OnRemoteDesktopSizeChange(ByVal sender As Object, ByVal e As AxMSTSCLib.IMsTscAxEvents_OnRemoteDesktopSizeChangeEvent) Handles rdpclient.OnRemoteDesktopSizeChange
        'obviar
    End Sub

    ''' <summary>
    ''' Sleep blocks the UI thread for three seconds, so no other control events are handled during
    ''' the pause. The form is hidden rather than closed, which keeps the RDP session open.
    ''' </summary>
    Private Sub rdpclient_OnRemoteProgramResult(ByVal sender As Object, ByVal e As AxMSTSCLib.IMsTscAxEvents_OnRemoteProgramResultEvent) Handles rdpclient.OnRemoteProgramResult
        'cuando se mata el proceso que apunta la aplicación remota, se desconecta la sesión.. no permitirlo
        'wait SIEMPRE 3 segundos bOLPrint.FRecepcionImpresion
        System.Threading.Thread.Sleep(3000)
        'liberar la sesión RDP remota si se ha abierto en el cliente una ventana AccessDenied
        Me.Visible = False
    End Sub
End Class
