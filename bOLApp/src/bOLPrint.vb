Imports System.IO
Imports System.Drawing.Printing

Namespace bOLPrint

    ''' <summary>
    ''' Trabajo de impresión recibido por el canal virtual BOLPR: un PDF que imprime Acrobat en la
    ''' impresora predeterminada y que queda registrado en el servicio web.
    ''' </summary>
    Public Class bOLPrint

#Region "Propiedades"
        ''' <summary>
        ''' The received PDF bytes. They are written to disk, and their Length is reported when the
        ''' job is logged.
        ''' </summary>
        Private _datos As Byte()

        Private _pathAcrobat As String
        ''' <summary>
        ''' Path de Acrobat (para la impresión)
        ''' </summary>
        Public Property PathAcrobat() As String
            Get
                Return _pathAcrobat
            End Get
            Set(ByVal value As String)
                _pathAcrobat = value
            End Set
        End Property

        Private _sesionBOL As String
        Public Property SesionBOL() As String
            Get
                Return _sesionBOL
            End Get
            Set(ByVal value As String)
                _sesionBOL = value
            End Set
        End Property

        Private _urlServicioWeb As String
        Public Property urlServicioWeb() As String
            Get
                Return _urlServicioWeb
            End Get
            Set(ByVal value As String)
                _urlServicioWeb = value
            End Set
        End Property

        Private _versionbOLApp As String
        Public Property versionbOLApp() As String
            Get
                Return _versionbOLApp
            End Get
            Set(ByVal value As String)
                _versionbOLApp = value
            End Set
        End Property
#End Region

        Public Sub New(ByVal datos As Byte())
            _datos = datos
        End Sub

        ''' <summary>
        ''' Escribe el PDF en un fichero temporal y lo manda a Acrobat ("/t fichero impresora").
        ''' Se ejecuta en su propio hilo.
        ''' </summary>
        Public Sub RecibirImpresion()
            ' Built before Try so that the success path and the error path fill the same event.
            ' Both Sesion and ElementoRelacionado carry SesionBOL.
            Dim _evento As New obteNia.EventobOLApp
            _evento.Sesion = SesionBOL
            _evento.ElementoRelacionado = SesionBOL
            Try
                ' "N" formats the GUID as 32 hex digits with no dashes. Each job, running on its
                ' own thread, gets a distinct temp file name.
                Dim _fichero As String = Path.Combine(Path.GetTempPath(), String.Format("bOLPrint_{0}.pdf", Guid.NewGuid().ToString("N")))
                File.WriteAllBytes(_fichero, _datos)
                ' A new PrinterSettings reports the system's default printer.
                Dim _impresora As String = New PrinterSettings().PrinterName

                ' Both values are quoted so paths with spaces survive. Process.Start does not
                ' wait, so success is logged once Acrobat is launched, not once it has printed.
                Process.Start(PathAcrobat, String.Format("/t ""{0}"" ""{1}""", _fichero, _impresora))

                _evento.Asunto = "bOLPrint - Impresión"
                _evento.Texto = String.Format("Se ha impreso el fichero {0} en la impresora {1}. Versión bOLApp: {2}", _fichero, _impresora, versionbOLApp)
                _evento.FechaEvento = Now
                _evento.TipoEvento = "Información"
                obteNia.Utilidades.RegistrarEventoImpresion(urlServicioWeb, _evento, _fichero, _impresora, _datos.Length)
            Catch ex As Exception
                ' A failure while writing the file, reading the printer, launching Acrobat or
                ' logging success lands here. Only the exception message is logged.
                _evento.Asunto = "bOLPrint - Error al imprimir"
                _evento.Texto = String.Format("{0}. Versión bOLApp: {1}", ex.Message, versionbOLApp)
                _evento.FechaEvento = Now
                _evento.TipoEvento = "Error"
                obteNia.Utilidades.RegistrarEvento(urlServicioWeb, _evento)
            End Try
        End Sub

    End Class

End Namespace
