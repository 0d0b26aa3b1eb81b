' Holds the public state of a mission: its kind in _Caso, its return point, its reward amounts and
' dictionaries, and one target and progress pair for each kind of goal. The progress methods
' compare each pair, or the two creep dictionaries, to decide completion, and the copy method
' duplicates this state.
Imports ClasesWeb.ISC
Imports ClasesWeb.Socket
Partial Public Class Mision

    Public _Id As Single

    Public _Nombre As String

    Public _Descripcion As String

    Public _NpcRetorno As String

    Public _UbicacionRetorno As New Ubicacion

    Public _Caso As CasoMision = CasoMision.Nada

    Public _CampoPivot As String = ""

    Public _Datos As Object

    Public _NivelesPermitidos As New List(Of Integer)

    Public _PremioOro As Integer

    Public _PremioExp As Integer

    Public _PremioConsumible As New Dictionary(Of Integer, Integer)

    Public _PremioItem As New Dictionary(Of Integer, Integer)

    Public _PremioHechizo As New Dictionary(Of Integer, Integer)

    Public _RecompensaReclamada As Boolean = False

    ''' <summary>
    ''' Required kill count per creep id. Its keys decide which ids the progress dictionary is reset
    ''' to.
    ''' </summary>
    Public _CreepsIdCantidad As New Dictionary(Of Integer, Integer)

    Public _MapasSugeridos As New Generic.List(Of String)

    ''' <summary>
    ''' Kills so far per creep id. The progress methods set it to zero, load it from text, or
    ''' increment it.
    ''' </summary>
    Public _CreepsCantidadEstado As New Dictionary(Of Integer, Integer)

    Public _Completa As Boolean = False

    Public _UbicacionADescubrir As New Ubicacion

    Public _RadioVisionDescubrir As Integer = 7

    Public _LugarDescubierto As Boolean = False

    Public _MiniBossesPorMatar As Integer

    Public _MiniBossesMatados As Integer

    Public _Mapa As String = ""

    Public _JoyasPorFusionar As Integer

    Public _JoyasFusionadas As Integer

    Public _ElementosPorFusionar As Integer

    Public _ElementosFusionados As Integer

    Public _MooMooPorGanar As Integer

    Public _MooMooGanados As Integer

    Public _CraftTinte As Integer = 1

    Public _CraftTinteRealizados As Integer = 0

End Class
