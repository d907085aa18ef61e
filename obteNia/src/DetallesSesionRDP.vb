''' <summary>
''' Datos de la sesión RDP que acompañan al evento de inicio de sesión.
''' </summary>
<Serializable()> _
Public Class DetallesSesionRDP
    Private _NombreServidor As String
    Public Property NombreServidor() As String
        Get
            Return _NombreServidor
        End Get
        Set(ByVal value As String)
            _NombreServidor = value
        End Set
    End Property
    Private _SesionPorGateway As Boolean
    Public Property SesionPorGateway() As Boolean
        Get
            Return _SesionPorGateway
        End Get
        Set(ByVal value As Boolean)
            _SesionPorGateway = value
        End Set
    End Property
End Class
