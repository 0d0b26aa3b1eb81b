#Region "Imports"

Imports System.Runtime.Serialization

#End Region

''' <summary>
''' Informacion que cuelga del PJ que se manda al servidor WEB
''' </summary>
<DataContract()> _
Public Class InfoPersonaje

#Region "Variables Datamember"

    <DataMember()> Public _Nombre As String = ""
    <DataMember()> Public _Clase As String = ""
    <DataMember()> Public _Raza As String = ""
    <DataMember()> Public _Nivel As Integer = 0
    <DataMember()> Public _Ubicacion As New Ubicacion
    <DataMember()> Public _VidaTotal As Integer = 0
    <DataMember()> Public _VidaActual As Integer = 0
    <DataMember()> Public _ManaTotal As Integer = 0
    <DataMember()> Public _ManaActual As Integer = 0
    <DataMember()> Public _AtributoPrincipal As String = ""
    <DataMember()> Public _Rol As RolUsuario = RolUsuario.Nada
    ''' <summary>
    ''' This field has no DataMember, so it is left out of serialization. It travels only inside the
    ''' text built by InfoPersonajes.Paquete.
    ''' </summary>
    Public _InfoEnParty As New InfoEnParty

    ''' <summary>
    ''' Party counters. Each one is zero until it is set.
    ''' </summary>
    Public Class InfoEnParty
        Public _CriaturasMatadas As Integer
        Public _DañosCuracionesHechas As Integer
        Public _DañoRecibido As Integer
    End Class

#End Region

#Region "Serializacion"

    ''' <summary>
    ''' Deserialization skips the field initializers, so the party counters start again at zero here.
    ''' </summary>
    <OnDeserializing()> _
    Private Sub AlDeserializar(_Contexto As StreamingContext)
        Try
            _InfoEnParty = New InfoEnParty
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
