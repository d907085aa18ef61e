Imports System.IO
Imports System.Net
Imports System.Xml

Public Class FrmActualizacionDisponible

    ''' <summary>
    ''' Installed product version read from bOLApp.exe. It is compared as exact text against the
    ''' version published in the remote XML.
    ''' </summary>
    Private versionInstalada As String = String.Empty
    Private urlXMLVersion As String = String.Empty
    Private oVersion As Version
    Private pathAplicacion As String
    ''' <summary>
    ''' First command-line argument, handed back unchanged to bOLApp when the user exits.
    ''' </summary>
    Private argumentobOLApp As String = String.Empty

    ''' <summary>
    ''' Finds bOLApp.exe in the startup folder, records its version and folder, then builds the
    ''' screen. Missing arguments, a missing executable or any exception show FrmMensajeError and
    ''' close the form.
    ''' </summary>
    Private Sub RevisarVersion()
        Try
            Dim PathbOLApp As String = String.Empty
            ' GetCommandLineArgs(0) is this executable's own path, so more than 2 entries means at
            ' least two real arguments: the first is kept for bOLApp and the second is the XML
            ' version URL.
            If Environment.GetCommandLineArgs.Length > 2 Then
                argumentobOLApp = Environment.GetCommandLineArgs(1)
                urlXMLVersion = Environment.GetCommandLineArgs(2)
            End If
            
            ' With no URL nothing can be checked, so the form closes before any file or network
            ' access.
            If String.IsNullOrEmpty(urlXMLVersion) Then
                FrmMensajeError.ShowDialog()
                Me.Close()
                Exit Sub
            End If

            If String.IsNullOrEmpty(PathbOLApp) OrElse Not File.Exists(PathbOLApp) Then
                PathbOLApp = Path.Combine(Application.StartupPath, "bOLApp.exe")
            End If

            If File.Exists(PathbOLApp) Then
                Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(PathbOLApp)
                versionInstalada = info.ProductVersion
                ' This folder is where FrmDescargaActualizacion is told to place the downloaded
                ' files.
                pathAplicacion = Path.GetDirectoryName(PathbOLApp)
                PrepararPantallaActualizacion()
            Else
                FrmMensajeError.ShowDialog()
                Me.Close()
            End If
        Catch ex As Exception
            FrmMensajeError.ShowDialog()
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the XML at urlXMLVersion and maps it onto a Version. It returns Nothing if the
    ''' request fails, the stream is missing or any exception is raised while loading or reading.
    ''' </summary>
    Private Function ObtenerVersion() As Version
        Dim oVersionNVA As New Version
        Try
            Dim rq As WebRequest = WebRequest.Create(urlXMLVersion)
            Dim rp As WebResponse
            Try
                rp = rq.GetResponse()
            Catch ex As Exception
                Return Nothing
            End Try
            Dim objStream As Stream = rp.GetResponseStream()
            Dim doc As New XmlDocument()
            doc.XmlResolver = Nothing
            If Not objStream Is Nothing Then
                doc.Load(objStream)
            Else
                Return Nothing
            End If
            rp.Close()

            ' Evaluated from the document node, this matches only a root element named
            ' versionactual. If several matched, later ones would overwrite the text fields while
            ' file URLs keep accumulating.
            Dim nodelist As XmlNodeList = doc.SelectNodes("versionactual")

            If Not nodelist Is Nothing Then
                For Each node As XmlNode In nodelist

                    Dim cur As XmlNode = node.SelectSingleNode("titulo")
                    If Not cur Is Nothing Then
                        oVersionNVA.Titulo = cur.InnerText
                    End If

                    Dim curInstalador As XmlNode = node.SelectSingleNode("instalador")
                    If Not curInstalador Is Nothing Then
                        ' "si" and "sí" give True, while "no" or any other text gives False. A
                        ' missing element leaves the default False.
                        If curInstalador.InnerText = "no" Then
                            oVersionNVA.EsInstalador = False
                        ElseIf curInstalador.InnerText = "si" Then
                            oVersionNVA.EsInstalador = True
                        ElseIf curInstalador.InnerText = "sí" Then
                            oVersionNVA.EsInstalador = True
                        Else
                            oVersionNVA.EsInstalador = False
                        End If
                    End If

                    Dim curVersion As XmlNode = node.SelectSingleNode("version")
                    If Not curVersion Is Nothing Then
                        oVersionNVA.Version = curVersion.InnerText
                    End If

                    Dim curNotasVersion As XmlNode = node.SelectSingleNode("notasversion")
                    If Not curNotasVersion Is Nothing Then
                        oVersionNVA.NotasVersion = curNotasVersion.InnerText
                    End If

                    Dim curArchivos As XmlNode = node.SelectSingleNode("archivos")
                    If Not curArchivos Is Nothing Then
                        Dim curArchivo As XmlNodeList = curArchivos.SelectNodes("urlarchivo")


                        ' Each urlarchivo text is appended in document order, and empty or missing
                        ' entries are not filtered out.
                        For Each urlArchivos As XmlNode In curArchivo
                            If Not urlArchivos Is Nothing Then
                                oVersionNVA.Archivos.Add(urlArchivos.InnerText)
                            End If
                        Next
                    End If

                Next
            Else
                'El archivo XML no tiene datos
                oVersionNVA = Nothing
            End If
        Catch exp As Exception
            oVersionNVA = Nothing
        End Try
        Return oVersionNVA
    End Function

    ''' <summary>
    ''' Fetches the remote version and sets the labels, release notes and update button. When the
    ''' fetch returns Nothing, the form is left as it was, and exceptions are silently ignored.
    ''' </summary>
    Private Sub PrepararPantallaActualizacion()
        Try
            oVersion = Me.ObtenerVersion

            If Not oVersion Is Nothing Then
                ' Plain string inequality, so any difference counts as a new version. For example,
                ' installed "1.2.0" against remote "1.2" enables the button just as "1.3.0" would.
                If versionInstalada <> oVersion.Version Then
                    lblActualizacion.Text = "Hay una nueva versión disponible"
                    lblDescripcion.Text = String.Format("Brilenor OnLine App {0} ya está disponible. Su versión instalada es {1}", oVersion.Version, versionInstalada)
                    ' NotasVersion is used as an address for the web browser control, not as text
                    ' to display.
                    wbNotasVersion.Navigate(oVersion.NotasVersion)
                    btnActualizar.Enabled = True
                Else
                    lblActualizacion.Text = "Brilenor OnLine App está actualizado"
                    lblDescripcion.Text = String.Format("Su versión instalada es {0}", versionInstalada)
                    wbNotasVersion.Navigate(oVersion.NotasVersion)
                    btnActualizar.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizar.Click
        Try
            ' If oVersion is Nothing, reading Archivos throws and the empty Catch swallows it, so
            ' the click does nothing.
            Dim descargarActualizacion As New FrmDescargaActualizacion(oVersion.Archivos, oVersion.EsInstalador, pathAplicacion)
            descargarActualizacion.ShowDialog()
            ' Runs after the modal download dialog closes, so the labels and button reflect the
            ' version now on disk.
            RevisarVersion()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        ' Closes this form, then relaunches bOLApp.exe from the startup folder with the forwarded
        ' first argument.
        Me.Close()
        Diagnostics.Process.Start(Path.Combine(Application.StartupPath, "bOLApp.exe"), argumentobOLApp)
    End Sub

    Private Sub FrmActualizacionDisponible_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Running on Shown rather than Load keeps the form visible before any error dialog or
        ' network wait.
        RevisarVersion()
    End Sub

End Class
