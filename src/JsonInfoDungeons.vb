''' <summary>
''' Carries a dated list of dungeon states for serialization; each Dungeon records whether it is
''' open, its next opening, entry cost, players inside, wave, allowed levels, access points and the
''' living mini bosses by level.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class JsonInfoDungeons
    <System.Runtime.Serialization.DataMember()> Public _FechaPost As Fecha
    <System.Runtime.Serialization.DataMember()> Public _Dungeons As List(Of Dungeon)

    Public Sub New()
        _FechaPost = New Fecha
        _Dungeons = New List(Of Dungeon)
    End Sub

End Class

<System.Runtime.Serialization.DataContract()> _
Public Class Dungeon
    <System.Runtime.Serialization.DataMember()> Public _Nombre As String
    <System.Runtime.Serialization.DataMember()> Public _Activo As Boolean
    <System.Runtime.Serialization.DataMember()> Public _ProximaApertura As Fecha
    <System.Runtime.Serialization.DataMember()> Public _CostoEntrada As Integer
    <System.Runtime.Serialization.DataMember()> Public _PJsJugando As List(Of String)
    <System.Runtime.Serialization.DataMember()> Public _Oleada As String
    <System.Runtime.Serialization.DataMember()> Public _NivelesPermitidos As String
    <System.Runtime.Serialization.DataMember()> Public _PuntosAcceso As List(Of String)
    <System.Runtime.Serialization.DataMember()> Public _MiniBossesVivos As List(Of InfoMiniBoss)

    Public Sub New()
        _Nombre = ""
        _Activo = False
        _ProximaApertura = New Fecha
        _CostoEntrada = 0
        _PJsJugando = New List(Of String)
        _Oleada = ""
        _NivelesPermitidos = ""
        _MiniBossesVivos = New List(Of InfoMiniBoss)
    End Sub

    ''' <summary>
    ''' Shallow copy: the lists and the _ProximaApertura Fecha are shared with the original, so
    ''' editing players or mini bosses through the copy edits both. If cloning throws, a new default
    ''' Dungeon is returned.
    ''' </summary>
    Public Function ObtenerInstancia() As Dungeon
        Dim _Instancia As New Dungeon

        Try
            _Instancia = MyBase.MemberwiseClone
        Catch ex As Exception
            _Instancia = New Dungeon
        End Try

        Return _Instancia
    End Function

End Class

Public Class InfoMiniBoss
    ''' <summary>
    ''' Counts how many mini bosses of this level are still alive.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> Public _Nivel As Integer
    <System.Runtime.Serialization.DataMember()> Public _CantidadVivos As Integer

    Public Sub New()
        _Nivel = 0
        _CantidadVivos = 0
    End Sub
End Class
