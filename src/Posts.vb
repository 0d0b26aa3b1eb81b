' Posts a JSON string with caller-supplied headers and returns the response body, or an empty
' string if nothing is sent or the call fails.
Imports System.Net
Imports ClasesGeneral

Public Class Posts
    Public Shared Function PostearInfo(_UrlPost As String, _Headers As List(Of String), _JsonSerializado As String) As String
        Dim resul As String = ""

        Try
            If _JsonSerializado <> "" Then
                Using request As New WebClient
                    request.Headers.Clear()
                    request.Encoding = System.Text.Encoding.UTF8
                    request.Headers(HttpRequestHeader.ContentType) = "application/json"
                    For Each Header As String In _Headers
                        ' Each header is "Name/Value"; only the first two slash-separated parts
                        ' count, and a header without a slash throws and makes the method return
                        ' empty.
                        request.Headers(Header.Split("/"c)(0)) = Header.Split("/"c)(1)
                    Next

                    Try
                        resul = request.UploadString(_UrlPost, "POST", _JsonSerializado)
                    Catch ex As WebException
                    End Try
                End Using
            End If
        Catch ex As Exception

        End Try

        Return resul
    End Function
End Class
