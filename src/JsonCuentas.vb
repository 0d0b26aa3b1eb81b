''' <summary>
''' Groups the accounts kept under one email address, starting with an empty list and an empty
''' email.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class JsonCuentas
    <System.Runtime.Serialization.DataMember()> Public _Cuentas As List(Of JsonCuenta)
    <System.Runtime.Serialization.DataMember()> Public _Email As String

    Public Sub New()
        _Cuentas = New List(Of JsonCuenta)
        _Email = ""
    End Sub

End Class
