''' <summary>
''' Adds a name, type and location to the merchant data it inherits from NpcComerciante.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class NPCVario
    Inherits NpcComerciante

    <System.Runtime.Serialization.DataMember()> Public _Nombre As String
    <System.Runtime.Serialization.DataMember()> Public _Tipo As TipoNPC
    <System.Runtime.Serialization.DataMember()> Public _Ubicacion As Ubicacion

    Public Sub New()
        _Nombre = ""
        _Tipo = TipoNPC.Nada
        _Ubicacion = New Ubicacion
    End Sub

    Public Function ObtenerInstancia() As NPCVario
        Dim _Instancia As New NPCVario

        Try
            ' The copy gets its own Ubicacion, but the inherited _ItemsVenta dictionary stays
            ' shared; if _Ubicacion is Nothing the exception is caught and the plain shallow copy
            ' is returned.
            _Instancia = MyBase.MemberwiseClone
            _Instancia._Ubicacion = _Ubicacion.ObtenerInstancia
        Catch ex As Exception

        End Try


        Return _Instancia
    End Function
End Class
