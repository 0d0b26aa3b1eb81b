''' <summary>
''' Data contract describing a set of maps together with overall dimensions. Each map has a name, a
''' continent, a list of creep names, X/Y coordinates, and dungeon and hidden flags. JsonMapa can
''' return a member-wise copy, and Dimension supplies the X/Y pair used in both places.
''' </summary>
<System.Runtime.Serialization.DataContract()> Public Class JsonMapas
    <System.Runtime.Serialization.DataMember()> Public _Mapas As New List(Of JsonMapa)
    <System.Runtime.Serialization.DataMember()> Public _Dimensiones As New Dimension
End Class
<System.Runtime.Serialization.DataContract()> Public Class JsonMapa
    <System.Runtime.Serialization.DataMember()> Public _Nombre As String = ""
    <System.Runtime.Serialization.DataMember()> Public _Continente As String = ""
    <System.Runtime.Serialization.DataMember()> Public _Creeps As New List(Of String)
    <System.Runtime.Serialization.DataMember()> Public _Coordenadas As New Dimension
    <System.Runtime.Serialization.DataMember()> Public _EsDungeon As Boolean = False
    <System.Runtime.Serialization.DataMember()> Public _MapaOculto As Boolean = False
    Public Function ObtenerInstancia() As JsonMapa
        Dim _Sal As JsonMapa = New JsonMapa
        Try
            ' The copy is shallow, so _Creeps and _Coordenadas are the same objects as in the
            ' original, and changes to them through either instance show in both.
            _Sal = Me.MemberwiseClone
        Catch ex As Exception
            _Sal = New JsonMapa
        End Try
        Return _Sal
    End Function
End Class
''' <summary>
''' X and Y default to zero when not set or absent from the data.
''' </summary>
<System.Runtime.Serialization.DataContract()> Public Class Dimension
    <System.Runtime.Serialization.DataMember()> Public X As Integer
    <System.Runtime.Serialization.DataMember()> Public Y As Integer
End Class
