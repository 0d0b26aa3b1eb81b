' Carries a blocked entry's IP, name and mail address as data-contract fields and formats them
' into one notice line.
Imports System.Runtime.Serialization

<DataContract()>
Public Class InfoBloqueado
    <DataMember()>
    Public _IP As String
    <DataMember()>
    Public _Nombre As String
    <DataMember()>
    Public _Correo As String

    Public Sub New(IP As String, Nombre As String, Correo As String)
        _Nombre = Nombre
        _IP = IP
        _Correo = Correo
    End Sub

    Public Function ObtenerTexto() As String
        Dim res As String = ""

        Try
            ' Nothing fields add no text; VB treats them as empty here.
            res = "Nuevo bloqueado: " + _Nombre + ". Correo:" + _Correo + ". Ip: " + _IP
        Catch ex As Exception

        End Try

        Return res
    End Function
End Class
