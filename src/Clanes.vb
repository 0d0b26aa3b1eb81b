' Keeps every clan in one dictionary keyed by lowercase clan name and runs membership on it:
' founding, looking up, searching, accepting or rejecting join requests, changing ranks and
' expelling members. Each membership method first resolves the clan through Clan, which lowercases
' the name, then asks the clan for permission before touching its _Miembros or
' _SolicitudesPendientes maps. Each of these methods reports its outcome as an integer code and
' swallows exceptions. Member and request maps are keyed by lowercase player name, while the
' stored names keep their casing. The nested Liga class turns a trophy count into one of twelve
' leagues with three levels each, using shared threshold tables that are built lazily on first
' lookup.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Runtime.Serialization

''' <summary>
''' Only _Clanes is a data member, so serialization carries the clan map and none of the shared
''' limits below.
''' </summary>
<DataContract()> Public Class Clanes

#Region "Campos"

    ''' <summary>
    ''' Keyed by the lowercase clan name (FundarClan inserts with _Nombre.ToLower), so every lookup
    ''' must lowercase too; the value's _Nombre keeps the casing given at founding.
    ''' </summary>
    <DataMember()> Public _Clanes As Dictionary(Of String, Clan)

#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Checked by AceptarMiembro as Count &lt; _MaximoMiembros, so with 50 a clan holding 49
    ''' members can admit one more, and one holding 50 gets result 2.
    ''' </summary>
    Public Shared _MaximoMiembros As Integer = 50
    ''' <summary>
    ''' These three thresholds are read only by CumpleRequisitos; FundarClan does not check them
    ''' itself.
    ''' </summary>
    Public Shared _NivelCreadorParaFundar As Integer = 50
    Public Shared _JoyasDivinasParaFundar As Integer = 10
    Public Shared _MonedasDeOroParaFundar As Decimal = 1500000 '1500M

#End Region

#Region "Constructor"

    Public Sub New()
        _Clanes = New Dictionary(Of String, Clan)
    End Sub

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Acepta el ingreso de un miembro de un clan.
    ''' </summary>
    ''' <param name="_PJQueAcepta"></param>
    ''' <param name="_PJAceptado"></param>
    ''' <param name="_NombreClan"></param>
    ''' <returns>
    ''' 0 => OK
    ''' 1 => Error
    ''' 2 => Clan al limite
    ''' </returns>
    Public Function AceptarMiembro(_PJQueAcepta As String, _PJAceptado As String, _NombreClan As String) As Integer

        ' Result 1 covers a missing clan, a lack of permission, a name with no pending request or
        ' already in the clan, and any exception alike.
        Dim _Resultado As Integer = 1 'Ni idea
        Try
            ' Clan returns Nothing for an unknown name instead of throwing, hence the IsNothing
            ' check.
            Dim _Clan As Clan = Clan(_NombreClan)
            If Not IsNothing(_Clan) Then
                'Tiene permiso?
                If _Clan.PuedeManipularSolicitudes(_PJQueAcepta) Then
                    Dim _Clase As String = ""
                    Dim _Raza As String = ""

                    ' Only a pending request from a player who is not yet a member is admitted, and
                    ' the request is taken out only when the player joins, so a full clan keeps it.
                    If _Clan._SolicitudesPendientes.ContainsKey(_PJAceptado.ToLower) = True Then
                        ' Class and race come from the stored request, not from any live character
                        ' data.
                        _Clase = _Clan._SolicitudesPendientes(_PJAceptado.ToLower)._Clase
                        _Raza = _Clan._SolicitudesPendientes(_PJAceptado.ToLower)._Raza
                    End If

                    If _Clan._SolicitudesPendientes.ContainsKey(_PJAceptado.ToLower) = False OrElse _Clan._Miembros.ContainsKey(_PJAceptado.ToLower) = True Then
                        _Resultado = 1
                    ElseIf _Clan._Miembros.Count < _MaximoMiembros Then

                        Dim _Miembro As New MiembroClan
                        _Miembro._Nombre = _PJAceptado
                        _Miembro._Clase = _Clase
                        _Miembro._Raza = _Raza
                        ' New members always start as Forastero; later rank changes go through
                        ' CambiarJerarquiaMiembro.
                        _Miembro._Jerarquia = JerarquiaClan.Forastero
                        _Miembro._SeteoOk = True
                        ' The key is lowercased while _Nombre keeps the casing passed in, the same
                        ' way FundarClan stores the leader.
                        _Clan._Miembros(_PJAceptado.ToLower) = _Miembro
                        _Clan._SolicitudesPendientes.Remove(_PJAceptado.ToLower)

                        _Resultado = 0

                    Else
                        _Resultado = 2 'clan lleno
                    End If
                End If

            End If
        Catch ex As Exception

        End Try

        Return _Resultado
    End Function

    ''' <summary>
    ''' Rechaza el ingreso de un miembro de un clan.
    ''' </summary>
    ''' <param name="_PJQueRechaza"></param>
    ''' <param name="_PJRechazado"></param>
    ''' <param name="_NombreClan"></param>
    ''' <returns>
    ''' 0 => OK
    ''' 1 => Error
    ''' </returns>
    Public Function RechazarMiembro(_PJQueRechaza As String, _PJRechazado As String, _NombreClan As String) As Integer

        ' Stays 1 unless the actor has permission and a request exists under the lowercase name,
        ' so rejecting a name with no request is reported as an error.
        Dim _Resultado As Integer = 1 'Ni idea
        Try
            Dim _Clan As Clan = Clan(_NombreClan)

            If Not IsNothing(_Clan) Then
                'Tiene permiso?
                If _Clan.PuedeManipularSolicitudes(_PJQueRechaza) Then
                    If _Clan._SolicitudesPendientes.ContainsKey(_PJRechazado.ToLower) = True Then
                        _Clan._SolicitudesPendientes.Remove(_PJRechazado.ToLower)
                        _Resultado = 0
                    End If
                End If

            End If
        Catch ex As Exception

        End Try

        Return _Resultado
    End Function

    ''' <summary>
    ''' Sets the target's rank when PuedeDarJerarquias allows the actor; returns 0 on success and 1
    ''' for a missing clan, no permission or any exception.
    ''' </summary>
    Public Function CambiarJerarquiaMiembro(_PJQueAcciona As String, _PJDestino As String, _Jerarquia As JerarquiaClan, _NombreClan As String) As Integer
        Dim _Resultado As Integer = 1
        Try
            Dim _Clan As Clan = Clan(_NombreClan)
            If Not IsNothing(_Clan) Then
                If _Clan.PuedeDarJerarquias(_PJQueAcciona) = True Then
                    'Como seria el trueque
                    If _Jerarquia = JerarquiaClan.Lider Then
                        _Clan.Miembro(_PJQueAcciona)._Jerarquia = _Clan.Miembro(_PJDestino)._Jerarquia
                    End If
                    _Clan.Miembro(_PJDestino)._Jerarquia = _Jerarquia
                    _Resultado = 0
                End If

            End If
        Catch ex As Exception

        End Try

        Return _Resultado
    End Function

    ''' <summary>
    ''' Matches the search text as a case-insensitive substring of the clan keys, orders the hits by
    ''' _Trofeos descending and keeps at most 20; an empty search text matches every clan.
    ''' </summary>
    Public Function BuscarClan(_ClanBuscado As String) As List(Of Clan)
        Dim _Local As New List(Of Clan)
        Try
            ' Iterates over a copy of the keys, and the ContainsKey check skips any key that is no
            ' longer present.
            Dim _NombresClanes As New List(Of String)(_Clanes.Keys)
            For Each _NombreClan In _NombresClanes
                If _Clanes.ContainsKey(_NombreClan) = True Then
                    If _NombreClan.ToLower.Contains(_ClanBuscado.ToLower) Then
                        Dim _Clan As Clan = _Clanes(_NombreClan)
                        If Not IsNothing(_Clan) Then
                            _Local.Add(_Clan)
                        End If
                    End If
                End If
            Next
            If _Local.Count > 1 Then
                ' OrderByDescending is stable, so clans with equal trophies keep dictionary
                ' enumeration order.
                _Local = _Local.OrderByDescending(Function(x) x._Trofeos).ToList
            End If
            If _Local.Count > 20 Then
                _Local = _Local.GetRange(0, 20) 'Devuelvo los 20 mas populares
            End If
        Catch ex As Exception

        End Try
        Return _Local
    End Function

    ''' <summary>
    ''' Returns the new clan, or Nothing when the lowercase name is taken or anything throws;
    ''' founding requirements are not checked here.
    ''' </summary>
    Public Function FundarClan(_Fundador As Personaje, _Nombre As String, _Descripcion As String, _Ubicacion As String) As Clan
        Dim _Local As Clan = Nothing
        Try
            ' Uniqueness is case-insensitive: "Lobos" cannot be founded while "lobos" exists.
            If _Clanes.ContainsKey(_Nombre.ToLower) = False Then
                'Flasheo al fundador
                Dim _Lider As New MiembroClan
                _Lider._Nombre = _Fundador._Nombre
                _Lider._Clase = _Fundador._Clase
                _Lider._Raza = _Fundador._Raza
                _Lider._Jerarquia = JerarquiaClan.Lider
                _Lider._SeteoOk = True

                'Flasheo el clan
                _Local = New Clan
                _Local._Nombre = _Nombre
                _Local._Descripcion = _Descripcion
                _Local._Ubicacion = _Ubicacion
                ' The founder becomes the only member, keyed by the lowercase name, with rank
                ' Lider.
                _Local._Miembros(_Lider._Nombre.ToLower) = _Lider
                _Local._SeteoOk = True
                ' Registered last, so a failure in any earlier step leaves _Clanes untouched.
                _Clanes(_Local._Nombre.ToLower) = _Local

            End If

        Catch ex As Exception
            _Local = Nothing
        End Try
        Return _Local
    End Function

    ''' <summary>
    ''' Lowercases the name before the lookup; an unknown name gives Nothing, and so does Nothing,
    ''' whose ToLower throws and is caught.
    ''' </summary>
    Public Function Clan(_Nombre As String) As Clan
        Dim _Local As Clan = Nothing
        Try
            _Nombre = _Nombre.ToLower
            If _Clanes.ContainsKey(_Nombre) Then
                _Local = _Clanes(_Nombre)
            End If
        Catch ex As Exception

        End Try
        Return _Local
    End Function

    ''' <summary>
    ''' Scans every member of every clan comparing lowercase names, and returns the display name of
    ''' the first clan found in dictionary order, or "" when the player is in none.
    ''' </summary>
    Public Function NombreClanPJ(_PJ As String) As String
        Dim _NombreClan As String = ""
        Try
            For Each _Clan In _Clanes.Values
                ' Once a match is set, the next outer pass exits instead of scanning the remaining
                ' clans.
                If _NombreClan = "" Then
                    For Each _Miembro In _Clan._Miembros.Values
                        If _PJ.ToLower = _Miembro._Nombre.ToLower Then
                            _NombreClan = _Clan._Nombre
                            Exit For
                        End If
                    Next
                Else
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        Return _NombreClan

    End Function

    ''' <summary>
    ''' Same scan as NombreClanPJ, but returns the clan object, or Nothing when the player belongs
    ''' to no clan.
    ''' </summary>
    Public Function ClanPJ(_PJ As String) As Clan
        Dim _ClanSolicitado As Clan = Nothing
        Try
            For Each _Clan In _Clanes.Values
                If IsNothing(_ClanSolicitado) Then
                    For Each _Miembro In _Clan._Miembros.Values
                        If _PJ.ToLower = _Miembro._Nombre.ToLower Then
                            _ClanSolicitado = _Clan
                            Exit For
                        End If
                    Next
                Else
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        Return _ClanSolicitado

    End Function


    ''' <summary>
    ''' Elimina un miembro de un clan
    ''' </summary>
    ''' <param name="_PjQueElimina"></param>
    ''' <param name="_PJEliminado"></param>
    ''' <param name="_NombreClan"></param>
    ''' <returns>
    ''' 0 Ok
    ''' 1 Clan eliminado
    ''' 2 Error el jugador no tiene derechos en el clan
    ''' 3 Error grave
    ''' </returns>
    Public Function EliminarMiembroDeClan(_PjQueElimina As String, _PJEliminado As String, _NombreClan As String) As Integer
        ' Starts at 2, which is also what a refused actor or a target who is not a member gets.
        Dim _Resultado As Integer = 2
        Try
            _PJEliminado = _PJEliminado.ToLower
            _NombreClan = _NombreClan.ToLower
            ' An unknown clan yields Nothing here; the call on it below then throws, which ends as
            ' result 3.
            Dim _Clan As Clan = Clan(_NombreClan)
            ' An empty acting name skips the permission check, so a caller can remove a member
            ' without an acting player; Or still evaluates PuedeExpulsarMiembros in both cases.
            If _Clan.PuedeExpulsarMiembros(_PjQueElimina) = True Or _PjQueElimina = "" Then
                If _Clan._Miembros.ContainsKey(_PJEliminado) Then
                    ' The rank is read before removal because the entry is gone afterwards.
                    Dim _Jerarquia As JerarquiaClan = _Clan._Miembros(_PJEliminado)._Jerarquia
                    _Clan._Miembros.Remove(_PJEliminado)

                    _Resultado = 0
                    If _Jerarquia = JerarquiaClan.Lider Then
                        ' Runs after the removal, so the departing leader is no longer in
                        ' _Miembros when this is called.
                        _Clan.SetearNuevoLider()
                    End If

                    ' A clan emptied by this removal is dropped from _Clanes under its lowercase
                    ' key, and the result becomes 1 instead of 0.
                    If _Clan._Miembros.Count <= 0 Then
                        'No me voy a calentar, desaparece el clan
                        _Clanes.Remove(_NombreClan)
                        _Resultado = 1  'Clan eliminado
                    End If
                End If
            End If
        Catch ex As Exception
            _Resultado = 3
        End Try
        Return _Resultado
    End Function

    ''' <summary>
    ''' All three values must reach their thresholds: level 50 with 10 jewels and 1,500,000 coins
    ''' passes, while level 49 with everything else met fails.
    ''' </summary>
    Public Shared Function CumpleRequisitos(_Nivel As Integer, _Joyas As Integer, _Monedas As Decimal) As Boolean
        Dim _Local As Boolean = False

        Try
            If _Nivel >= _NivelCreadorParaFundar And _Joyas >= _JoyasDivinasParaFundar And _Monedas >= _MonedasDeOroParaFundar Then
                _Local = True
            End If
        Catch ex As Exception

        End Try

        Return _Local
    End Function

#End Region

#Region "Subclases"

    ''' <summary>
    ''' Maps trophy counts to a league and level; each instance carries one result, while the
    ''' threshold tables are shared by all instances.
    ''' </summary>
    <DataContract()> Public Class Liga

        'Niveles por tramo de elo
        '==============================
        Public Enum Tipo
            Bronce = 1
            Plata = 2
            Oro = 3
            Platino = 4
            Diamante = 5
            Maestro = 6
            GranMaestro = 7
            Héroe = 8
            Leyenda = 9
            SemiDios = 10
            Dios = 11
            Inmortal = 12
        End Enum

        ''' <summary>
        ''' Keyed by the league's enum member name as text; each list holds the exclusive upper
        ''' bounds of levels I, II and III.
        ''' </summary>
        Public Shared _TopeTrofeosPorLiga As New Dictionary(Of String, List(Of Integer))
        ''' <summary>
        ''' Also serves as the built flag: ObtenerLiga rebuilds the tables whenever this list is
        ''' empty.
        ''' </summary>
        Public Shared _LigasOrdenadas As New List(Of Liga.Tipo)

#Region "Variables publicas"

        <DataMember()> Public _Tipo As Liga.Tipo = Tipo.Bronce
        <DataMember()> Public _Nivel As Nivel = Nivel.I
        <DataMember()> Public _TrofeosArranque As Integer = 0

#End Region

#Region "Metodos"

        Public Shared Sub Construir()
            Try
                _LigasOrdenadas.Clear()
                _LigasOrdenadas.Add(Tipo.Bronce)
                _LigasOrdenadas.Add(Tipo.Plata)
                _LigasOrdenadas.Add(Tipo.Oro)
                _LigasOrdenadas.Add(Tipo.Platino)
                _LigasOrdenadas.Add(Tipo.Diamante)
                _LigasOrdenadas.Add(Tipo.Maestro)
                _LigasOrdenadas.Add(Tipo.GranMaestro)
                _LigasOrdenadas.Add(Tipo.Héroe)
                _LigasOrdenadas.Add(Tipo.Leyenda)
                _LigasOrdenadas.Add(Tipo.SemiDios)
                _LigasOrdenadas.Add(Tipo.Dios)
                _LigasOrdenadas.Add(Tipo.Inmortal)

                ' Each league spans three levels of width _Varianza starting at _Base. After each
                ' league, _Base moves to its last cap and the width grows, so Bronce gets 100,
                ' 200, 300 and Plata, at width 200, gets 500, 700, 900.
                Dim _Varianza As Integer = 100
                Dim _Base As Integer = 0
                _TopeTrofeosPorLiga.Clear()
                _TopeTrofeosPorLiga("Bronce") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("Plata") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("Oro") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("Platino") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("Diamante") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("Maestro") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("GranMaestro") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 100
                _TopeTrofeosPorLiga("Héroe") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                ' From here the width grows faster. Héroe ends at 10800 with width 800, Leyenda
                ' uses width 1000 (11800, 12800, 13800), SemiDios 1200, Dios 1500 and Inmortal
                ' 2000 (23900, 25900, 27900).
                _Varianza += 200
                _TopeTrofeosPorLiga("Leyenda") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 200
                _TopeTrofeosPorLiga("SemiDios") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 300
                _TopeTrofeosPorLiga("Dios") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3
                _Varianza += 500
                _TopeTrofeosPorLiga("Inmortal") = New Integer() {_Base + _Varianza * 1, _Base + _Varianza * 2, _Base + _Varianza * 3}.ToList : _Base += _Varianza * 3

            Catch ex As Exception

            End Try
        End Sub
        Public Shared Function ObtenerLiga(_Trofeos As Integer) As Liga
            Dim _Retorno As New Liga
            Try
                ' The tables are built lazily on first use, so callers need not call Construir
                ' first.
                If _LigasOrdenadas.Count = 0 Then
                    Liga.Construir()
                End If

                ' The branches test the exclusive caps in order. For example, 650 trophies passes
                ' Bronce and Plata I (< 500) and lands in Plata II (< 700); negative counts fall
                ' in Bronce I.
                If _Trofeos < _TopeTrofeosPorLiga("Bronce")(0) Then
                    _Retorno._Tipo = Tipo.Bronce
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Bronce")(1) Then
                    _Retorno._Tipo = Tipo.Bronce
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Bronce")(2) Then
                    _Retorno._Tipo = Tipo.Bronce
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Plata")(0) Then
                    _Retorno._Tipo = Tipo.Plata
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Plata")(1) Then
                    _Retorno._Tipo = Tipo.Plata
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Plata")(2) Then
                    _Retorno._Tipo = Tipo.Plata
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Oro")(0) Then
                    _Retorno._Tipo = Tipo.Oro
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Oro")(1) Then
                    _Retorno._Tipo = Tipo.Oro
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Oro")(2) Then
                    _Retorno._Tipo = Tipo.Oro
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Platino")(0) Then
                    _Retorno._Tipo = Tipo.Platino
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Platino")(1) Then
                    _Retorno._Tipo = Tipo.Platino
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Platino")(2) Then
                    _Retorno._Tipo = Tipo.Platino
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Diamante")(0) Then
                    _Retorno._Tipo = Tipo.Diamante
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Diamante")(1) Then
                    _Retorno._Tipo = Tipo.Diamante
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Diamante")(2) Then
                    _Retorno._Tipo = Tipo.Diamante
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Maestro")(0) Then
                    _Retorno._Tipo = Tipo.Maestro
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Maestro")(1) Then
                    _Retorno._Tipo = Tipo.Maestro
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Maestro")(2) Then
                    _Retorno._Tipo = Tipo.Maestro
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("GranMaestro")(0) Then
                    _Retorno._Tipo = Tipo.GranMaestro
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("GranMaestro")(1) Then
                    _Retorno._Tipo = Tipo.GranMaestro
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("GranMaestro")(2) Then
                    _Retorno._Tipo = Tipo.GranMaestro
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Héroe")(0) Then
                    _Retorno._Tipo = Tipo.Héroe
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Héroe")(1) Then
                    _Retorno._Tipo = Tipo.Héroe
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Héroe")(2) Then
                    _Retorno._Tipo = Tipo.Héroe
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Leyenda")(0) Then
                    _Retorno._Tipo = Tipo.Leyenda
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Leyenda")(1) Then
                    _Retorno._Tipo = Tipo.Leyenda
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Leyenda")(2) Then
                    _Retorno._Tipo = Tipo.Leyenda
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("SemiDios")(0) Then
                    _Retorno._Tipo = Tipo.SemiDios
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("SemiDios")(1) Then
                    _Retorno._Tipo = Tipo.SemiDios
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("SemiDios")(2) Then
                    _Retorno._Tipo = Tipo.SemiDios
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Dios")(0) Then
                    _Retorno._Tipo = Tipo.Dios
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Dios")(1) Then
                    _Retorno._Tipo = Tipo.Dios
                    _Retorno._Nivel = Nivel.II
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Dios")(2) Then
                    _Retorno._Tipo = Tipo.Dios
                    _Retorno._Nivel = Nivel.III
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Inmortal")(0) Then
                    _Retorno._Tipo = Tipo.Inmortal
                    _Retorno._Nivel = Nivel.I
                ElseIf _Trofeos < _TopeTrofeosPorLiga("Inmortal")(1) Then
                    _Retorno._Tipo = Tipo.Inmortal
                    _Retorno._Nivel = Nivel.II
                Else
                    _Retorno._Tipo = Tipo.Inmortal
                    _Retorno._Nivel = Nivel.III
                End If
                ' Relies on the enum member name equalling the table key; a renamed member would
                ' throw here, be caught and leave _TrofeosArranque at 0.
                Dim _Intervalo As Integer = _TopeTrofeosPorLiga(_Retorno._Tipo.ToString)(1) - _TopeTrofeosPorLiga(_Retorno._Tipo.ToString)(0)
                _Retorno._TrofeosArranque = _TopeTrofeosPorLiga(_Retorno._Tipo.ToString)(0) - _Intervalo

            Catch ex As Exception

            End Try
            Return _Retorno
        End Function
        ''' <summary>
        ''' Returns the width of the league's level III band, which equals its level width, so "Oro"
        ''' gives 1800 - 1500 = 300. The key is case-sensitive and the tables are not built here, so
        ''' an unknown name or unbuilt tables give 0.
        ''' </summary>
        Public Shared Function IntervaloTrofeos(_Liga As String) As Integer
            Dim _Intervalo As Integer = 0
            Try

                Dim _Lista As List(Of Integer) = _TopeTrofeosPorLiga(_Liga)
                _Intervalo = _Lista(2) - _Lista(1)

            Catch ex As Exception

            End Try
            Return _Intervalo
        End Function
        ''' <summary>
        ''' Joins the league member name and the level's ToString with a space, for example Plata
        ''' with level II.
        ''' </summary>
        Public Function NombreCompleto() As String
            Dim _Completo As String = ""
            Try
                _Completo = Me._Tipo.ToString & " " & Me._Nivel.ToString
            Catch ex As Exception

            End Try
            Return _Completo
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Holds the character fields that FundarClan copies into the founding leader's member entry;
    ''' _Nivel is not read in this file.
    ''' </summary>
    <DataContract()> Public Class Personaje

        <DataMember()> Public _Nombre As String = ""
        <DataMember()> Public _Clase As String = ""
        <DataMember()> Public _Raza As String = ""
        <DataMember()> Public _Nivel As Integer = 0

    End Class

#End Region

End Class
