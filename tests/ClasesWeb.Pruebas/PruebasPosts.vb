Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading.Tasks

Public Class PruebasPosts

    Private Const _Json As String = "{""nombre"":""Año ñandú""}"

    ''' <summary>
    ''' A listener on 127.0.0.1 and a free port that records each request and answers _Cantidad of
    ''' them: 500 under /error, else 200 with "recibido:" and the body.
    ''' </summary>
    Private Shared Function Escuchar(_Cantidad As Integer, ByRef _Url As String, _Recibidos As List(Of String)) As Task
        ' Port 0 lets the operating system pick a free port. It is released at once so that
        ' HttpListener can take the same URL.
        Dim _Puerto As New TcpListener(IPAddress.Loopback, 0)
        _Puerto.Start()
        _Url = "http://127.0.0.1:" & CType(_Puerto.LocalEndpoint, IPEndPoint).Port & "/"
        _Puerto.Stop()
        Dim _Escucha As New HttpListener
        _Escucha.Prefixes.Add(_Url)
        _Escucha.Start()
        ' The loop serves exactly _Cantidad requests and then closes the listener, so a test's
        ' Wait ends only after that many calls have reached it.
        Return Task.Run(Sub()
                            For i As Integer = 1 To _Cantidad
                                Dim _Contexto = _Escucha.GetContext
                                Dim _Pedido = _Contexto.Request
                                ' The body is read as UTF-8, which matches the ñ and the accented
                                ' letters in _Json.
                                Dim _Cuerpo = New StreamReader(_Pedido.InputStream, Encoding.UTF8).ReadToEnd
                                _Recibidos.Add(_Pedido.HttpMethod & " " & _Pedido.Url.AbsolutePath & " " & _Pedido.ContentType & " " & _Pedido.Headers("X-Clave") & " " & _Cuerpo)
                                Dim _Respuesta = Encoding.UTF8.GetBytes("recibido:" & _Cuerpo)
                                _Contexto.Response.StatusCode = If(_Pedido.Url.AbsolutePath = "/error", 500, 200)
                                _Contexto.Response.ContentLength64 = _Respuesta.Length
                                ' A fixed ContentLength64 and no keep-alive let the client read
                                ' the whole reply and then end the connection.
                                _Contexto.Response.KeepAlive = False
                                _Contexto.Response.OutputStream.Write(_Respuesta, 0, _Respuesta.Length)
                                _Contexto.Response.Close()
                            Next
                            _Escucha.Close()
                        End Sub)
    End Function

    <Fact>
    Public Sub PostearInfo_EnviaElJsonYDevuelveLaRespuesta()
        Dim _Url As String = "", _Recibidos As New List(Of String)
        Dim _Tarea = Escuchar(1, _Url, _Recibidos)
        ' The header text X-Clave/abc is split at the slash into a name and a value, and the body
        ' goes out as application/json. The reply body is returned unchanged.
        Assert.Equal("recibido:" & _Json, Posts.PostearInfo(_Url, {"X-Clave/abc"}.ToList, _Json))
        Assert.True(_Tarea.Wait(10000))
        ' _Recibidos is filled on the listener's thread, so it is read only after Wait.
        Assert.Equal("POST / application/json abc " & _Json, _Recibidos.Single)
    End Sub

    <Fact>
    Public Sub PostearInfo_VacioSiNoHayJsonHayErrorOLaCabeceraNoTieneBarra()
        Dim _Url As String = "", _Recibidos As New List(Of String)
        Dim _Tarea = Escuchar(2, _Url, _Recibidos)
        ' Four calls are made but the listener expects only two. An empty JSON and a header
        ' without a slash return an empty string without sending, so the first request to arrive
        ' is the one to /error, whose 500 also gives an empty string.
        Assert.Equal("", Posts.PostearInfo(_Url, New List(Of String), ""))
        Assert.Equal("", Posts.PostearInfo(_Url, {"SinBarra"}.ToList, _Json))
        Assert.Equal("", Posts.PostearInfo(_Url & "error", New List(Of String), _Json))
        Assert.Equal("recibido:{}", Posts.PostearInfo(_Url, New List(Of String), "{}"))
        Assert.True(_Tarea.Wait(10000))
        Assert.Equal(2, _Recibidos.Count)
        Assert.StartsWith("POST /error ", _Recibidos(0))
    End Sub

End Class
