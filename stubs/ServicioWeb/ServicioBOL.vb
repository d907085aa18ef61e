' Replacement for the web service (contract IbOL), which can't be had here: see README.md.
Imports System.IO
Imports System.ServiceModel
Imports System.Xml.Serialization

''' <summary>
''' Answers the operations that bOLApp calls with the sessions of sesiones.xml, and writes each event
''' it receives, one line each, to standard output and to the events file. Calls are served on the
''' host's own threads, whatever thread opened it.
''' </summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, UseSynchronizationContext:=False)> _
Public Class ServicioBOL
    Implements conectorSW.IbOL

    Private ReadOnly _datos As DatosServicio
    Private ReadOnly _ficheroEventos As String

    Public Sub New(ByVal ficheroDatos As String, ByVal ficheroEventos As String)
        Using lector As New StreamReader(ficheroDatos)
            _datos = CType(New XmlSerializer(GetType(DatosServicio)).Deserialize(lector), DatosServicio)
        End Using
        Dim encriptador As New Encriptador(_datos.ClaveEncriptacion)
        For Each s As SesionServicio In _datos.Sesiones
            s.Sesion.Clave = encriptador.Encriptar(s.Sesion.Clave)
        Next
        _ficheroEventos = ficheroEventos
    End Sub

    ''' <summary>
    ''' Hosts the service on http://127.0.0.1:puerto/bOL.svc with the sesiones.xml beside this program.
    ''' </summary>
    Public Shared Function Iniciar(ByVal puerto As Integer, ByVal ficheroEventos As String) As ServiceHost
        Dim servicio As New ServicioBOL(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sesiones.xml"), ficheroEventos)
        Dim host As New ServiceHost(servicio)
        host.AddServiceEndpoint(GetType(conectorSW.IbOL), New BasicHttpBinding(), String.Format("http://127.0.0.1:{0}/bOL.svc", puerto))
        host.Open()
        Return host
    End Function

    Private Function Buscar(ByVal idSesion As String) As SesionServicio
        Return _datos.Sesiones.FirstOrDefault(Function(s) s.Id = idSesion)
    End Function

    Public Function ObtieneDatosSesionV2(ByVal idSesion As String, ByVal idOrganizacionServicio As Long) As Sesion Implements conectorSW.IbOL.ObtieneDatosSesionV2
        Dim s As SesionServicio = Buscar(idSesion)
        If s Is Nothing OrElse (idOrganizacionServicio <> 0 AndAlso idOrganizacionServicio <> s.IdOrganizacionServicio) Then Return Nothing
        Return s.Sesion
    End Function

    Public Function ObtieneClaveEncriptacion() As String Implements conectorSW.IbOL.ObtieneClaveEncriptacion
        Return _datos.ClaveEncriptacion
    End Function

    Public Function ObtieneConfiguracionRDP(ByVal sesion As String) As ConfiguracionRDP Implements conectorSW.IbOL.ObtieneConfiguracionRDP
        Dim s As SesionServicio = Buscar(sesion)
        Return If(s Is Nothing, Nothing, s.ConfiguracionRDP)
    End Function

    Public Function GuardaEvento(ByRef evento As conectorSW.RegistroEvento) As Boolean Implements conectorSW.IbOL.GuardaEvento
        Return Registrar("GuardaEvento", evento, String.Empty)
    End Function

    Public Function GuardaEventoSesionRDP(ByVal evento As conectorSW.RegistroEvento, ByVal eventoSesionRDP As conectorSW.RegistroEventoSesionRDP) As Boolean Implements conectorSW.IbOL.GuardaEventoSesionRDP
        Return Registrar("GuardaEventoSesionRDP", evento, String.Format(" | NombreServidor={0} | SesionPorGateway={1}", eventoSesionRDP.NombreServidor, eventoSesionRDP.SesionPorGateway))
    End Function

    Public Function GuardaEventoImpresion(ByVal evento As conectorSW.RegistroEvento, ByVal Fichero As String, ByVal Impresora As String, ByVal PesoEnBytes As Decimal) As Boolean Implements conectorSW.IbOL.GuardaEventoImpresion
        Return Registrar("GuardaEventoImpresion", evento, String.Format(" | Fichero={0} | Impresora={1} | PesoEnBytes={2}", Fichero, Impresora, PesoEnBytes))
    End Function

    Private Function Registrar(ByVal operacion As String, ByVal evento As conectorSW.RegistroEvento, ByVal detalles As String) As Boolean
        Dim linea As String = String.Format("{0}: Sesion={1} | TipoEvento={2} | Asunto={3} | Texto={4} | FechaEvento={5:s} | ElementoRelacionado={6}{7}",
            operacion, evento.Sesion, evento.TipoEvento, evento.Asunto, evento.Texto, evento.FechaEvento, evento.ElementoRelacionado, detalles)
        SyncLock Me
            Console.WriteLine(linea)
            File.AppendAllText(_ficheroEventos, linea & Environment.NewLine)
        End SyncLock
        Return True
    End Function

#Region "Operations bOLApp does not call"
    Public Function ObtieneDatosSesion(ByVal idSesion As String, ByVal idServicio As Long) As Sesion Implements conectorSW.IbOL.ObtieneDatosSesion
        Throw New NotSupportedException()
    End Function

    Public Function ObtieneUsuarioPorSesion(ByVal sesion As String) As Decimal Implements conectorSW.IbOL.ObtieneUsuarioPorSesion
        Throw New NotSupportedException()
    End Function

    Public Function ObtieneConfiguracionInstalacion(ByVal instalacionid As String) As conectorSW.ConfiguracionImpresion Implements conectorSW.IbOL.ObtieneConfiguracionInstalacion
        Throw New NotSupportedException()
    End Function

    Public Function ValidarUsuarioZALDENOPrint(ByVal usuario As String, ByVal contrasena As String, ByVal idInstalacion As String, ByVal nombreImpresora As String, ByVal nombreInstalacion As String) As conectorSW.ConfiguracionImpresion Implements conectorSW.IbOL.ValidarUsuarioZALDENOPrint
        Throw New NotSupportedException()
    End Function

    Public Function HabilitarInstalacion(ByVal idInstalacion As String, ByVal habilitar As Boolean) As Boolean Implements conectorSW.IbOL.HabilitarInstalacion
        Throw New NotSupportedException()
    End Function

    Public Function EliminarInstalacion(ByVal idInstalacion As String) As Boolean Implements conectorSW.IbOL.EliminarInstalacion
        Throw New NotSupportedException()
    End Function

    Public Function ModificarImpresora(ByVal idInstalacion As String, ByVal nombreImpresora As String) As Boolean Implements conectorSW.IbOL.ModificarImpresora
        Throw New NotSupportedException()
    End Function

    Public Function CompruebaUsuariobOLPrint(ByVal usuarioDominio As String) As Boolean Implements conectorSW.IbOL.CompruebaUsuariobOLPrint
        Throw New NotSupportedException()
    End Function
#End Region
End Class
