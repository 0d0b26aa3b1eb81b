''' <summary>
''' Holds a date and time as separate integer fields plus display strings, and is serializable by
''' data contract. It is built from a Date (the current moment by default) or from a
''' "year-month-day-hour-minute-second" string. Paquete writes that same dash format back only when
''' _SeteoOk was set, so a failed parse yields an empty packet. ObtenerFecha rebuilds a Date from
''' the integer fields.
''' </summary>
<System.Runtime.Serialization.DataContract()> Public Class Fecha
    <System.Runtime.Serialization.DataMember()> Public _FechaString As String = ""
    <System.Runtime.Serialization.DataMember()> Public _HoraString As String = ""
    <System.Runtime.Serialization.DataMember()> Public _Año As Integer = 0
    <System.Runtime.Serialization.DataMember()> Public _Mes As Integer = 0
    <System.Runtime.Serialization.DataMember()> Public _Dia As Integer = 0
    <System.Runtime.Serialization.DataMember()> Public _Hora As Integer = 0
    <System.Runtime.Serialization.DataMember()> Public _Minuto As Integer = 0
    <System.Runtime.Serialization.DataMember()> Public _Segundo As Integer = 0
    ''' <summary>
    ''' This flag is not a data member, so it is not carried through serialization.
    ''' </summary>
    Public _SeteoOk As Boolean = False
    Public Sub New()
        Me.New(Date.Now)
    End Sub
    Public Sub New(ByVal _FechaPar As Date)
        Try
            ' Short date and long time text follow the current culture's formats.
            _FechaString = _FechaPar.ToShortDateString
            _HoraString = _FechaPar.ToLongTimeString
            _Año = _FechaPar.Year
            _Mes = _FechaPar.Month
            _Dia = _FechaPar.Day
            _Hora = _FechaPar.Hour
            _Minuto = _FechaPar.Minute
            _Segundo = _FechaPar.Second
            _SeteoOk = True
        Catch ex As Exception
        End Try
    End Sub
    Public Sub New(ByVal _Cadena As String)
        Try
            _Cadena = _Cadena.Trim
            Dim Partes() As String = _Cadena.Split("-")
            ' Only exactly six dash-separated parts are accepted. Any other count leaves every
            ' field at zero and _SeteoOk False.
            If Partes.Length = 6 Then
                _Año = CInt(Partes(0))
                _Mes = CInt(Partes(1))
                _Dia = CInt(Partes(2))
                _Hora = CInt(Partes(3))
                _Minuto = CInt(Partes(4))
                _Segundo = CInt(Partes(5))
                ' Building the Date validates the ranges. An impossible value such as month 13
                ' throws and is caught, leaving _SeteoOk False even though the integer fields
                ' already hold the parsed numbers.
                Dim _Fecha As New Date(_Año, _Mes, _Dia, _Hora, _Minuto, _Segundo)
                _FechaString = _Fecha.ToShortDateString
                _HoraString = _Fecha.ToLongTimeString
                _SeteoOk = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Function Paquete() As String
        Dim _Sal As String = ""
        Try
            If _SeteoOk = True Then
                ' Numbers are not zero-padded, so a month of 3 is written as "3", which the string
                ' constructor reads back unchanged.
                _Sal = _Año & "-" & _Mes & "-" & _Dia & "-" & _Hora & "-" & _Minuto & "-" & _Segundo
            End If
        Catch ex As Exception
        End Try
        Return _Sal
    End Function
    Public Function ObtenerFecha() As Date
        ' The current moment is returned when the fields don't form a valid date, for example all
        ' zeros after a failed parse.
        Dim _Sal As Date = Date.Now
        Try
            _Sal = New Date(_Año, _Mes, _Dia, _Hora, _Minuto, _Segundo)
        Catch ex As Exception
        End Try
        Return _Sal
    End Function
    Public Function ObtenerInstancia() As Fecha
        Dim _Sal As Fecha = New Fecha
        Try
            ' The shallow copy is independent because every field is a value type or an immutable
            ' string.
            _Sal = Me.MemberwiseClone
        Catch ex As Exception
            _Sal = New Fecha
        End Try
        Return _Sal
    End Function
End Class
