''' <summary>
''' Stores system snapshots as a rolling list: each AgregarLog appends and then drops the oldest
''' entries until at most 100 remain, so the 101st add removes the first.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class LogsInfoSistemaUsuarios
    <System.Runtime.Serialization.DataMember()> Public _Items As List(Of InformacionSistema)

    Public Sub New()
        _Items = New List(Of InformacionSistema)
    End Sub

    Public Sub AgregarLog(_Info As InformacionSistema)
        Try
            _Items.Add(_Info)
            Do While _Items.Count > 100
                _Items.RemoveAt(0)
            Loop
        Catch ex As Exception

        End Try
    End Sub


End Class
