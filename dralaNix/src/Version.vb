''' <summary>
''' Holds one release description parsed from the version XML: title, version text, release-notes
''' address, an installer flag and a list of file URLs. ObtenerVersion fills it field by field, and
''' the form compares Version, shows NotasVersion and passes Archivos and EsInstalador to the
''' download form.
''' </summary>
Public Class Version

#Region " Campos "

    Private _titulo As String
    Private _instalador As Boolean
    Private _version As String
    Private _notasVersion As String
    ''' <summary>
    ''' Created with the object so the parser can call Add without assigning a list first. The
    ''' setter can still replace it.
    ''' </summary>
    Private _archivos As List(Of String) = New List(Of String)
#End Region

#Region " Propiedades "

    Public Property Titulo() As String
        Get
            Return _titulo
        End Get
        Set(ByVal value As String)
            _titulo = value
        End Set
    End Property

    Public Property EsInstalador() As Boolean
        Get
            Return _instalador
        End Get
        Set(ByVal value As Boolean)
            _instalador = value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property

    Public Property NotasVersion() As String
        Get
            Return _notasVersion
        End Get
        Set(ByVal value As String)
            _notasVersion = value
        End Set
    End Property

    Public Property Archivos() As List(Of String)
        Get
            Return _archivos
        End Get
        Set(ByVal value As List(Of String))
            _archivos = value
        End Set
    End Property

#End Region


End Class
