''' <summary>
''' Parámetros con los que bOLApp abre la sesión RDP: los de la sesión y los de su configuración RDP.
''' </summary>
<Serializable()> _
Public Class ParametrosRDP
    ''' <summary>
    ''' Like every String field of the class, it is Nothing until set. No property here checks,
    ''' trims or links the value it is given.
    ''' </summary>
    Private _IpServidor As String
    Public Property IpServidor() As String
        Get
            Return _IpServidor
        End Get
        Set(ByVal value As String)
            _IpServidor = value
        End Set
    End Property
    Private _Servidor As String
    Public Property Servidor() As String
        Get
            Return _Servidor
        End Get
        Set(ByVal value As String)
            _Servidor = value
        End Set
    End Property
    Private _Usuario As String
    Public Property Usuario() As String
        Get
            Return _Usuario
        End Get
        Set(ByVal value As String)
            _Usuario = value
        End Set
    End Property
    Private _Dominio As String
    Public Property Dominio() As String
        Get
            Return _Dominio
        End Get
        Set(ByVal value As String)
            _Dominio = value
        End Set
    End Property
    ''' <summary>
    ''' Contraseña ya desencriptada.
    ''' </summary>
    Private _Contrasena As String
    ''' <summary>
    ''' The value is held in memory as plain text. Because the class is marked Serializable, a
    ''' binary serialization of the object writes this field along with all the other private
    ''' fields.
    ''' </summary>
    Public Property Contrasena() As String
        Get
            Return _Contrasena
        End Get
        Set(ByVal value As String)
            _Contrasena = value
        End Set
    End Property
    Private _SesionBOL As String
    Public Property SesionBOL() As String
        Get
            Return _SesionBOL
        End Get
        Set(ByVal value As String)
            _SesionBOL = value
        End Set
    End Property
    ''' <summary>
    ''' Utilidades' registration functions build a BasicHttpBinding endpoint from the url they are
    ''' given. A value passed to them must therefore be an absolute http address. With a malformed
    ''' address or an https one, the exception is caught in Enviar, and the call returns False
    ''' instead of registering the event.
    ''' </summary>
    Private _URLServicioWeb As String
    Public Property URLServicioWeb() As String
        Get
            Return _URLServicioWeb
        End Get
        Set(ByVal value As String)
            _URLServicioWeb = value
        End Set
    End Property
    Private _urlComprobacionVPN As String
    Public Property urlComprobacionVPN() As String
        Get
            Return _urlComprobacionVPN
        End Get
        Set(ByVal value As String)
            _urlComprobacionVPN = value
        End Set
    End Property
    ''' <summary>
    ''' Every Boolean of the class starts as False, so each of these options reads as off until it
    ''' is set.
    ''' </summary>
    Private _GatewayPublico As Boolean
    Public Property GatewayPublico() As Boolean
        Get
            Return _GatewayPublico
        End Get
        Set(ByVal value As Boolean)
            _GatewayPublico = value
        End Set
    End Property
    Private _TienePermisoRedExterna As Boolean
    Public Property TienePermisoRedExterna() As Boolean
        Get
            Return _TienePermisoRedExterna
        End Get
        Set(ByVal value As Boolean)
            _TienePermisoRedExterna = value
        End Set
    End Property
    Private _RutaAplicacionPublicada As String
    Public Property RutaAplicacionPublicada() As String
        Get
            Return _RutaAplicacionPublicada
        End Get
        Set(ByVal value As String)
            _RutaAplicacionPublicada = value
        End Set
    End Property
    Private _AnchoPantalla As Integer
    Public Property AnchoPantalla() As Integer
        Get
            Return _AnchoPantalla
        End Get
        Set(ByVal value As Integer)
            _AnchoPantalla = value
        End Set
    End Property
    ''' <summary>
    ''' 0 deja el tamaño por defecto del control.
    ''' </summary>
    Private _AltoPantalla As Integer
    ''' <summary>
    ''' Integer fields start at 0, so an instance whose height is never set has the 0 that the
    ''' summary above ties to the control's default size.
    ''' </summary>
    Public Property AltoPantalla() As Integer
        Get
            Return _AltoPantalla
        End Get
        Set(ByVal value As Integer)
            _AltoPantalla = value
        End Set
    End Property
    Private _PantallaCompleta As Boolean
    Public Property PantallaCompleta() As Boolean
        Get
            Return _PantallaCompleta
        End Get
        Set(ByVal value As Boolean)
            _PantallaCompleta = value
        End Set
    End Property
    Private _MultiMonitor As Boolean
    Public Property MultiMonitor() As Boolean
        Get
            Return _MultiMonitor
        End Get
        Set(ByVal value As Boolean)
            _MultiMonitor = value
        End Set
    End Property
    Private _MostrarUnidadesLocales As Boolean
    Public Property MostrarUnidadesLocales() As Boolean
        Get
            Return _MostrarUnidadesLocales
        End Get
        Set(ByVal value As Boolean)
            _MostrarUnidadesLocales = value
        End Set
    End Property
    Private _AjusteInteligente As Boolean
    Public Property AjusteInteligente() As Boolean
        Get
            Return _AjusteInteligente
        End Get
        Set(ByVal value As Boolean)
            _AjusteInteligente = value
        End Set
    End Property
    Private _ImpresorasAutocreadas As Boolean
    Public Property ImpresorasAutocreadas() As Boolean
        Get
            Return _ImpresorasAutocreadas
        End Get
        Set(ByVal value As Boolean)
            _ImpresorasAutocreadas = value
        End Set
    End Property
    Private _TieneBOLPrint As Boolean
    Public Property TieneBOLPrint() As Boolean
        Get
            Return _TieneBOLPrint
        End Get
        Set(ByVal value As Boolean)
            _TieneBOLPrint = value
        End Set
    End Property
    ''' <summary>
    ''' In VB, Int32 is the same type as Integer, so this holds a plain 32-bit number that starts at
    ''' 0 and has no range check here.
    ''' </summary>
    Private _DefinicionColor As Int32
    Public Property DefinicionColor() As Int32
        Get
            Return _DefinicionColor
        End Get
        Set(ByVal value As Int32)
            _DefinicionColor = value
        End Set
    End Property
    Private _Compresion As Boolean
    Public Property Compresion() As Boolean
        Get
            Return _Compresion
        End Get
        Set(ByVal value As Boolean)
            _Compresion = value
        End Set
    End Property
    Private _BitmapCache As Boolean
    Public Property BitmapCache() As Boolean
        Get
            Return _BitmapCache
        End Get
        Set(ByVal value As Boolean)
            _BitmapCache = value
        End Set
    End Property
    ''' <summary>
    ''' An Integer with no validation in this class, and 0 until it is set.
    ''' </summary>
    Private _TipoConexion As Integer
    Public Property TipoConexion() As Integer
        Get
            Return _TipoConexion
        End Get
        Set(ByVal value As Integer)
            _TipoConexion = value
        End Set
    End Property
    ''' <summary>
    ''' True hasta el primer reintento tras una desconexión 260 o 1288.
    ''' </summary>
    Private _PrimeraConexion As Boolean
    ''' <summary>
    ''' A new instance holds False, so the summary's rule holds only after whoever creates the
    ''' object has set this to True; nothing in this class changes it afterwards.
    ''' </summary>
    Public Property PrimeraConexion() As Boolean
        Get
            Return _PrimeraConexion
        End Get
        Set(ByVal value As Boolean)
            _PrimeraConexion = value
        End Set
    End Property
End Class
