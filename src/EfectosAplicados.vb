''' <summary>
''' Keeps a list of effect codes and converts it to and from a slash-separated text packet. Paquete
''' writes each effect's integer value followed by "/", and SetearConPaquete clears the list and
''' rebuilds it from such text, so the two round-trip. Exceptions in either are caught and ignored.
''' </summary>
Public Class EfectosAplicados
    Public Enum Tipos
        Nada = 0
        Invisibilidad = 1
        Vida100k = 2
    End Enum
    Public _Lista As New List(Of Tipos)
    Public Function Paquete() As String
        Dim _Sal As String = ""
        Try
            For Each _Item As Tipos In _Lista
                ' The enum is concatenated as its integer value, so Invisibilidad then Vida100k
                ' gives "1/2/", with a trailing slash.
                _Sal &= _Item & "/"
            Next
        Catch ex As Exception
        End Try
        Return _Sal
    End Function
    Public Sub SetearConPaquete(ByVal _Paquete As String)
        Try
            _Lista.Clear()
            Dim Partes() As String = _Paquete.Split("/")
            For Each Parte As String In Partes
                Dim _Valor As Integer = 0
                ' The empty piece after the trailing slash fails TryParse and is skipped. Any
                ' integer that parses is added, even one outside the declared members.
                If Integer.TryParse(Parte, _Valor) Then
                    _Lista.Add(CType(_Valor, Tipos))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
