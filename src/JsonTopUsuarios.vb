' Defines the data-contract shapes of a ranking payload: JsonTopUsuarios bundles the current
' season with lists of top-trophy, top-kill and recent-login entries, and ResultadosTemporada
' keeps top-trophy lists grouped by string key for a past season. TemporadaActual and DiaActual
' fill themselves from the system clock on construction, and each entry type's ObtenerInstancia
' hands out a shallow copy so lists can hold separate rows.
Imports System.Runtime.Serialization
Imports ClasesGeneral

<DataContract()>
Public Class JsonTopUsuarios
    <DataMember()>
    Public _Temporada As TemporadaActual
    <DataMember()>
    Public _TopTrofeos As List(Of UsuarioTopTrofeos) = New List(Of UsuarioTopTrofeos)
    <DataMember()>
    Public _TopMatados As List(Of UsuarioTopMatados) = New List(Of UsuarioTopMatados)
    <DataMember()>
    Public _UltimosLogin As List(Of UsuarioConexion) = New List(Of UsuarioConexion)
End Class

<DataContract()>
Public Class UsuarioTopTrofeos
    <DataMember()>
    Public _NombrePJ As String
    <DataMember()>
    Public _Nivel As Integer
    <DataMember()>
    Public _Clase As String
    <DataMember()>
    Public _Raza As String
    <DataMember()>
    Public _Trofeos As Integer
    <DataMember()>
    Public _Liga As Clanes.Liga
    ''' <summary>
    ''' Not a DataMember, so it is left out of the serialized output.
    ''' </summary>
    Public _ExpActual As Long

    Public Function ObtenerInstancia() As UsuarioTopTrofeos
        Dim res As UsuarioTopTrofeos = New UsuarioTopTrofeos

        Try
            ' Shallow copy: value fields are duplicated, but reference-typed fields stay shared
            ' with the original.
            res = Me.MemberwiseClone()
        Catch ex As Exception
            res = New UsuarioTopTrofeos
        End Try

        Return res
    End Function
End Class

<DataContract()>
Public Class UsuarioTopMatados
    <DataMember()>
    Public _NombrePJ As String
    <DataMember()>
    Public _Nivel As Integer
    <DataMember()>
    Public _Clase As String
    <DataMember()>
    Public _Raza As String
    <DataMember()>
    Public _PersonasMatadas As Integer
    <DataMember()>
    Public _Muertes As Integer

    Public Function ObtenerInstancia() As UsuarioTopMatados
        Dim res As UsuarioTopMatados = New UsuarioTopMatados

        Try
            res = Me.MemberwiseClone()
        Catch ex As Exception
            res = New UsuarioTopMatados
        End Try

        Return res
    End Function
End Class

<DataContract()>
Public Class UsuarioConexion
    <DataMember()>
    Public _NombrePJ As String
    <DataMember()>
    Public _Nivel As Integer
    <DataMember()>
    Public _UltimaConexion As Fecha = New Fecha

    Public Function ObtenerInstancia() As UsuarioConexion
        Dim res As UsuarioConexion = New UsuarioConexion

        Try
            ' If Fecha is a class, the copy shares the same _UltimaConexion object with this one.
            res = Me.MemberwiseClone()
        Catch ex As Exception
            res = New UsuarioConexion
        End Try

        Return res
    End Function
End Class

<DataContract()>
Public Class TemporadaActual
    <DataMember()>
    Public _Temporada As Temporada
    <DataMember()>
    Public _Año As Integer = 2000

    Public Sub New()
        Try
            _Año = DateTime.Now.Year
            ' The month number (1 to 12) is converted implicitly into the Temporada value with the
            ' same number, e.g. month 3 gives Temporada 3.
            _Temporada = DateTime.Now.Month
        Catch ex As Exception

        End Try
    End Sub
End Class

<DataContract()>
Public Class DiaActual
    <DataMember()>
    Public _ID As String = ""
    <DataMember()>
    Public _Fecha As Fecha = New Fecha

    Public Sub New()
        Try
            _Fecha = New Fecha(DateTime.Now)
            ' Builds a year-month-day key zero-padded to 4, 2 and 2 digits, e.g. month 3 and day 9
            ' add "03" and "09", so keys compare in date order as strings.
            _ID += _Fecha._Año.ToString.PadLeft(4, "0"c)
            _ID += _Fecha._Mes.ToString.PadLeft(2, "0"c)
            _ID += _Fecha._Dia.ToString.PadLeft(2, "0"c)
        Catch ex As Exception
        End Try
    End Sub
End Class

<DataContract()>
Public Class ResultadosTemporada
    <DataMember()>
    Public _Temporada As Temporada
    <DataMember()>
    Public _Año As Integer = 2000
    <DataMember()>
    Public _TopJugadoresPorLiga As New Dictionary(Of String, List(Of UsuarioTopTrofeos))
End Class
