''' <summary>
''' Programa de las pruebas. Con PRUEBA_METODO ejecuta esa prueba con formularios en su hilo principal
''' (ver Entorno.EnSuProceso). Con PRUEBA_DRALANIX arranca dralaNix, que lee sus argumentos de la línea
''' de órdenes del proceso, con su propio inicio y los de cada caso; según el caso actúa sobre sus
''' pantallas y escribe en la salida lo que ve (ver PruebasdralaNix).
''' </summary>
Module Ayudante

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        Dim prueba As String = Environment.GetEnvironmentVariable("PRUEBA_METODO")
        If prueba IsNot Nothing Then Return EjecutarPrueba(prueba.Split(CChar(vbTab)))
        Dim caso As String = Environment.GetEnvironmentVariable("PRUEBA_DRALANIX")
        Select Case caso
            Case "ver"
                AlVerVersion(Sub(f) f.Close())
            Case "actualizar", "bloqueado"
                ' "bloqueado": el fichero de la carpeta queda abierto sin compartir, y no se puede copiar encima.
                If caso = "bloqueado" Then File.Open(Path.Combine(Application.StartupPath, "prueba_bloqueado.txt"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
                AnotarDescarga()
                AlVerVersion(Sub(f)
                                 AlAparecer(Of dralaNix.FrmDescargaActualizacion)(Function(d) d.btnCerrar.Visible,
                                     Sub(d)
                                         Console.WriteLine("final={0}|{1}", d.lblDescargando.Text, d.lblDescargando.ForeColor.Name)
                                         d.btnCerrar.PerformClick()
                                     End Sub)
                                 CType(Ver(f, "btnActualizar"), Button).PerformClick()
                                 f.Close()
                             End Sub)
            Case "salir"
                AlVerVersion(Sub(f) CType(Ver(f, "btnSalir"), Button).PerformClick())
            Case "sinversion"
                AlAparecer(Of dralaNix.FrmMensajeError)(Sub(m)
                                                            Console.WriteLine("error=" & m.Text)
                                                            m.btnSalir.PerformClick()
                                                            Console.WriteLine("cerrado=" & Not m.Visible)
                                                        End Sub)
        End Select
        dralaNix.My.MyApplication.Main(args)
        Console.WriteLine("fin")
        Return 0
    End Function

    ''' <summary>
    ''' Ejecuta la prueba "Clase.Metodo" con sus argumentos en texto; 1 si falla.
    ''' </summary>
    Private Function EjecutarPrueba(ByVal prueba() As String) As Integer
        Dim punto As Integer = prueba(0).LastIndexOf("."c)
        Dim clase As Type = GetType(Ayudante).Assembly.GetType(prueba(0).Substring(0, punto))
        Dim metodo As Reflection.MethodInfo = clase.GetMethod(prueba(0).Substring(punto + 1))
        Dim argumentos() As Object = metodo.GetParameters().Select(Function(p) Convert.ChangeType(prueba(p.Position + 1), p.ParameterType)).ToArray()
        Try
            metodo.Invoke(Activator.CreateInstance(clase), argumentos)
            Return 0
        Catch ex As Reflection.TargetInvocationException
            Console.WriteLine(ex.InnerException)
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Cuando la pantalla principal ha leído la versión, escribe lo que muestra y actúa.
    ''' </summary>
    Private Sub AlVerVersion(ByVal accion As Action(Of dralaNix.FrmActualizacionDisponible))
        AlAparecer(Of dralaNix.FrmActualizacionDisponible)(Function(f) Not Ver(f, "lblDescripcion").Text.Contains("{0}"),
            Sub(f)
                Console.WriteLine("version={0}|{1}|{2}", Ver(f, "lblActualizacion").Text, Ver(f, "lblDescripcion").Text, Ver(f, "btnActualizar").Enabled)
                accion(f)
            End Sub)
    End Sub

    ''' <summary>
    ''' Los controles de la pantalla principal son privados: se buscan por su nombre.
    ''' </summary>
    Private Function Ver(ByVal f As Form, ByVal nombre As String) As Control
        Return f.Controls.Find(nombre, True)(0)
    End Function

    ''' <summary>
    ''' Escribe cada texto distinto que muestra la pantalla de descarga.
    ''' </summary>
    Private Sub AnotarDescarga()
        Dim ultimo As String = Nothing
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler reloj.Tick, Sub()
                                   Dim d As dralaNix.FrmDescargaActualizacion = Application.OpenForms.OfType(Of dralaNix.FrmDescargaActualizacion)().FirstOrDefault()
                                   If d IsNot Nothing AndAlso d.lblDescargando.Text <> ultimo Then
                                       ultimo = d.lblDescargando.Text
                                       Console.WriteLine("descarga=" & ultimo)
                                   End If
                               End Sub
        reloj.Start()
    End Sub

End Module
