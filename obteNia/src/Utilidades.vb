Imports System.ServiceModel

''' <summary>
''' Registro de eventos de bOLApp en el servicio web, a través del contrato conectorSW.IbOL.
''' Las funciones de registro devuelven la respuesta del servicio, y False cuando no se ha podido
''' enviar: se llaman desde bloques Catch y no deben lanzar excepciones.
''' </summary>
Public Class Utilidades

    ''' <summary>
    ''' Canal al servicio web de la dirección indicada (BasicHttpBinding).
    ''' </summary>
    Public Shared Function ConectarServicio(ByVal url As String) As conectorSW.IbOL
        Dim fabrica As New ChannelFactory(Of conectorSW.IbOL)(New BasicHttpBinding(), New EndpointAddress(url))
        Return fabrica.CreateChannel()
    End Function

    Public Shared Function RegistrarEvento(ByVal url As String, ByVal evento As EventobOLApp) As Boolean
        Return Enviar(url, evento, Function(servicio, registro) servicio.GuardaEvento(registro))
    End Function

    Public Shared Function RegistrarEventoSesionRDP(ByVal url As String, ByVal evento As EventobOLApp, ByVal detalles As DetallesSesionRDP) As Boolean
        Dim registroSesion As New conectorSW.RegistroEventoSesionRDP
        registroSesion.NombreServidor = detalles.NombreServidor
        registroSesion.SesionPorGateway = detalles.SesionPorGateway
        Return Enviar(url, evento, Function(servicio, registro) servicio.GuardaEventoSesionRDP(registro, registroSesion))
    End Function

    Public Shared Function RegistrarEventoImpresion(ByVal url As String, ByVal evento As EventobOLApp, ByVal fichero As String, ByVal impresora As String, ByVal pesoEnBytes As Decimal) As Boolean
        Return Enviar(url, evento, Function(servicio, registro) servicio.GuardaEventoImpresion(registro, fichero, impresora, pesoEnBytes))
    End Function

    Private Shared Function Enviar(ByVal url As String, ByVal evento As EventobOLApp, ByVal operacion As Func(Of conectorSW.IbOL, conectorSW.RegistroEvento, Boolean)) As Boolean
        Dim canal As ICommunicationObject = Nothing
        ' Sin el contexto de sincronización del formulario que llama: con él, el cliente WCF de Mono
        ' se queda a veces esperando la respuesta hasta agotar el tiempo de envío (un minuto).
        Dim contexto As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Dim registro As New conectorSW.RegistroEvento
            registro.Sesion = evento.Sesion
            registro.Asunto = evento.Asunto
            registro.Texto = evento.Texto
            registro.FechaEvento = evento.FechaEvento
            registro.ElementoRelacionado = evento.ElementoRelacionado
            Select Case evento.TipoEvento
                Case "Aviso"
                    registro.TipoEvento = conectorSW.TipoEvento.Aviso
                Case "Error"
                    registro.TipoEvento = conectorSW.TipoEvento.ErrorPrograma
                Case Else
                    registro.TipoEvento = conectorSW.TipoEvento.Info
            End Select
            Dim servicio As conectorSW.IbOL = ConectarServicio(url)
            canal = CType(servicio, ICommunicationObject)
            Return operacion(servicio, registro)
        Catch ex As Exception
            Return False
        Finally
            If canal IsNot Nothing Then canal.Abort()
            Threading.SynchronizationContext.SetSynchronizationContext(contexto)
        End Try
    End Function

End Class
