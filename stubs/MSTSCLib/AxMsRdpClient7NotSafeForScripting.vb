' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
' It connects to nothing. Connect writes what it would connect to on standard output, and what a
' remote server would send comes from the text file named by the environment variable RDP_EVENTOS,
' one event a line, raised in order on the message loop about a second apart after connecting:
'   datos <channel> <text>                          OnChannelReceivedData (channels made by CreateVirtualChannels)
'   desconexion <discReason> [<extended reason>]     ExtendedDisconnectReason, Connected = 0, OnDisconnected
'   salirpantallacompleta                           OnRequestLeaveFullScreen
'   minimizar                                       OnRequestContainerMinimize
Imports System.ComponentModel
Imports System.IO

Namespace AxMSTSCLib
    Public Class AxMsRdpClient7NotSafeForScripting
        Inherits Control
        Implements ISupportInitialize

        Public Event OnConnected As EventHandler
        Public Event OnDisconnected(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnDisconnectedEvent)
        Public Event OnChannelReceivedData(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnChannelReceivedDataEvent)
        Public Event OnRequestLeaveFullScreen As EventHandler
        Public Event OnRequestContainerMinimize As EventHandler
        Public Event OnRemoteDesktopSizeChange(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnRemoteDesktopSizeChangeEvent)
        Public Event OnRemoteProgramResult(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnRemoteProgramResultEvent)

        Private ReadOnly _ajustesAvanzados As New MSTSCLib.AjustesAvanzados
        Private ReadOnly _ajustesTransporte As New MSTSCLib.AjustesTransporte
        Private ReadOnly _ajustesSeguros As New MSTSCLib.AjustesSeguros
        Private ReadOnly _ocx As New MSTSCLib.ClienteNoScriptable
        Private ReadOnly _programaRemoto As MSTSCLib.ProgramaRemoto
        Private ReadOnly _canales As New List(Of String)
        Private ReadOnly _eventos As New Queue(Of String)
        Private WithEvents _reloj As New Timer With {.Interval = 1000}
        Private _server As String
        Private _userName As String
        Private _domain As String

        Public Sub New()
            _programaRemoto = New MSTSCLib.ProgramaRemoto(Me)
        End Sub

        Public Property OcxState As AxHost.State
        Public Property DesktopWidth As Integer
        Public Property DesktopHeight As Integer
        Public Property ColorDepth As Integer
        Public Property FullScreenTitle As String
        Public Property FullScreen As Boolean
        Public Property Connected As Short
        Public Property ExtendedDisconnectReason As MSTSCLib.ExtendedDisconnectReasonCode

        Public Property Server As String
            Get
                Return _server
            End Get
            Set(ByVal value As String)
                ComprobarVentana()
                _server = value
            End Set
        End Property

        Public Property UserName As String
            Get
                Return _userName
            End Get
            Set(ByVal value As String)
                ComprobarVentana()
                _userName = value
            End Set
        End Property

        Public Property Domain As String
            Get
                Return _domain
            End Get
            Set(ByVal value As String)
                ComprobarVentana()
                _domain = value
            End Set
        End Property

        Public ReadOnly Property AdvancedSettings As MSTSCLib.AjustesAvanzados
            Get
                Return _ajustesAvanzados
            End Get
        End Property

        Public ReadOnly Property AdvancedSettings2 As MSTSCLib.AjustesAvanzados
            Get
                Return _ajustesAvanzados
            End Get
        End Property

        Public ReadOnly Property AdvancedSettings7 As MSTSCLib.AjustesAvanzados
            Get
                Return _ajustesAvanzados
            End Get
        End Property

        Public ReadOnly Property TransportSettings2 As MSTSCLib.AjustesTransporte
            Get
                Return _ajustesTransporte
            End Get
        End Property

        Public ReadOnly Property SecuredSettings2 As MSTSCLib.AjustesSeguros
            Get
                Return _ajustesSeguros
            End Get
        End Property

        Public ReadOnly Property RemoteProgram2 As MSTSCLib.ProgramaRemoto
            Get
                Return _programaRemoto
            End Get
        End Property

        Public Function GetOcx() As Object
            ComprobarVentana()
            Return _ocx
        End Function

        ''' <summary>
        ''' In this stub, the names can be added at any time and are kept as given, including
        ''' repeats. The real control accepts this call only before Connect.
        ''' </summary>
        Public Sub CreateVirtualChannels(ByVal newVal As String)
            ComprobarVentana()
            _canales.AddRange(newVal.Split(","c))
        End Sub

        Public Sub Connect()
            ComprobarVentana()
            ' Connected goes straight to 1 in this stub. The real control reports 2 while the
            ' connection is still being made and 1 once it is established.
            Connected = 1
            Console.WriteLine("RDP conectar: servidor={0} gateway={1} usuario={2}\{3}", Server, _ajustesTransporte.GatewayHostname, Domain, UserName)
            _eventos.Clear()
            Dim fichero As String = Environment.GetEnvironmentVariable("RDP_EVENTOS")
            If Not String.IsNullOrEmpty(fichero) AndAlso File.Exists(fichero) Then
                For Each linea As String In File.ReadAllLines(fichero)
                    If linea.Trim() <> String.Empty Then _eventos.Enqueue(linea.Trim())
                Next
            End If
            BeginInvoke(New MethodInvoker(AddressOf Conectado))
        End Sub

        Private Sub Conectado()
            RaiseEvent OnConnected(Me, EventArgs.Empty)
            _reloj.Start()
        End Sub

        Friend Sub ResultadoProgramaRemoto()
            BeginInvoke(New MethodInvoker(Sub() RaiseEvent OnRemoteProgramResult(Me, New IMsTscAxEvents_OnRemoteProgramResultEvent())))
        End Sub

        ''' <summary>
        ''' Raises the next event of the file; a disconnection drops the ones after it.
        ''' </summary>
        Private Sub _reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _reloj.Tick
            If _eventos.Count = 0 OrElse IsDisposed Then
                _reloj.Stop()
                Return
            End If
            Dim partes() As String = _eventos.Dequeue().Split(New Char() {" "c}, 3)
            Select Case partes(0)
                Case "datos"
                    If _canales.Contains(partes(1)) Then
                        RaiseEvent OnChannelReceivedData(Me, New IMsTscAxEvents_OnChannelReceivedDataEvent(If(partes.Length > 2, partes(2), String.Empty)))
                    End If
                Case "desconexion"
                    _reloj.Stop()
                    _eventos.Clear()
                    ExtendedDisconnectReason = CType(If(partes.Length > 2, CInt(partes(2)), 0), MSTSCLib.ExtendedDisconnectReasonCode)
                    Connected = 0
                    RaiseEvent OnDisconnected(Me, New IMsTscAxEvents_OnDisconnectedEvent(CInt(partes(1))))
                Case "salirpantallacompleta"
                    RaiseEvent OnRequestLeaveFullScreen(Me, EventArgs.Empty)
                Case "minimizar"
                    RaiseEvent OnRequestContainerMinimize(Me, EventArgs.Empty)
            End Select
        End Sub

        ''' <summary>
        ''' The real control fails once its window is gone; so does this one.
        ''' </summary>
        Private Sub ComprobarVentana()
            If IsDisposed Then Throw New ObjectDisposedException(Name)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _reloj.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
