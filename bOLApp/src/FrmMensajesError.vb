''' <summary>
''' Builds and shows a Spanish error dialog for a failed remote desktop connection, then reports the
''' failure as an event to a web service. The constructor only stores the error code, the connection
''' parameters, the connectivity flag and the published-application flag; all text is produced
''' later, when the form loads. On Load, MostrarTextoDetalladoError appends a connectivity warning
''' when there is no connection to Brilenor. It then picks a description, cause and suggested fix
''' for the code and copies them into the four labels. Load then sends the resulting description and
''' code, plus VersionApp, to obteNia.Utilidades.RegistrarEvento, and any exception there is
''' swallowed so the dialog still appears.
''' </summary>
Public Class FrmMensajesError
    Private _codigoError As String = String.Empty
    Private _descripcionError As String = String.Empty
    Private _causaError As New Text.StringBuilder()
    Private _posibleSolucionError As New Text.StringBuilder()
    Private _blnAppPublicada As Boolean = False
    Private _parametrosRDP As ParametrosRDP = Nothing
    Private _blnTieneConexionBrilenor As Boolean
    Private _versionApp As String

    ''' <summary>
    ''' Read only by the Load handler when it builds the event text, so the caller must set it
    ''' before the form is shown; if it is left unset, the &amp; concatenation treats Nothing as an
    ''' empty string and the text simply ends after "(4): ".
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
    ''' Only stores its arguments, so no text is built and parametrosRDP is not touched here.
    ''' parametrosRDP must not be Nothing: Load reads it unconditionally, and the text builder reads
    ''' it when there is no connection or the application is not published. A Nothing value raises
    ''' an exception that Load's Catch swallows, leaving the labels with their designer text and
    ''' sending no event.
    ''' </summary>
    Public Sub New(ByVal codigoError As String, ByVal parametrosRDP As ParametrosRDP, _
                   ByVal blnTieneConexionBrilenor As Boolean, _
                   ByVal blnAppPublicada As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._codigoError = codigoError
        ' Resets the texts for this instance. MostrarTextoDetalladoError only assigns the
        ' description and appends to the two builders, so whatever is here at Load time ends up in
        ' front of the generated lines.
        Me._descripcionError = String.Empty
        Me._causaError = New Text.StringBuilder()
        Me._posibleSolucionError = New Text.StringBuilder()
        Me._parametrosRDP = parametrosRDP
        Me._blnAppPublicada = blnAppPublicada
        _blnTieneConexionBrilenor = blnTieneConexionBrilenor
    End Sub

    ''' <summary>
    ''' Fills the four labels in three stages: an optional connectivity line, then one
    ''' description/cause/solution set chosen by the code, then the label assignments. Causes and
    ''' solutions are appended rather than assigned, so when there is no connection the cause label
    ''' holds two lines: the connectivity line first and the code-specific line second. Calling it
    ''' twice on one instance would append every line again.
    ''' </summary>
    Private Sub MostrarTextoDetalladoError()

        ' The connectivity message depends on whether the user may connect from outside the usual
        ' network. Holders of that permission are only told to check the VPN/Netextender. Others
        ' are also told that an administrator must grant that permission.
        If (Not _blnTieneConexionBrilenor) Then
            If (_parametrosRDP.TienePermisoRedExterna) Then
                Me._causaError.AppendLine("Actualmente no tiene conexión con Brilenor.")
                Me._posibleSolucionError.AppendLine("Debe asegurarse que tiene la VPN/Netextender correctamente configurada y activa.")
            Else
                Me._causaError.AppendLine("Actualmente no tiene conexión con Brilenor y no tiene permiso para conectarse desde fuera de su red habitual. ")
                Me._posibleSolucionError.AppendLine("Debe asegurarse que tiene la VPN correctamente configurada y activa. El administrador de su organización le debe dar los permisos suficientes para conectarse fuera de su red habitual. ")
            End If
        End If

        ' The two branches read the code differently. For a published application it is compared
        ' against the MSTSCLib.ExtendedDisconnectReasonCode values. Otherwise it is matched
        ' against fixed numeric strings, and the server name from the parameters is put into
        ' several descriptions.
        If _blnAppPublicada Then
            ' _codigoError is a String while each Case is an enum value, so the comparison
            ' converts the text to a number for every Case. The text must therefore hold the
            ' numeric value of the reason, not its name.
            Select Case _codigoError
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerInsufficientPrivileges
                    ' Each matched case replaces the numeric code with the enum member name. The
                    ' code label and the logged event then show that name instead of the number
                    ' that was passed in.
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerInsufficientPrivileges.ToString()
                    Me._descripcionError = "No tiene privilegios suficientes para abrir la aplicación remota."
                    Me._causaError.AppendLine("El usuario es incorrecto o no está correctamente configurado para abrir la aplicación publicada.")
                    Me._posibleSolucionError.AppendLine("Póngase en contacto con el administrador de su organización.")
                ' The licensing cases from here through exDiscReasonLicenseNoLicenseServer differ
                ' only in their description. They share the local-licence cause and the "restart
                ' the computer" advice. exDiscReasonLicenseNoRemoteConnections uses a generic
                ' licence cause instead.
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseCantFinishProtocol
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseCantFinishProtocol.ToString()
                    Me._descripcionError = "Problemas de red ocurrieron durante el protocolo de licencia."
                    Me._causaError.AppendLine("Cortes en la red del ordenador")
                    Me._posibleSolucionError.AppendLine("Compruebe que tiene conexión a internet, de seguir el error, reinicie el PC. Póngase en contacto con su administrador si el error continua.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseCantUpgradeLicense
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseCantUpgradeLicense.ToString()
                    Me._descripcionError = "La licencia de acceso de cliente del ordenador local no se pudo actualizar ni renovar."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseClientEndedProtocol
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseClientEndedProtocol.ToString()
                    Me._descripcionError = "El cliente terminó el protocolo de licencia prematuramente."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseCreatingLicStoreAccDenied
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseCreatingLicStoreAccDenied.ToString()
                    Me._descripcionError = "Un error de acceso denegado se recibió al crear una clave de registro para el almacén de licencias."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseErrClientEncryption
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseErrClientEncryption.ToString()
                    Me._descripcionError = "Un mensaje de licencia se cifró incorrectamente."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseErrClientLicense
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseErrClientLicense.ToString()
                    Me._descripcionError = "Error de licencia de cliente."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseErrClientMsg
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseErrClientMsg.ToString()
                    Me._descripcionError = "El equipo remoto recibió un mensaje de licencia que no era válido."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseHwidDoesntMatchLicense
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseHwidDoesntMatchLicense.ToString()
                    Me._descripcionError = "El ID de hardware no coincide con el designado en la licencia de software."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseInternal
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseInternal.ToString()
                    Me._descripcionError = "Error de licencia interno."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseNoLicense
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseNoLicense.ToString()
                    Me._descripcionError = "No estaba disponible ninguna licencia de software válida."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseNoLicenseServer
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseNoLicenseServer.ToString()
                    Me._descripcionError = "No había ningún servidor de licencias disponible."
                    Me._causaError.AppendLine("Error con la licencia del ordenador local")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseNoRemoteConnections
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonLicenseNoRemoteConnections.ToString()
                    Me._descripcionError = "El equipo remoto no tiene licencia para aceptar conexiones remotas."
                    Me._causaError.AppendLine("Error de licencia")
                    Me._posibleSolucionError.AppendLine("Reinicie el ordenador y si el problema persiste, póngase en contacto con su administrador.")
                ' From this case on, every suggested fix tells the user to restart the browser
                ' rather than the computer.
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonNoInfo
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonNoInfo.ToString()
                    Me._descripcionError = "No hay información adicional disponible."
                    Me._causaError.AppendLine("Error sin información adicional")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonOutOfMemory
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonOutOfMemory.ToString()
                    Me._descripcionError = "No hay memoria disponible."
                    Me._causaError.AppendLine("Problema en el servidor destino")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonProtocolRangeEnd
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonProtocolRangeEnd.ToString()
                    Me._descripcionError = "Fin del intervalo de errores de protocolo interno."
                    Me._causaError.AppendLine("Error de protocolo")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonProtocolRangeStart
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonProtocolRangeStart.ToString()
                    Me._descripcionError = "Comenzando el rango de errores de protocolo interno. Compruebe el registro de sucesos del servidor para obtener detalles adicionales."
                    Me._causaError.AppendLine("Error de protocolo")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonRdpEncInvalidCredentials
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonRdpEncInvalidCredentials.ToString()
                    Me._descripcionError = "Se encontraron credenciales no válidas."
                    Me._causaError.AppendLine("Error de autentificación con el usuario")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y asegúrese que el usuario es el correcto, si el problema persiste, póngase en contacto con su administrador.")
                ' The only cause here that explains a replaced session: the published-application
                ' session was opened from another computer.
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonReplacedByOtherConnection
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonReplacedByOtherConnection.ToString()
                    Me._descripcionError = "La conexión del cliente se reemplazó por otra conexión."
                    Me._causaError.AppendLine("Desde otro ordenador se ha accedido a su sesión de la aplicación publicada")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerDeniedConnection
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerDeniedConnection.ToString()
                    Me._descripcionError = "El servidor denegó la conexión."
                    Me._causaError.AppendLine("Error en el servidor de la aplicación publicada")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerDeniedConnectionFips
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerDeniedConnectionFips.ToString()
                    Me._descripcionError = "El servidor denegó la conexión por razones de seguridad."
                    Me._causaError.AppendLine("Por razones de seguridad no se ha permitido la conexión a la aplicación publicada")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerFreshCredsRequired
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerFreshCredsRequired.ToString()
                    Me._descripcionError = "Se requieren nuevas credenciales."
                    Me._causaError.AppendLine("El usuario no es válido para iniciar la aplicación publicada.")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerIdleTimeout
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerIdleTimeout.ToString()
                    Me._descripcionError = "El servidor ha desconectado el cliente porque el cliente ha estado inactivo durante un período de tiempo más largo que el período de tiempo de espera designado."
                    Me._causaError.AppendLine("Inactividad del usuario")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                Case MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerLogonTimeout
                    Me._codigoError = MSTSCLib.ExtendedDisconnectReasonCode.exDiscReasonServerLogonTimeout.ToString()
                    Me._descripcionError = "El servidor ha desconectado el cliente porque el cliente ha excedido el período designado para la conexión"
                    Me._causaError.AppendLine("Inactividad del usuario")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si el problema persiste, póngase en contacto con su administrador.")
                ' An unmatched code keeps its original numeric text in _codigoError. The code
                ' label and the event therefore show the raw number, while the description falls
                ' back to the generic "Error general" text.
                Case Else
                    Me._descripcionError = "Error general. Consulte con su administrador."
                    Me._causaError.AppendLine("Error sin información adicional")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si fuera necesara necesario el ordenador, si el problema persiste, póngase en contacto con su administrador.")

            End Select
        Else
            ' These cases compare strings exactly, so the code must be plain digits. For example,
            ' "260" matches, while " 260" or "0260" fall through to Case Else and get the generic
            ' message. In this branch the code text is never rewritten, so the label shows exactly
            ' what the caller passed.
            Select Case _codigoError
                Case "260"
                    Me._descripcionError = String.Format("No se encuentra el nombre de servidor {0}. Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("Error al conectar al servidor remoto")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador, si el problema persiste, póngase en contacto con su administrador.")
                ' "260", "1288" and "520" produce identical description, cause and solution texts;
                ' only the Case value differs.
                Case "1288"
                    Me._descripcionError = String.Format("No se encuentra el nombre de servidor {0}. Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("Error al conectar al servidor remoto")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador, si el problema persiste, póngase en contacto con su administrador.")
                Case "2308"
                    Me._descripcionError = String.Format("Existe un problema con el servidor {0} (Socket cerrado). Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("Error al conectar al servidor remoto")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador, si el problema persiste, póngase en contacto con su administrador.")
                Case "520"
                    Me._descripcionError = String.Format("No se encuentra el nombre de servidor {0}. Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("Error al conectar al servidor remoto")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador, si el problema persiste, póngase en contacto con su administrador.")
                ' The only non-published case that talks about the inactivity time limit. Its
                ' description does not include the server name.
                Case "264"
                    Me._descripcionError = "Sesión cerrada por tiempo de espera superado. Consulte con su administrador."
                    Me._causaError.AppendLine("La sesión ha sido cerrada por el sistema por haber llegado al límite de tiempo por inactividad")
                    Me._posibleSolucionError.AppendLine("Al llegar al límite por tiempo de inactividad, se cierra la sesión automáticamente. Póngase en contacto con su administrador si cree que el tiempo de inactividad es demasiado bajo.")
                ' "262" and "518" share the same texts and tell the user to reconnect to bOL to
                ' recover the session, rather than restart the browser.
                Case "262"
                    Me._descripcionError = String.Format("Se ha desconectado por problemas de rendimiento del servidor {0}. Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("Ha sido desconectado por problemas de rendimiento del servidor.")
                    Me._posibleSolucionError.AppendLine("Vuelva a conectarse al bOL para recuperar su sesión. Póngase en contacto con su administrador si el problema es recurrente.")
                Case "518"
                    Me._descripcionError = String.Format("Se ha desconectado por problemas de rendimiento del servidor {0}. Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("Ha sido desconectado por problemas de rendimiento del servidor.")
                    Me._posibleSolucionError.AppendLine("Vuelva a conectarse al bOL para recuperar su sesión. Póngase en contacto con su administrador si el problema es recurrente.")
                Case "516"
                    Me._descripcionError = String.Format("No se encuentra el nombre/IP de servidor {0}. Consulte con su administrador.", _parametrosRDP.Servidor)
                    Me._causaError.AppendLine("No ha sido posible conectar con el servidor.")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador, si el problema persiste, póngase en contacto con su administrador.")
                ' "2823", "2825" and "50331656" build descriptions without the server name, so
                ' _parametrosRDP.Servidor is not read for them.
                Case "2823"
                    Me._descripcionError = "Su cuenta está deshabilitada. Consulte con su administrador."
                    Me._causaError.AppendLine("Su cuenta está deshabilitada")
                    Me._posibleSolucionError.AppendLine("Póngase en contacto con su administrador para habilitar de nuevo la cuenta.")
                Case "2825"
                    Me._descripcionError = "El servidor no está configurado para permitir conexiones de terceros"
                    Me._causaError.AppendLine("El servidor no permite conexiones de terceros")
                    Me._posibleSolucionError.AppendLine("Póngase en contacto con su administrador para configurar el servidores.")
                Case "50331656"
                    Me._descripcionError = "Existe un problema con la conexión a Brilenor OnLine"
                    Me._causaError.AppendLine("No ha podido conectarse al servidor")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador, si el proPóngase en contacto con su administrador para habilitar de nuevo la cuenta.")
                ' Same generic fallback texts as the published branch's Case Else, so an unknown
                ' code reads the same either way.
                Case Else
                    Me._descripcionError = "Error general. Consulte con su administrador."
                    Me._causaError.AppendLine("Error sin información adicional")
                    Me._posibleSolucionError.AppendLine("Reinicie el navegador y si fuera necesara necesario el ordenador, si el problema persiste, póngase en contacto con su administrador.")

            End Select
        End If

        ' AppendLine leaves a trailing line break, so the cause and solution labels each end with
        ' an empty line. The code and description labels get plain strings.
        Me.lblCodigoError.Text = Me._codigoError
        Me.lblDescripcionError.Text = Me._descripcionError
        Me.lblCausa.Text = Me._causaError.ToString()
        Me.lblPosibleSolucion.Text = Me._posibleSolucionError.ToString()

    End Sub

    ''' <summary>
    ''' Runs once per instance when the form is first shown. The dialog text is built first, so the
    ''' logged event carries the final description and code; in the published case that code is the
    ''' enum name. For example, a non-published "2823" logs "Su cuenta está deshabilitada. Consulte
    ''' con su administrador. Error: 2823. Versión bOLApp (4): " followed by VersionApp.
    ''' </summary>
    Private Sub FrmMensajesError_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Any exception from building the text, reading the parameters or calling the web service
        ' is caught and dropped. The dialog still opens, but the labels may be partly filled and
        ' no event is recorded.
        Try
            MostrarTextoDetalladoError()
            Dim oEventoColector As New obteNia.EventobOLApp()
            ' The session taken from the connection parameters goes into both Sesion and
            ' ElementoRelacionado, which ties the event to the session that was disconnected.
            oEventoColector.Sesion = _parametrosRDP.SesionBOL
            oEventoColector.Asunto = String.Format("Desconexión inesperada")
            oEventoColector.Texto = Me._descripcionError & " Error: " & Me._codigoError & ". Versión bOLApp (4): " & VersionApp
            ' Now() gives local time, so the event timestamp follows the client machine's clock
            ' and time zone.
            oEventoColector.FechaEvento = Now()
            oEventoColector.ElementoRelacionado = _parametrosRDP.SesionBOL
            oEventoColector.TipoEvento = "Error"
            ' The event is sent to the web service URL held in the connection parameters. It runs
            ' on the UI thread during Load, so the dialog appears only after this call returns or
            ' fails.
            obteNia.Utilidades.RegistrarEvento(_parametrosRDP.URLServicioWeb, oEventoColector)

        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Closing a modal form keeps the instance and its texts. Load does not run again if the same
        ' instance is shown later, so the messages are not appended twice. Disposal is left to
        ' whoever created the form.
        Me.Close()
    End Sub

End Class
