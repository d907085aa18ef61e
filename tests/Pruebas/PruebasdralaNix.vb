''' <summary>
''' dralaNix desde su inicio, en el programa de las pruebas (Ayudante), con el XML de versión y los
''' ficheros servidos por la prueba en 127.0.0.1.
''' </summary>
Public Class PruebasdralaNix

    Private Shared ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Tests compare against the ProductVersion of the bOLApp.exe sitting next to the tests, not
    ''' against a fixed number, so they keep passing whatever version is built.
    ''' </summary>
    Private Shared ReadOnly VersionInstalada As String = FileVersionInfo.GetVersionInfo(Path.Combine(Carpeta, "bOLApp.exe")).ProductVersion

    ''' <summary>
    ''' Each entry in archivos becomes one urlarchivo element. With none, the archivos element is
    ''' empty, so there is nothing to download.
    ''' </summary>
    Private Shared Function Xml(ByVal version As String, ByVal instalador As String, ByVal ParamArray archivos() As String) As Byte()
        Return Text.Encoding.UTF8.GetBytes(String.Format(
            "<versionactual><titulo>Brilenor OnLine App</titulo><instalador>{0}</instalador><version>{1}</version>" &
            "<notasversion>about:blank</notasversion><archivos>{2}</archivos></versionactual>",
            instalador, version, String.Concat(archivos.Select(Function(a) "<urlarchivo>" & a & "</urlarchivo>"))))
    End Function

    Private Shared Function Ejecutar(ByVal caso As String, ByVal argumentos As String) As String
        ' Passes the key "PRUEBA_DRALANIX", the case name and the arguments to Entorno.Ejecutar,
        ' and returns the output text that the assertions search.
        Return Entorno.Ejecutar("PRUEBA_DRALANIX", caso, argumentos)
    End Function

    <Fact>
    Public Sub Version_NuevaPermiteActualizarYLaMismaNo()
        Using web As New ServidorHttp(PuertoLibre())
            web.Ficheros("/nueva.xml") = Xml("9.9.9", "no")
            web.Ficheros("/misma.xml") = Xml(VersionInstalada, "no")
            ' The arguments are "escritorio" followed by the full URL of the version XML served on
            ' 127.0.0.1.
            Dim nueva As String = Ejecutar("ver", "escritorio " & web.Url & "nueva.xml")
            Dim misma As String = Ejecutar("ver", "escritorio " & web.Url & "misma.xml")
            ' Un XML sin nodos no tiene versión: se muestra vacía, distinta de la instalada.
            web.Ficheros("/vacia.xml") = Text.Encoding.UTF8.GetBytes("<versionactual/>")
            ' An XML with no version node leaves the version empty, so the title is followed by
            ' two spaces. It still ends in True like a newer version, while the installed version
            ' ends in False.
            Assert.Contains(String.Format("version=Hay una nueva versión disponible|Brilenor OnLine App  ya está disponible. Su versión instalada es {0}|True", VersionInstalada), Ejecutar("ver", "escritorio " & web.Url & "vacia.xml"))
            Assert.Contains(String.Format("version=Hay una nueva versión disponible|Brilenor OnLine App 9.9.9 ya está disponible. Su versión instalada es {0}|True", VersionInstalada), nueva)
            Assert.Contains(String.Format("version=Brilenor OnLine App está actualizado|Su versión instalada es {0}|False", VersionInstalada), misma)
        End Using
    End Sub

    <Fact>
    Public Sub Actualizar_DescargaCadaFicheroALaCarpetaDeBOLAppYVuelveARevisar()
        Using web As New ServidorHttp(PuertoLibre())
            web.Ficheros("/version.xml") = Xml("9.9.9", "no", web.Url & "prueba_uno.txt", web.Url & "prueba_dos.txt")
            web.Ficheros("/prueba_uno.txt") = Text.Encoding.ASCII.GetBytes("uno")
            web.Ficheros("/prueba_dos.txt") = Text.Encoding.ASCII.GetBytes("dos")
            ' A 300 ms delay on each response leaves time for the progress messages (1/2) and
            ' (2/2) to show up in the output.
            web.Retraso = 300
            Dim salida As String = Ejecutar("actualizar", "escritorio " & web.Url & "version.xml")
            Assert.Contains("descarga=Descargando archivos... (1/2)", salida)
            Assert.Contains("descarga=Descargando archivos... (2/2)", salida)
            Assert.Contains("final=Actualización finalizada|", salida)
            Assert.Equal("uno", File.ReadAllText(Path.Combine(Carpeta, "prueba_uno.txt")))
            Assert.Equal("dos", File.ReadAllText(Path.Combine(Carpeta, "prueba_dos.txt")))
            ' The XML is requested once before the downloads and once again after them.
            Assert.Equal(2, web.Peticiones("/version.xml"))
        End Using
    End Sub

    ''' <summary>
    ''' Un fichero que no se puede descargar, o que no se puede copiar porque el de la carpeta está
    ''' bloqueado (ver Ayudante).
    ''' </summary>
    <Theory>
    <InlineData("actualizar", "no_existe.txt", "Ha ocurrido un error al iniciar la descarga.")>
    <InlineData("bloqueado", "prueba_bloqueado.txt", "Ha ocurrido un error al instalar las actualizaciones.")>
    Public Sub Actualizar_FicheroQueNoSePuedeDescargarNiCopiar_MuestraElErrorEnRojo(ByVal caso As String, ByVal fichero As String, ByVal mensaje As String)
        Using web As New ServidorHttp(PuertoLibre())
            ' no_existe.txt has no entry in Ficheros, so the server answers 404.
            ' prueba_bloqueado.txt is always served, so in the "bloqueado" case only the copy step
            ' can fail.
            web.Ficheros("/version.xml") = Xml("9.9.9", "no", web.Url & fichero)
            web.Ficheros("/prueba_bloqueado.txt") = Text.Encoding.ASCII.GetBytes("nuevo")
            Dim salida As String = Ejecutar(caso, "escritorio " & web.Url & "version.xml")
            ' The text after the last "|" is the colour, Red for both failures.
            Assert.Contains("final=" & mensaje & " Si el problema persiste consulte con su administrador|Red", salida)
        End Using
    End Sub

    ''' <summary>
    ''' Solo "si" y "sí" hacen de la descarga un instalador: se arranca cada fichero una vez descargados
    ''' todos. Con otro valor se copian.
    ''' </summary>
    <Theory>
    <InlineData("si", True)>
    <InlineData("sí", True)>
    <InlineData("SI", False)>
    Public Sub Actualizar_ConInstalador_LoArrancaYTermina(ByVal instalador As String, ByVal seArranca As Boolean)
        Using web As New ServidorHttp(PuertoLibre())
            ' Two installer URLs show that each downloaded file is started once, not just the
            ' first.
            web.Ficheros("/version.xml") = Xml("9.9.9", instalador, web.Url & "instalador_prueba.exe", web.Url & "instalador_prueba2.exe")
            ' El instalador de la prueba es el Acrobat sustituto: sin argumentos dice cómo se usa.
            web.Ficheros("/instalador_prueba.exe") = File.ReadAllBytes(Path.Combine(Carpeta, "AcroRd32.exe"))
            web.Ficheros("/instalador_prueba2.exe") = web.Ficheros("/instalador_prueba.exe")
            Dim salida As String = Ejecutar("actualizar", "escritorio " & web.Url & "version.xml")
            ' Splitting on the usage text gives one more piece than it has occurrences. The count
            ' is 2 when both installers are started and 0 when the files are only copied.
            Assert.Equal(If(seArranca, 2, 0), salida.Split(New String() {"Uso: AcroRd32.exe"}, StringSplitOptions.None).Length - 1)
            ' When the installers are started, the finished message must not appear. When the
            ' files are copied, it must.
            Assert.Equal(Not seArranca, salida.Contains("final=Actualización finalizada|"))
        End Using
    End Sub

    <Fact>
    Public Sub SinXmlDeVersion_AvisaYSalirCierraElAviso()
        ' With no arguments there is no version XML URL to read.
        Dim salida As String = Ejecutar("sinversion", String.Empty)
        Assert.Contains("error=Versión no encontrada", salida)
        Assert.Contains("cerrado=True", salida)
        Assert.Contains("fin", salida)
    End Sub

    <Fact>
    Public Sub Salir_ArrancaBOLAppConElPrimerArgumento()
        ' bOLApp.exe.config apunta a 127.0.0.1:8090.
        Dim host As ServiceModel.ServiceHost = ServicioBOL.Iniciar(8090, FicheroEventos)
        Try
            EventosRDP("desconexion 1")
            Using web As New ServidorHttp(PuertoLibre())
                ' The same version as the installed one, so no update is pending before leaving.
                web.Ficheros("/version.xml") = Xml(VersionInstalada, "no")
                Dim salida As String = Ejecutar("salir", "escritorio " & web.Url & "version.xml")
                Assert.Contains("RDP conectar: servidor=rds01.bol.example gateway=rds01.bol.example usuario=BOL\usuario1", salida)
            End Using
        Finally
            host.Close()
        End Try
    End Sub

End Class
