''' <summary>
''' Clase principal de gestion de peticiones entrantes de inicio de sesion.
''' </summary>
Public Class PeticionSesion
    Public idSesion As String
    ''' <summary>
    ''' Same Long id that ObtieneDatosSesionV2 takes; it is 0 when unset.
    ''' </summary>
    Public idOrganizacionServicio As Long
End Class
