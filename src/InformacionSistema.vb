' Captures a snapshot of the machine for serialization: the constructor runs three WMI queries in
' turn (operating system, computer system, processor) and copies selected properties into the
' public string and decimal fields. Before that body runs, the field initializers have already
' built an InformacionPC, whose constructors read the computer name, clocks, memory figures and OS
' details through My.Computer, and a Fecha. Every constructor here swallows its exceptions, so a
' failure midway leaves the remaining fields at Nothing, zero or their initial values rather than
' aborting construction. The nested ObtenerInstancia methods return shallow copies.
Imports System.Management

<System.Runtime.Serialization.DataContract()> _
Public Class InformacionSistema
    <System.Runtime.Serialization.DataMember()> Public _strComputerName As String
    <System.Runtime.Serialization.DataMember()> Public _strManufacturer As String
    <System.Runtime.Serialization.DataMember()> Public _StrModel As String
    <System.Runtime.Serialization.DataMember()> Public _strOSName As String
    <System.Runtime.Serialization.DataMember()> Public _strOSVersion As String
    <System.Runtime.Serialization.DataMember()> Public _strSystemType As String
    <System.Runtime.Serialization.DataMember()> Public _strTPM As String
    <System.Runtime.Serialization.DataMember()> Public _strWindowsDir As String
    ''' <summary>
    ''' Filled from the processor's CurrentClockSpeed text, which is converted implicitly to Decimal
    ''' when assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> Public _decVelocidadProcesador As Decimal

    ''' <summary>
    ''' Built before the constructor body runs the WMI queries, so its memory and clock readings
    ''' come from that moment.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> Public _InformacionPC As New InformacionPC
    <System.Runtime.Serialization.DataMember()> Public _Fecha As New Fecha

    Public Sub New()
        Try
            Dim objManagementObject As New ManagementObject
            Dim objManagementObjectSearcher As New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")

            ' Each returned row overwrites the fields, so if the query yields several instances
            ' only the last one's values remain.
            For Each objManagementObject In objManagementObjectSearcher.Get
                _strOSName = objManagementObject("name").ToString.Trim
                _strOSVersion = objManagementObject("version").ToString.Trim
                _strComputerName = objManagementObject("csname").ToString.Trim
                _strWindowsDir = objManagementObject("windowsdirectory").ToString.Trim
            Next
            'End objetos del sistema operativo

            objManagementObjectSearcher.Dispose()
            objManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")
            For Each objManagementObject In objManagementObjectSearcher.Get
                _strManufacturer = objManagementObject("manufacturer").ToString.Trim
                _StrModel = objManagementObject("model").ToString.Trim
                _strSystemType = objManagementObject("systemtype").ToString.Trim
                ' Stored as the text WMI reports, the total physical memory in bytes, unlike the
                ' MiB figures kept in Info.
                _strTPM = objManagementObject("totalphysicalmemory").ToString.Trim
            Next
            'End objetos del Sistema

            objManagementObjectSearcher.Dispose()
            objManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_Processor")

            For Each objManagementObject In objManagementObjectSearcher.Get
                _decVelocidadProcesador = objManagementObject("CurrentClockSpeed").ToString.Trim
            Next
            'End objetos del procesador

            objManagementObjectSearcher.Dispose()
            objManagementObjectSearcher = Nothing
            objManagementObject.Dispose()
            objManagementObject = Nothing


        Catch ex As Exception

        End Try
    End Sub

#Region "Clases"
    <System.Runtime.Serialization.DataContract()> _
    Public Class InformacionPC
        <System.Runtime.Serialization.DataMember()> Public _Name As String = ""
        <System.Runtime.Serialization.DataMember()> Public _Clock As New Clock
        <System.Runtime.Serialization.DataMember()> Public _Info As New Info

        Public Sub New()
            Try
                _Name = My.Computer.Name
                ' DateTime.ToString uses the current culture's default format, so the layout of
                ' both clock strings depends on the machine's regional settings.
                _Clock._GmtTime = My.Computer.Clock.GmtTime.ToString
                _Clock._LocalTime = My.Computer.Clock.LocalTime.ToString
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Returns a shallow copy: _Clock and _Info are the same objects in the copy and the
        ''' original, so changing them through the copy changes the original too. The fresh instance
        ''' built first, which reads the machine data again, is returned only if cloning throws.
        ''' </summary>
        Public Function ObtenerInstancia() As InformacionPC
            Dim _instancia As New InformacionPC()

            Try
                _instancia = Me.MemberwiseClone()
            Catch ex As Exception
            End Try

            Return _instancia
        End Function
        <System.Runtime.Serialization.DataContract()> _
        Public Class Info
            <System.Runtime.Serialization.DataMember()> Public _MemoriaFisicaTotal As ULong = 0
            <System.Runtime.Serialization.DataMember()> Public _MemoriaVirtualTotal As ULong = 0
            <System.Runtime.Serialization.DataMember()> Public _MemoriaFisicaDisponible As ULong = 0
            <System.Runtime.Serialization.DataMember()> Public _MemoriaVirtualDisponible As ULong = 0
            <System.Runtime.Serialization.DataMember()> Public _PorcentajeUsadoMemoriaFisica As Integer = 0
            <System.Runtime.Serialization.DataMember()> Public _PorcentajeUsadoMemoriaVirtual As Integer = 0
            <System.Runtime.Serialization.DataMember()> Public _UICulture As String = ""
            <System.Runtime.Serialization.DataMember()> Public _OSNombre As String = ""
            <System.Runtime.Serialization.DataMember()> Public _OSPlataforma As String = ""
            <System.Runtime.Serialization.DataMember()> Public _OSVersion As String = ""

            Public Sub New()
                Try
                    ' Each byte count is divided by 1048576 to give MiB, and the Double result is
                    ' rounded on conversion to ULong, so 8589934592 bytes becomes 8192.
                    _MemoriaFisicaTotal = My.Computer.Info.TotalPhysicalMemory / 1048576
                    _MemoriaVirtualTotal = My.Computer.Info.TotalVirtualMemory / 1048576
                    _MemoriaFisicaDisponible = My.Computer.Info.AvailablePhysicalMemory / 1048576
                    _MemoriaVirtualDisponible = My.Computer.Info.AvailableVirtualMemory / 1048576
                    ' Used percentage is 100 minus the available share: with 2048 MiB free of
                    ' 8192, 100 - 204800/8192 = 75, rounded when stored as Integer. A total of
                    ' zero makes the result non-finite, its conversion throws, and the catch
                    ' leaves this and every later field at its default.
                    _PorcentajeUsadoMemoriaFisica = 100 - (_MemoriaFisicaDisponible * 100) / _MemoriaFisicaTotal
                    _PorcentajeUsadoMemoriaVirtual = 100 - (_MemoriaVirtualDisponible * 100) / _MemoriaVirtualTotal
                    _OSNombre = My.Computer.Info.OSFullName
                    _OSPlataforma = My.Computer.Info.OSPlatform
                    _OSVersion = My.Computer.Info.OSVersion
                    _UICulture = My.Computer.Info.InstalledUICulture.DisplayName
                Catch ex As Exception

                End Try
            End Sub

            Public Function ObtenerInstancia() As Info
                Dim _instancia As New Info()

                Try
                    _instancia = Me.MemberwiseClone()
                Catch ex As Exception
                End Try

                Return _instancia
            End Function
        End Class
        <System.Runtime.Serialization.DataContract()> _
        Public Class Clock
            <System.Runtime.Serialization.DataMember()> Public _GmtTime As String = ""
            <System.Runtime.Serialization.DataMember()> Public _LocalTime As String = ""


            ''' <summary>
            ''' The class holds only strings, so the shallow copy shares nothing that can be changed
            ''' in place.
            ''' </summary>
            Public Function ObtenerInstancia() As Clock
                Dim _instancia As New Clock()

                Try
                    _instancia = Me.MemberwiseClone()
                Catch ex As Exception
                End Try

                Return _instancia
            End Function
        End Class

    End Class

#End Region

End Class
