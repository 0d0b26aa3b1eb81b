''' <summary>
''' Holds one game account for serialization; the constructor sets empty strings, level zero and a
''' new Fecha, but a data contract serializer reading an account back skips constructors, so members
''' absent from the input stay Nothing.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class JsonCuenta
    <System.Runtime.Serialization.DataMember()> Public _Nick As String
    <System.Runtime.Serialization.DataMember()> Public _Pass As String
    <System.Runtime.Serialization.DataMember()> Public _Clase As String
    <System.Runtime.Serialization.DataMember()> Public _Raza As String
    <System.Runtime.Serialization.DataMember()> Public _Nivel As Integer
    <System.Runtime.Serialization.DataMember()> Public _FechaAlta As Fecha


    Public Sub New()
        _Nick = ""
        _Pass = ""
        _Clase = ""
        _Raza = ""
        _Nivel = 0
        _FechaAlta = New Fecha

    End Sub

End Class
