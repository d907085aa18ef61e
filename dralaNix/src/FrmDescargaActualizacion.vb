Imports System.Net
Imports System.IO

Public Class FrmDescargaActualizacion

#Region "Variables privadas"
    ''' <summary>
    ''' Counts downloads started and, with _totalFicherosDescarga, builds the label; the third of
    ''' five files shows "(3/5)".
    ''' </summary>
    Private _ficherosDescargando As Integer
    Private _totalFicherosDescarga As Integer
    Private _colaDescargas As New Queue(Of String)
    ''' <summary>
    ''' Temp paths in download order: launched in installer mode, otherwise copied into
    ''' _pathAplicacion.
    ''' </summary>
    Private _colaInstalacion As New List(Of String)
    Private _pathAplicacion As String
    Private _webClient As WebClient
    Private _esInstalador As Boolean = False
#End Region

#Region "Constructor"
    Public Sub New(ByVal FicherosDescarga As List(Of String), ByVal EsInstalador As Boolean, ByVal PathAplicacion As String)
        InitializeComponent()

        For Each fichero As String In FicherosDescarga
            _colaDescargas.Enqueue(fichero)
        Next fichero

        _totalFicherosDescarga = _colaDescargas.Count
        _ficherosDescargando = 0
        _pathAplicacion = PathAplicacion
        _esInstalador = EsInstalador
    End Sub
#End Region

#Region "Eventos"
    Private Sub FrmDescargaActualizacion_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        DescargarFichero()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
#End Region

#Region "Métodos privados"
    Private Function ObtenerNombreFichero(ByVal ficheroRemotoDescarga As String) As String

        Try
            Dim uriRemoto As New Uri(ficheroRemotoDescarga)
            Return Path.GetFileName(uriRemoto.LocalPath)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub OnDownloadProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        barraProgreso.Value = e.ProgressPercentage
    End Sub

    Private Sub OnDownloadComplete(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

        If e.Error IsNot Nothing Then
            lblDescargando.Text = "Ha ocurrido un error en la descarga. Si el problema persiste consulte con su administrador"
            lblDescargando.ForeColor = System.Drawing.Color.Red
            barraProgreso.Visible = False
            btnCerrar.Visible = True
            Return
        End If

        ' In installer mode, once the last download finishes, every downloaded file is started as
        ' a process and End stops the application at once, so CopiarFicheros never runs. This test
        ' comes before the cancellation check.
        If _esInstalador AndAlso _colaInstalacion.Count > 0 AndAlso Not _colaDescargas.Any Then
            For Each fichero As String In _colaInstalacion
                Process.Start(New ProcessStartInfo(fichero))
            Next fichero
            End
        End If

        ' Starts the next download; when the queue is empty, DescargarFichero moves on to copying
        ' instead.
        If Not e.Cancelled Then
            barraProgreso.Value = 0
            DescargarFichero()
        Else
            lblDescargando.Text = "La descarga se ha cancelado. Si el problema persiste consulte con su administrador"
            lblDescargando.ForeColor = System.Drawing.Color.Red
            barraProgreso.Visible = False
            btnCerrar.Visible = True
        End If
    End Sub

    Private Sub CopiarFicheros()

        Try
            lblDescargando.Text = "Instalando actualizaciones..."
            ' The bar switches from percent to a file count, one step per copied file.
            barraProgreso.Maximum = _colaInstalacion.Count
            Dim progress As Integer = 0

            For Each fichero As String In _colaInstalacion
                ' Overwrites any file of the same name already in the application folder.
                File.Copy(fichero, Path.Combine(_pathAplicacion, Path.GetFileName(fichero)), True)
                progress += 1
                barraProgreso.Value = progress
            Next fichero

            lblDescargando.Text = "Actualización finalizada"
            pbxImagenEstado.Image = My.Resources.Correcto
            pbxImagenEstado.SizeMode = PictureBoxSizeMode.StretchImage
            barraProgreso.Visible = False
            btnCerrar.Visible = True

        Catch ex As Exception
            lblDescargando.Text = "Ha ocurrido un error al instalar las actualizaciones. Si el problema persiste consulte con su administrador"
            lblDescargando.ForeColor = System.Drawing.Color.Red
            barraProgreso.Visible = False
            btnCerrar.Visible = True
        End Try

    End Sub

    Private Sub DescargarFichero()

        Try

            ' An empty queue ends the chain. If the list was empty from the start, copying runs
            ' over nothing and still reports success.
            If Not _colaDescargas.Any Then
                CopiarFicheros()
            Else
                _ficherosDescargando += 1
                lblDescargando.Text = String.Format("Descargando archivos... ({0}/{1})", _ficherosDescargando, _totalFicherosDescarga)

                Dim ficheroDescarga As String = _colaDescargas.Dequeue

                ' Each download gets a new client with fresh handlers, and the previous client is
                ' disposed first.
                If _webClient IsNot Nothing Then
                    _webClient.Dispose()
                    GC.SuppressFinalize(_webClient)
                End If

                _webClient = New WebClient
                AddHandler _webClient.DownloadProgressChanged, AddressOf OnDownloadProgressChanged
                AddHandler _webClient.DownloadFileCompleted, AddressOf OnDownloadComplete
                _webClient.Credentials = CredentialCache.DefaultCredentials

                ' This synchronous request follows redirects to find the final address, and the
                ' download uses that address. The local file name still comes from the original
                ' address.
                Dim rsp As WebResponse = WebRequest.Create(ficheroDescarga).GetResponse()
                Dim realUri As String = rsp.ResponseUri.AbsoluteUri
                Dim uriRemoto As New Uri(realUri)

                Dim file = ObtenerNombreFichero(ficheroDescarga)

                Dim rutaLocal As String = Path.Combine(Path.GetTempPath, file)

                _webClient.DownloadFileAsync(uriRemoto, rutaLocal)
                rsp.Close()

                ' The path is recorded as soon as the download starts, before it completes.
                _colaInstalacion.Add(rutaLocal)

            End If

        Catch ex As Exception
            lblDescargando.Text = "Ha ocurrido un error al iniciar la descarga. Si el problema persiste consulte con su administrador"
            lblDescargando.ForeColor = System.Drawing.Color.Red
            barraProgreso.Visible = False
            btnCerrar.Visible = True
        End Try

    End Sub
#End Region

End Class
