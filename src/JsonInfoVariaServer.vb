' Serializable server status snapshot. It holds start dates, two version strings, the created
' characters, the last check text, an on/off flag with an HTML fragment for each state, and the
' server time.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class JsonInfoVariaServer

#Region "Variables Datamember"

    <DataMember()> Public _InicioServer As New Fecha
    <DataMember()> Public _InicioVersion As New Fecha
    <DataMember()> Public _Version3 As String = ""
    <DataMember()> Public _Version4 As String = ""
    <DataMember()> Public _PjCreados As New List(Of JsonCuenta)
    <DataMember()> Public _UltimoChequeo As String = ""
    <DataMember()> Public _ServerOn As Boolean = True
    <DataMember()> Public _HtmlServerOff As String = "<span class='cRed B'>OFF</span>"
    <DataMember()> Public _HtmlServerOn As String = "<span class='cVerde B'>ON</span>"
    <DataMember()> Public _HoraServidor As New Fecha

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' _Version4 is _V followed directly by _V1 with no separator, so _Version3 is its prefix. If
    ''' the Fecha constructor throws, both version strings stay empty.
    ''' </summary>
    Public Sub New(_FechaVersion As Date, _V As String, _V1 As String)
        Try
            _InicioVersion = New Fecha(_FechaVersion)
            _Version3 = _V
            _Version4 = _V & _V1
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
