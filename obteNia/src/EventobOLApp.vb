''' <summary>
''' Evento de bOLApp que se registra en el servicio web.
''' </summary>
<Serializable()> _
Public Class EventobOLApp
    ''' <summary>
    ''' Copied unchanged into RegistroEvento.Sesion by Utilidades.Enviar, together with Asunto,
    ''' Texto, FechaEvento and ElementoRelacionado; none of them is checked or trimmed on the way.
    ''' </summary>
    Private _Sesion As String
    Public Property Sesion() As String
        Get
            Return _Sesion
        End Get
        Set(ByVal value As String)
            _Sesion = value
        End Set
    End Property
    Private _Asunto As String
    Public Property Asunto() As String
        Get
            Return _Asunto
        End Get
        Set(ByVal value As String)
            _Asunto = value
        End Set
    End Property
    Private _Texto As String
    Public Property Texto() As String
        Get
            Return _Texto
        End Get
        Set(ByVal value As String)
            _Texto = value
        End Set
    End Property
    ''' <summary>
    ''' If it is never set, it stays at Date's default of midnight, 1 January of year 1, and Enviar
    ''' sends that value as it is.
    ''' </summary>
    Private _FechaEvento As Date
    Public Property FechaEvento() As Date
        Get
            Return _FechaEvento
        End Get
        Set(ByVal value As Date)
            _FechaEvento = value
        End Set
    End Property
    Private _ElementoRelacionado As String
    Public Property ElementoRelacionado() As String
        Get
            Return _ElementoRelacionado
        End Get
        Set(ByVal value As String)
            _ElementoRelacionado = value
        End Set
    End Property
    ''' <summary>
    ''' Texto del tipo: "Información", "Aviso" o "Error".
    ''' </summary>
    Private _TipoEvento As String
    ''' <summary>
    ''' Enviar maps "Aviso" to TipoEvento.Aviso and "Error" to TipoEvento.ErrorPrograma; any other
    ''' text, including Nothing, is sent as TipoEvento.Info.
    ''' </summary>
    Public Property TipoEvento() As String
        Get
            Return _TipoEvento
        End Get
        Set(ByVal value As String)
            _TipoEvento = value
        End Set
    End Property
End Class
