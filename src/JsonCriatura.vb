' Describes a creature type as a data contract: attack behavior, health, level, melee damage
' range, the names of spells it uses and three per-point text values.
Imports System.Runtime.Serialization

<DataContract()> _
Public Class JsonCriatura
    <System.Runtime.Serialization.DataMember()> Public _Tipo As String
    <DataMember()> Public _Envenena As Boolean
    <DataMember()> Public _Critico As Boolean
    <DataMember()> Public _IntervaloAtaque As Integer
    <DataMember()> Public _ExpPorPuntoDeVida As Integer
    <DataMember()> Public _Vida As Integer
    <DataMember()> Public _Nivel As Integer
    <DataMember()> Public _DañoMeleBasicoMin As Integer
    <DataMember()> Public _DañoMeleBasicoMax As Integer

    <DataMember()> Public _HechizosQueUsa As New List(Of String)

    <DataMember()> Public _ReflejoPV As String
    <DataMember()> Public _RoboVidaPV As String
    <DataMember()> Public _RoboManaPV As String

    ''' <summary>
    ''' Shallow copy: _HechizosQueUsa is the same list in the copy and the original, so adding a
    ''' spell to one shows in both. If cloning throws, a new default creature is returned.
    ''' </summary>
    Public Function ObtenerInstancia() As JsonCriatura
        Dim _Instancia As New JsonCriatura()

        Try
            _Instancia = MyBase.MemberwiseClone
        Catch ex As Exception
            _Instancia = New JsonCriatura()
        End Try

        Return _Instancia
    End Function
End Class
