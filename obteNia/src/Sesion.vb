''' <summary>
''' Holds the per-session connection data: credentials, the RDP server reached through the gateway,
''' an IP, gateway and external-network flags, an optional published application path and a VPN
''' check URL. Every property is a plain pass-through to its backing field with no validation, so
''' strings start as Nothing and flags as False until calling code fills them. The Serializable
''' attribute lets the whole object, private fields included, be serialized as one unit.
''' </summary>
<Serializable()> _
Public Class Sesion
    Private _Usuario As String
    Public Property Usuario() As String
        Get
            Return _Usuario
        End Get
        Set(ByVal value As String)
            _Usuario = value
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned exactly as set, with no transformation in either accessor, and it is
    ''' part of the serialized state along with every other field.
    ''' </summary>
    Private _Clave As String
    Public Property Clave() As String
        Get
            Return _Clave
        End Get
        Set(ByVal value As String)
            _Clave = value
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
    Private _Servidor As String
    ''' <summary>
    ''' Servidor RDP al que hay que conectarse pasado por el Gateway RDP
    ''' </summary>
    Public Property Servidor() As String
        Get
            Return _Servidor
        End Get
        Set(ByVal value As String)
            _Servidor = value
        End Set
    End Property
    Private _IP As String
    Public Property IP() As String
        Get
            Return _IP
        End Get
        Set(ByVal value As String)
            _IP = value
        End Set
    End Property
    Private _GatewayPublico As Boolean
    Public Property GatewayPublico() As Boolean
        Get
            Return _GatewayPublico
        End Get
        Set(ByVal value As Boolean)
            _GatewayPublico = value
        End Set
    End Property

    Private _PermisoRedesExternas As Boolean
    ''' <summary>
    ''' Fw-GATEWAY-REDES-EXTERNAS
    ''' </summary>
    Public Property PermisoRedesExternas() As Boolean
        Get
            Return _PermisoRedesExternas
        End Get
        Set(ByVal value As Boolean)
            _PermisoRedesExternas = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing here links this path to AplicacionPublicada; the two are set independently, so
    ''' callers decide whether an empty path is meaningful.
    ''' </summary>
    Private _RutaAplicacionPublicada As String
    Public Property RutaAplicacionPublicada() As String
        Get
            Return _RutaAplicacionPublicada
        End Get
        Set(ByVal value As String)
            _RutaAplicacionPublicada = value
        End Set
    End Property
    Private _AplicacionPublicada As Boolean
    Public Property AplicacionPublicada() As Boolean
        Get
            Return _AplicacionPublicada
        End Get
        Set(ByVal value As Boolean)
            _AplicacionPublicada = value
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
End Class
