''' <summary>
''' Keeps error logs grouped by user: AgregarLogError finds the LogUsuario whose name matches the
''' log's _Usuario and hands the log to it, creating a new LogUsuario when none matches. Each
''' LogUsuario keeps at most its 50 newest errors. Exceptions are swallowed throughout, so a log
''' that cannot be stored is dropped silently.
''' </summary>
<System.Runtime.Serialization.DataContract()> _
Public Class LogsErroresUsuarios
    <System.Runtime.Serialization.DataMember()> Public _Items As List(Of LogUsuario)

    Public Sub New()
        _Items = New List(Of LogUsuario)
    End Sub

    Public Sub AgregarLogError(_Log As LogError)
        Try
            Dim Encontrado = False
            For Each it In _Items
                ' Names match case-insensitively, so logs for "user1" and "USER1" land in one
                ' group; a Nothing name on either side throws here and the log is dropped.
                If it._Nombre.ToLower = _Log._Usuario.ToLower Then
                    Encontrado = True
                    it.AgregarError(_Log)
                    Exit For
                End If
            Next
            If Encontrado = False Then
                Dim _LogUsuario = New LogUsuario
                ' The new group keeps the casing of the first log seen for that user.
                _LogUsuario._Nombre = _Log._Usuario
                _LogUsuario.AgregarError(_Log)
                _Items.Add(_LogUsuario)
            End If


        Catch ex As Exception

        End Try
    End Sub


    <System.Runtime.Serialization.DataContract()> _
    Public Class LogUsuario
        <System.Runtime.Serialization.DataMember()> Public _Nombre As String
        <System.Runtime.Serialization.DataMember()> Public _LogErrores As List(Of LogError)

        Public Sub New()
            _Nombre = ""
            _LogErrores = New List(Of LogError)
        End Sub

        Public Sub AgregarError(_Log As LogError)
            Try
                _LogErrores.Add(_Log)
                ' Trims from the front, oldest first: adding a 51st error removes the first one,
                ' leaving exactly 50.
                Do While _LogErrores.Count > 50
                    _LogErrores.RemoveAt(0)
                Loop
            Catch ex As Exception

            End Try
        End Sub

    End Class

    <System.Runtime.Serialization.DataContract()> _
    Public Class LogError
        <System.Runtime.Serialization.DataMember()> Public _Usuario As String
        <System.Runtime.Serialization.DataMember()> Public _Titulo As String
        <System.Runtime.Serialization.DataMember()> Public _Descripcion As String
        <System.Runtime.Serialization.DataMember()> Public _Fecha As Fecha

        Public Sub New()
            _Usuario = ""
            _Titulo = ""
            _Descripcion = ""
            _Fecha = New Fecha
        End Sub

        Public Sub New(Titulo As String, Descripcion As String, Usuario As String)
            _Usuario = ""
            _Titulo = ""
            _Descripcion = ""
            _Fecha = New Fecha
            Try
                _Titulo = Titulo
                _Descripcion = Descripcion
                _Usuario = Usuario
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Shallow copy; _Fecha is the same object in the copy and the original.
        ''' </summary>
        Public Function ObtenerInstancia() As LogError
            Dim _instancia As New LogError()

            Try
                _instancia = Me.MemberwiseClone()
            Catch ex As Exception
            End Try

            Return _instancia
        End Function

    End Class

End Class
