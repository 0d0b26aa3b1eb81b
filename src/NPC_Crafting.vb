''' <summary>
''' Models a crafting NPC with a profession, a location and the items it makes; SetearItems rebuilds
''' the item list from a packed string.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class NPC_Crafting
    <System.Runtime.Serialization.DataMember()> Public _Nombre As String
    <System.Runtime.Serialization.DataMember()> Public _ListaItems As List(Of ItemCraft)
    <System.Runtime.Serialization.DataMember()> Public _Ubicacion As Ubicacion
    <System.Runtime.Serialization.DataMember()> Public _Profesion As Profesion

    Public Enum Profesion
        Nada
        Herrero
        Artesano
        Orfebre
    End Enum

    Public Sub New()
        _Nombre = ""
        _ListaItems = New List(Of ItemCraft)
        _Ubicacion = New Ubicacion
        _Profesion = Profesion.Nada
    End Sub

    ''' <summary>
    ''' Expects "name,type" pairs separated by "/": "Espada,3/Anillo,5" yields two items. Pairs
    ''' without a comma are skipped and extra comma parts ignored. The list is cleared first, so
    ''' "Espada,3/Anillo,x/Casco,2" stops at the non-numeric type and keeps only Espada.
    ''' </summary>
    Public Sub SetearItems(_Cadena As String)
        Try
            _ListaItems.Clear()
            For Each it In _Cadena.Split("/")
                If it.Split(",").Length > 1 Then
                    ' The integer is converted implicitly to TipoItem, so its meaning follows that
                    ' enum's values.
                    _ListaItems.Add(New ItemCraft(it.Split(",")(0), CInt(it.Split(",")(1))))
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Function ObtenerInstancia() As NPC_Crafting
        Dim _Instancia As New NPC_Crafting

        Try
            ' Only the location is copied; _ListaItems stays the same list as the original's.
            _Instancia = MyBase.MemberwiseClone
            _Instancia._Ubicacion = _Ubicacion.ObtenerInstancia
        Catch ex As Exception

        End Try


        Return _Instancia
    End Function
End Class

<System.Runtime.Serialization.DataContract()> _
Public Class ItemCraft
    <System.Runtime.Serialization.DataMember()> Public _Nombre As String = ""
    <System.Runtime.Serialization.DataMember()> Public _Tipo As TipoItem = TipoItem.Nada

    Public Sub New(Nombre As String, Tipo As TipoItem)
        Try
            _Nombre = Nombre
            _Tipo = Tipo
        Catch ex As Exception

        End Try
    End Sub

End Class
