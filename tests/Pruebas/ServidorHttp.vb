Imports System.Net

''' <summary>
''' Servidor HTTP de las pruebas en 127.0.0.1: sirve los ficheros que se le dan (404 los demás) y
''' cuenta las peticiones de cada ruta.
''' </summary>
Friend Class ServidorHttp
    Implements IDisposable

    Private ReadOnly _oyente As New HttpListener
    Friend ReadOnly Url As String
    Friend ReadOnly Ficheros As New Dictionary(Of String, Byte())
    Friend ReadOnly Peticiones As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Milisegundos que espera antes de responder, para ver lo que se muestra mientras tanto.
    ''' </summary>
    Friend Retraso As Integer

    Friend Sub New(ByVal puerto As Integer)
        Url = String.Format("http://127.0.0.1:{0}/", puerto)
        _oyente.Prefixes.Add(Url)
        _oyente.Start()
        _oyente.BeginGetContext(AddressOf Atender, Nothing)
    End Sub

    Private Sub Atender(ByVal resultado As IAsyncResult)
        Dim contexto As HttpListenerContext
        Try
            contexto = _oyente.EndGetContext(resultado)
        Catch ex As Exception
            Return
        End Try
        _oyente.BeginGetContext(AddressOf Atender, Nothing)
        Dim ruta As String = contexto.Request.Url.AbsolutePath
        SyncLock Peticiones
            Peticiones(ruta) = If(Peticiones.ContainsKey(ruta), Peticiones(ruta), 0) + 1
        End SyncLock
        Threading.Thread.Sleep(Retraso)
        Dim datos As Byte() = Nothing
        If Ficheros.TryGetValue(ruta, datos) Then
            contexto.Response.ContentLength64 = datos.Length
            If contexto.Request.HttpMethod <> "HEAD" Then contexto.Response.OutputStream.Write(datos, 0, datos.Length)
        Else
            contexto.Response.StatusCode = 404
        End If
        contexto.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _oyente.Close()
    End Sub
End Class
