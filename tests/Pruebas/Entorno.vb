Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lo que comparten las pruebas: el servicio web de sustitución, los eventos que registra, el
''' proceso en el que corre cada prueba con formularios y los diálogos que aparecen en ella.
''' </summary>
Friend Module Entorno

    Friend ReadOnly FicheroEventos As String = Path.Combine(Path.GetTempPath(), String.Format("pruebas_eventos_{0}.log", Guid.NewGuid().ToString("N")))
    Private ReadOnly _urlServicio As New Lazy(Of String)(Function() IniciarServicio(PuertoLibre()))

    ''' <summary>
    ''' Dirección del servicio web de sustitución, arrancado una vez para todas las pruebas.
    ''' </summary>
    Friend ReadOnly Property UrlServicio As String
        Get
            Return _urlServicio.Value
        End Get
    End Property

    Friend Function IniciarServicio(ByVal puerto As Integer) As String
        ServicioBOL.Iniciar(puerto, FicheroEventos)
        Return String.Format("http://127.0.0.1:{0}/bOL.svc", puerto)
    End Function

    Friend Function PuertoLibre() As Integer
        Dim oyente As New TcpListener(IPAddress.Loopback, 0)
        oyente.Start()
        Dim puerto As Integer = CType(oyente.LocalEndpoint, IPEndPoint).Port
        oyente.Stop()
        Return puerto
    End Function

    Friend Sub VaciarEventos()
        File.WriteAllText(FicheroEventos, String.Empty)
    End Sub

    ''' <summary>
    ''' Las líneas registradas por el servicio que contienen el texto; espera hasta 15 s a la primera,
    ''' porque bOLPrint registra desde su propio hilo.
    ''' </summary>
    Friend Function Eventos(ByVal texto As String) As List(Of String)
        Dim limite As Date = Now.AddSeconds(15)
        Do
            Dim lineas As List(Of String) = If(File.Exists(FicheroEventos), File.ReadAllLines(FicheroEventos).Where(Function(l) l.Contains(texto)).ToList(), New List(Of String))
            If lineas.Count > 0 OrElse Now > limite Then Return lineas
            Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>
    ''' Lo que el control sustituto recibirá del servidor remoto tras conectar (RDP_EVENTOS).
    ''' </summary>
    Friend Sub EventosRDP(ByVal ParamArray lineas() As String)
        Dim fichero As String = Path.GetTempFileName()
        File.WriteAllLines(fichero, lineas)
        Environment.SetEnvironmentVariable("RDP_EVENTOS", fichero)
    End Sub

    ''' <summary>
    ''' Cada prueba con formularios corre en su propio proceso (Pruebas.exe, ver Ayudante), en su hilo
    ''' principal, como el programa: Windows Forms de Mono no atiende bien un bucle de mensajes tras
    ''' otro en un mismo proceso. En xunit la ejecuta así, comprueba que pasó y devuelve True; en el
    ''' proceso de la prueba devuelve False, para que la prueba siga.
    ''' </summary>
    Friend Function EnSuProceso(ByVal prueba As Reflection.MethodBase, ByVal ParamArray argumentos() As Object) As Boolean
        If Environment.GetEnvironmentVariable("PRUEBA_METODO") IsNot Nothing Then Return False
        Dim codigo As Integer
        Dim salida As String = Ejecutar("PRUEBA_METODO", prueba.DeclaringType.FullName & "." & prueba.Name & vbTab & String.Join(vbTab, argumentos), String.Empty, codigo)
        Assert.True(codigo = 0, salida)
        Return True
    End Function

    ''' <summary>
    ''' Arranca "Pruebas.exe argumentos" con la variable de entorno dada y devuelve su salida y la de lo
    ''' que arranque.
    ''' </summary>
    Friend Function Ejecutar(ByVal variable As String, ByVal valor As String, ByVal argumentos As String, Optional ByRef codigo As Integer = 0) As String
        Dim inicio As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Pruebas.exe"), argumentos)
        inicio.UseShellExecute = False
        inicio.RedirectStandardOutput = True
        inicio.RedirectStandardError = True
        inicio.EnvironmentVariables(variable) = valor
        Using proceso As Process = Process.Start(inicio)
            Dim errores = proceso.StandardError.ReadToEndAsync()
            Dim salida = proceso.StandardOutput.ReadToEndAsync()
            If Not proceso.WaitForExit(90000) Then proceso.Kill()
            Assert.True(proceso.HasExited AndAlso salida.Wait(30000), "Pruebas.exe no terminó")
            codigo = proceso.ExitCode
            Return salida.Result & errores.Result
        End Using
    End Function

    ''' <summary>
    ''' Ejecuta la parte de la prueba con formularios y devuelve lo que escribió en la salida estándar,
    ''' que también pasa a la salida del proceso.
    ''' </summary>
    Friend Function EnHiloGrafico(ByVal prueba As Action) As String
        ' El servicio se abre antes que los formularios, fuera de su contexto de sincronización.
        Assert.NotNull(UrlServicio)
        Dim salida As New StringWriter()
        Dim anterior As TextWriter = Console.Out
        Console.SetOut(TextWriter.Synchronized(salida))
        Try
            prueba()
        Finally
            Console.SetOut(anterior)
            anterior.Write(salida.ToString())
        End Try
        Return salida.ToString()
    End Function

    ''' <summary>
    ''' Cuando se ve un formulario de tipo T de este hilo que cumple la condición, le aplica la acción una
    ''' vez.
    ''' </summary>
    Friend Sub AlAparecer(Of T As Form)(ByVal condicion As Func(Of T, Boolean), ByVal accion As Action(Of T))
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler reloj.Tick, Sub()
                                   Dim f As T
                                   Try
                                       f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) Not x.InvokeRequired AndAlso x.Visible AndAlso condicion(x))
                                   Catch ex As InvalidOperationException
                                       Return ' otro hilo cambió la lista de formularios: se mira en el siguiente tic
                                   End Try
                                   If f IsNot Nothing Then
                                       reloj.Stop()
                                       accion(f)
                                   End If
                               End Sub
        reloj.Start()
    End Sub

    Friend Sub AlAparecer(Of T As Form)(ByVal accion As Action(Of T))
        AlAparecer(Of T)(Function(f) True, accion)
    End Sub

End Module
