' Stand-in for the game's web site: prints each request it receives (method, path, headers, body)
' and answers 200 with that same body. It runs until it is stopped.

Imports System.IO
Imports System.Net
Imports System.Text

Module Programa

    Sub Main(ByVal _Argumentos As String())
        Dim _Prefijo As String = If(_Argumentos.Length > 0, _Argumentos(0), "http://127.0.0.1:8080/")
        Dim _Escucha As New HttpListener
        _Escucha.Prefixes.Add(_Prefijo)
        _Escucha.Start()
        Console.WriteLine("Escuchando en " & _Prefijo)
        Do
            Try
                Dim _Contexto As HttpListenerContext = _Escucha.GetContext
                Dim _Pedido As HttpListenerRequest = _Contexto.Request
                Dim _Cuerpo As String = New StreamReader(_Pedido.InputStream, Encoding.UTF8).ReadToEnd
                Console.WriteLine(_Pedido.HttpMethod & " " & _Pedido.Url.AbsolutePath)
                For Each _Cabecera As String In _Pedido.Headers.AllKeys
                    Console.WriteLine(_Cabecera & ": " & _Pedido.Headers(_Cabecera))
                Next
                Console.WriteLine(_Cuerpo)
                Dim _Respuesta As Byte() = Encoding.UTF8.GetBytes(_Cuerpo)
                _Contexto.Response.ContentType = "application/json"
                _Contexto.Response.ContentLength64 = _Respuesta.Length
                _Contexto.Response.KeepAlive = False
                _Contexto.Response.OutputStream.Write(_Respuesta, 0, _Respuesta.Length)
                _Contexto.Response.Close()
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

End Module
