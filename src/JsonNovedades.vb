''' <summary>
''' Lists update announcements; each JsonInfoActualizacion carries its date, description, image
''' entries, a read flag and a version string, all given non-null defaults by the constructors.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class JsonNovedades
    <System.Runtime.Serialization.DataMember()> Public _Items As List(Of JsonInfoActualizacion)

    Public Sub New()
        _Items = New List(Of JsonInfoActualizacion)
    End Sub

End Class

<System.Runtime.Serialization.DataContract()> _
Public Class JsonInfoActualizacion
    <System.Runtime.Serialization.DataMember()> Public _FechaAlta As Fecha
    <System.Runtime.Serialization.DataMember()> Public _Descripcion As String
    <System.Runtime.Serialization.DataMember()> Public _Imagenes As List(Of String)
    ''' <summary>
    ''' Starts False for every entry built in code.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> Public _Leida As Boolean
    <System.Runtime.Serialization.DataMember()> Public _Version As String


    Public Sub New()
        _FechaAlta = New Fecha
        _Descripcion = ""
        _Imagenes = New List(Of String)
        _Leida = False
        _Version = ""
    End Sub

End Class
