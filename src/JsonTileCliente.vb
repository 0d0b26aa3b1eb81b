''' <summary>
''' Clase que define la estructura de un Tile 
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class JsonTileCliente
    ''' <summary>
    ''' Los Triggers de cada tile
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public C As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Los tiles bloqueados.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> Public B As String = ""


End Class
