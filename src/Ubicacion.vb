''' <summary>
''' Represents a position as a map name plus x and y coordinates.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class Ubicacion
    <System.Runtime.Serialization.DataMember()> Public mapa As String = ""
    <System.Runtime.Serialization.DataMember()> Public x As Integer = 0
    <System.Runtime.Serialization.DataMember()> Public y As Integer = 0

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes the coordinates first and the map name last.
    ''' </summary>
    Public Sub New(ByVal xx As Integer, ByVal yy As Integer, ByVal map As String)
        mapa = map
        x = xx
        y = yy
    End Sub

    ''' <summary>
    ''' The copy holds only a string and integers, so it shares nothing with the original that can
    ''' be changed in place.
    ''' </summary>
    Public Function ObtenerInstancia() As Ubicacion
        Dim _Instancia As New Ubicacion

        Try
            _Instancia = MyBase.MemberwiseClone
        Catch ex As Exception
        End Try

        Return _Instancia
    End Function
End Class
