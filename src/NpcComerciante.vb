''' <summary>
''' Holds a merchant's sale data: items for sale keyed by an integer, the character who hired it,
''' the gold total from sales and a closing date.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class NpcComerciante
    <System.Runtime.Serialization.DataMember()> Public _ItemsVenta As New Dictionary(Of Integer, ItemVenta)
    <System.Runtime.Serialization.DataMember()> Public _PjContratanteL As String = ""
    <System.Runtime.Serialization.DataMember()> Public _TotalOroDeVentas As Decimal = 0
    ''' <summary>
    ''' Defaults to Date.MinValue until assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> Public _FechaCierre As Date
End Class

<System.Runtime.Serialization.DataContract()> _
Public Class ItemVenta
    <System.Runtime.Serialization.DataMember()> Public _Slot As Object
    <System.Runtime.Serialization.DataMember()> Public _Nombre As String = ""
    <System.Runtime.Serialization.DataMember()> Public _PrecioVenta As Integer
End Class
