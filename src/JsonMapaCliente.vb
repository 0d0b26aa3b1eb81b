''' <summary>
''' La clase que realmente se serializa a JSON.
''' Contiene todos los strings comprimidos. 
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class JsonMapaCliente

    ''' <summary>
    ''' Each DataMember takes its field name as the JSON key, so renaming a field here changes the
    ''' key the client reads. This one starts as an empty string, so the name is not sent as null
    ''' unless set to Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public _Nombre As String = ""
    'Key: TilePos X|TilePos Y
    <System.Runtime.Serialization.DataMemberAttribute()> Public _Tiles As New Dictionary(Of String, JsonTileCliente)

    ''' <summary>
    ''' Cada símbolo representa si el tile es bloqueado para los personajes.
    ''' 1 = Bloqueado para todo el mundo
    ''' 2 = Bloqueado para los personajes descendientes de Romanos 
    ''' 3 = Bloqueado para los personajes descendientes de Bárbaros
    ''' 4 = Bloqueado para los personajes leales a la fe cristiana
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public _Bloqueados As String
    ''' <summary>
    ''' Cada símbolo representa un tile por el que el cliente lo considerará transitable. 
    ''' 1 = Si el cliente tiene estos tiles en la tabla _Bloqueado, la tabla _Navegables los marcará como "no bloqueados" para efectos del pathfinding. 
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public _Navegables As String
    ''' <summary>
    ''' Los tiles que hay que OCULTAR, ya que tienen techos por arriba
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public _TilesQueOcultanTechos As String
    ''' <summary>
    ''' Los tiles que tienen luz. Para mostrar un cuadrado dorado encima
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public _TilesQueTienenLuz As String

    'De acá hasta abajo los tiles para minar/arar tierra.
    <System.Runtime.Serialization.DataMemberAttribute()> Public _TilesMadera As String
    ''' <summary>
    ''' These strings and the other tables with no initializer stay Nothing, and are written to JSON
    ''' as null until assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public _TilesOro As String
    <System.Runtime.Serialization.DataMemberAttribute()> Public _TilesPiedra As String
    <System.Runtime.Serialization.DataMemberAttribute()> Public _TilesDiamante As String


End Class
