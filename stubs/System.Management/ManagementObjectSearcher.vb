' Stand-in for Windows' WMI (System.Management), used off Windows: answers the Win32_OperatingSystem,
' Win32_ComputerSystem and Win32_Processor queries from this machine (/etc/os-release, /proc, /sys).

Imports System.IO
Imports System.Runtime.InteropServices

Public Class ManagementObjectSearcher
    Implements IDisposable

    Private _Consulta As String = ""

    Public Sub New(ByVal _Query As String)
        _Consulta = _Query
    End Sub

    ''' <summary>
    ''' One object for a known class after FROM; a query it does not know gives no objects. A value
    ''' the machine lacks is "" ("0" for the numbers).
    ''' </summary>
    Public Function [Get]() As List(Of ManagementObject)
        Dim _Objetos As New List(Of ManagementObject)
        Try
            Dim _Objeto As New ManagementObject
            ' Only the word after FROM is read, so the SELECT list and any WHERE clause are
            ' ignored and every property below is set. WMI, by contrast, returns only the selected
            ' properties and filters by WHERE.
            Dim _Partes() As String = _Consulta.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim _Clase As String = ""
            For i As Integer = 0 To _Partes.Length - 2
                If _Partes(i).ToUpper = "FROM" Then _Clase = _Partes(i + 1).ToLower
            Next

            Select Case _Clase
                Case "win32_operatingsystem"
                    _Objeto._Propiedades("name") = ValorDeArchivo("/etc/os-release", "PRETTY_NAME", "="c).Trim(""""c)
                    _Objeto._Propiedades("version") = Environment.OSVersion.Version.ToString
                    _Objeto._Propiedades("csname") = Environment.MachineName
                    _Objeto._Propiedades("windowsdirectory") = Environment.SystemDirectory
                Case "win32_computersystem"
                    _Objeto._Propiedades("manufacturer") = LeerArchivo("/sys/class/dmi/id/sys_vendor")
                    _Objeto._Propiedades("model") = LeerArchivo("/sys/class/dmi/id/product_name")
                    _Objeto._Propiedades("systemtype") = RuntimeInformation.OSArchitecture.ToString
                    Dim _Kb As Decimal = 0
                    Decimal.TryParse(ValorDeArchivo("/proc/meminfo", "MemTotal", ":"c).Replace("kB", "").Trim, _Kb)
                    ' The memory total is stored as a string, whereas WMI gives
                    ' TotalPhysicalMemory as an unsigned 64-bit number.
                    _Objeto._Propiedades("totalphysicalmemory") = (_Kb * 1024).ToString
                Case "win32_processor"
                    Dim _MHz As Decimal = 0
                    If Not Decimal.TryParse(ValorDeArchivo("/proc/cpuinfo", "cpu MHz", ":"c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, _MHz) Then
                        Decimal.TryParse(LeerArchivo("/sys/devices/system/cpu/cpu0/cpufreq/cpuinfo_max_freq"), _MHz)
                        _MHz = _MHz / 1000
                    End If
                    _Objeto._Propiedades("CurrentClockSpeed") = Math.Round(_MHz).ToString
                ' An unknown class gives an empty list here, whereas WMI raises an invalid-class
                ' error.
                Case Else
                    Return _Objetos
            End Select
            _Objetos.Add(_Objeto)
        Catch ex As Exception

        End Try
        Return _Objetos
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    Private Shared Function LeerArchivo(ByVal _Ruta As String) As String
        Dim _Texto As String = ""
        Try
            If File.Exists(_Ruta) Then _Texto = File.ReadAllText(_Ruta).Trim
        Catch ex As Exception

        End Try
        Return _Texto
    End Function

    ''' <summary>
    ''' The text after the separator on the first line whose key is _Clave, or "".
    ''' </summary>
    Private Shared Function ValorDeArchivo(ByVal _Ruta As String, ByVal _Clave As String, ByVal _Separador As Char) As String
        Dim _Valor As String = ""
        Try
            For Each _Linea As String In LeerArchivo(_Ruta).Split(ControlChars.Lf)
                Dim _Pos As Integer = _Linea.IndexOf(_Separador)
                If _Pos > 0 AndAlso _Linea.Substring(0, _Pos).Trim = _Clave Then
                    _Valor = _Linea.Substring(_Pos + 1).Trim
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return _Valor
    End Function

End Class
