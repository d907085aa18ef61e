Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lo que comparten las pruebas: el servicio web de sustitución, los eventos que registra, el hilo
''' gráfico en el que corren los formularios y los diálogos que aparecen en él.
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
    ''' Ejecuta la prueba en un hilo STA propio, donde los formularios tienen su bucle de mensajes, y
    ''' devuelve lo que escribió en la salida estándar.
    ''' </summary>
    Friend Function EnHiloGrafico(ByVal prueba As Action) As String
        ' El servicio se abre fuera del hilo gráfico: WCF atendería sus llamadas en él.
        Assert.NotNull(UrlServicio)
        Dim fallo As ExceptionDispatchInfo = Nothing
        Dim salida As New StringWriter()
        Dim anterior As TextWriter = Console.Out
        Console.SetOut(TextWriter.Synchronized(salida))
        Dim hilo As New Thread(Sub()
                                   Try
                                       prueba()
                                   Catch ex As Exception
                                       fallo = ExceptionDispatchInfo.Capture(ex)
                                   End Try
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        Dim terminado As Boolean = hilo.Join(60000)
        Console.SetOut(anterior)
        Assert.True(terminado, "La prueba no terminó en 60 s")
        If fallo IsNot Nothing Then fallo.Throw()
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
