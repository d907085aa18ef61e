''' <summary>
''' Clase con informaciones de configuracion general de aplicaciones publicadas y RDP
''' </summary>
<Serializable()> _
Public Class ConfiguracionRDP
    ''' <summary>
    ''' Because the class is Serializable, runtime serialization stores this private backing field
    ''' by name, so renaming any of these fields can stop previously serialized instances from
    ''' loading.
    ''' </summary>
    Private _PantallaCompleta As Boolean
    Public Property PantallaCompleta() As Boolean
        Get
            Return _PantallaCompleta
        End Get
        Set(ByVal value As Boolean)
            _PantallaCompleta = value
        End Set
    End Property
    Private _Multimonitor As Boolean
    Public Property Multimonitor() As Boolean
        Get
            Return _Multimonitor
        End Get
        Set(ByVal value As Boolean)
            _Multimonitor = value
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
    ''' <summary>
    ''' Kept as free text: the setter does no parsing or validation, so any string, including
    ''' Nothing (the default), passes through unchanged to whatever reads it.
    ''' </summary>
    Private _TamanoPantalla As String
    Public Property TamanoPantalla() As String
        Get
            Return _TamanoPantalla
        End Get
        Set(ByVal value As String)
            _TamanoPantalla = value
        End Set
    End Property
    Private _TienebOLPrint As Boolean
    Public Property TienebOLPrint() As Boolean
        Get
            Return _TienebOLPrint
        End Get
        Set(ByVal value As Boolean)
            _TienebOLPrint = value
        End Set
    End Property
    ''' <summary>
    ''' Starts False like every Boolean here, and nothing in this class sets it, so it changes only
    ''' when calling code assigns it.
    ''' </summary>
    Private _ImpresorasCreadas As Boolean
    Public Property ImpresorasCreadas() As Boolean
        Get
            Return _ImpresorasCreadas
        End Get
        Set(ByVal value As Boolean)
            _ImpresorasCreadas = value
        End Set
    End Property
    ''' <summary>
    ''' An Int32 with no range check; a new instance holds 0 until assigned, and any negative or
    ''' large value is accepted as is.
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
    ''' An unassigned instance has 0 here, the default for Integer, which the summary below maps to
    ''' connection by IP rather than the -1 direct-server case; values outside -1 to 2 are stored
    ''' without complaint.
    ''' </summary>
    Private _TipoConexion As Integer
    ''' <summary>
    ''' -1: Conexion directa a servidor
    ''' 0: Conexion por IP
    ''' 1: Conexion por WS
    ''' 2: Conexion por unity
    ''' </summary>
    Public Property TipoConexion() As Integer
        Get
            Return _TipoConexion
        End Get
        Set(ByVal value As Integer)
            _TipoConexion = value
        End Set
    End Property
End Class
