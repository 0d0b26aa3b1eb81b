' Converts a name-keyed set of InfoPersonaje records to and from a flat text packet. Paquete
' writes each record as fifteen slash-separated fields closed by '@', in a fixed order that Setear
' reads back by position, so the two methods must change together. The party counters in
' InfoEnParty travel in this packet as fields 12 to 14.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class InfoPersonajes

#Region "Variables Datamember"

    <DataMember()> Public _Items As New Dictionary(Of String, InfoPersonaje)

#End Region

#Region "Metodos Publicos"

    Public Function Paquete() As String
        Dim _msg As String = ""
        Try
            ' Looping over a snapshot of the keys keeps the loop valid if entries change while it
            ' runs, and the ContainsKey check then skips keys removed in the meantime.
            Dim _personajes As New List(Of String)(_Items.Keys)
            For Each _personaje As String In _personajes
                If _Items.ContainsKey(_personaje) Then
                    Dim _info As InfoPersonaje = _Items(_personaje)
                    If Not IsNothing(_info) Then
                        _msg &= _info._Nombre & "/" & _info._Clase & "/" & _info._Raza & "/" & _info._Nivel & "/"
                        _msg &= _info._Ubicacion.x & "/" & _info._Ubicacion.y & "/" & _info._Ubicacion.mapa & "/"
                        _msg &= _info._VidaTotal & "/" & _info._VidaActual & "/" & _info._ManaTotal & "/" & _info._ManaActual & "/"
                        _msg &= _info._AtributoPrincipal & "/"
                        ' Every record ends with '@', so the packet ends with a separator whose
                        ' empty trailing piece Setear's length check discards.
                        _msg &= _info._InfoEnParty._CriaturasMatadas & "/" & _info._InfoEnParty._DañosCuracionesHechas & "/" & _info._InfoEnParty._DañoRecibido & "@"
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return _msg
    End Function

    Public Sub Setear(_Paquete As String)
        Dim _miembros() As String
        Dim _unMiembro() As String
        Dim _personaje As InfoPersonaje
        Try
            ' The set is emptied first, so a Nothing packet leaves it empty, because its Trim
            ' throws into the outer Catch.
            _Items.Clear()
            _Paquete = _Paquete.Trim

            _miembros = _Paquete.Split("@")
            For Each _miembro As String In _miembros
                Try
                    ' Pieces of two characters or fewer are skipped, such as the empty piece after
                    ' the final '@'.
                    If _miembro.Trim.Length > 2 Then
                        _unMiembro = _miembro.Split("/")
                        ' A piece with fewer than fifteen fields, or with a field CInt cannot
                        ' convert, throws inside the inner Try, so only that record is dropped.
                        ' For example, 'Ana/Mago/Elfo/10/5/7/m1/100/80/50/40/Int/3/200/90' gives
                        ' level 10 at 5,7 on m1.
                        If _unMiembro.Length > 2 Then
                            _personaje = New InfoPersonaje
                            _personaje._Nombre = _unMiembro(0)
                            _personaje._Clase = _unMiembro(1)
                            _personaje._Raza = _unMiembro(2)
                            _personaje._Nivel = CInt(_unMiembro(3))
                            _personaje._Ubicacion = New Ubicacion(CInt(_unMiembro(4)), CInt(_unMiembro(5)), _unMiembro(6))
                            _personaje._VidaTotal = CInt(_unMiembro(7))
                            _personaje._VidaActual = CInt(_unMiembro(8))
                            _personaje._ManaTotal = CInt(_unMiembro(9))
                            _personaje._ManaActual = CInt(_unMiembro(10))
                            _personaje._AtributoPrincipal = _unMiembro(11)
                            _personaje._InfoEnParty._CriaturasMatadas = CInt(_unMiembro(12))
                            _personaje._InfoEnParty._DañosCuracionesHechas = CInt(_unMiembro(13))
                            _personaje._InfoEnParty._DañoRecibido = CInt(_unMiembro(14))
                            ' Keys are lowercased names, so a later record whose name differs only
                            ' in case replaces an earlier one.
                            _Items(_personaje._Nombre.ToLower) = _personaje
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
