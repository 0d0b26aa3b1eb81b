' Holds a clan's state in two formats: the DataContract members and a hand-built text packet. The
' clan packet has seven "@" fields. Its member and request fields are lists separated by "/", and
' each list item has fields separated by "_". PaqueteInfo sorts the members and then builds the
' packet with PaqueteMiembros and PaqueteSolicitudes. SetearInfo reads the packet back, but it
' only parses requests once at least one member has parsed. AgregarSolicitudUnion and
' AceptarSolicitud move names from pending requests into members, and the Puede* checks read
' hierarchy through JerarquiaMiembro. Exceptions are swallowed throughout, so callers see defaults
' or numeric result codes.
Imports System.Runtime.Serialization

''' <summary>
''' Short form of a clan as the text "Nombre@Trofeos". For example, "Lobos@120" gives _Nombre
''' "Lobos" and _Trofeos 120.
''' </summary>
<DataContract> Public Class ClanReducido
    <DataMember> Public _Nombre As String = ""
    <DataMember> Public _Trofeos As Integer = 0


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Malformed input never throws out of the constructor; the fields keep their defaults or
    ''' whatever Setear assigned before failing.
    ''' </summary>
    Public Sub New(_Paquete As String)
        Try
            Call Setear(_Paquete)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fields are read by position, so the name must not contain "@".
    ''' </summary>
    Public Sub Setear(_Paquete As String)
        Try
            Dim _Paquetes = _Paquete.Split("@")
            If _Paquetes.Length >= 1 Then
                _Nombre = _Paquetes(0)
                ' If the trophy text is not numeric, CInt throws and the exception is caught, but
                ' _Nombre has already been overwritten.
                _Trofeos = CInt(_Paquetes(1))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function Paquete() As String
        Dim _Paquete As String = ""
        Try
            ' Concatenating the integer with & writes it as decimal text, which Setear reads back
            ' with CInt.
            _Paquete = _Nombre & "@" & _Trofeos
        Catch ex As Exception

        End Try

        Return _Paquete
    End Function
End Class

<DataContract> Public Class Clan
    <DataMember> Public _Nombre As String = ""
    <DataMember> Public _Descripcion As String = ""
    <DataMember> Public _Ubicacion As String = ""
    <DataMember> Public _Trofeos As Integer = 0
    <DataMember> Public _FechaCreacion As New Fecha
    ''' <summary>
    ''' Keyed by the lowercased name, while each MiembroClan keeps the original casing in _Nombre.
    ''' </summary>
    <DataMember> Public _Miembros As New Dictionary(Of String, MiembroClan)
    ''' <summary>
    ''' Keyed by the lowercased requester name, so "Ana" and "ANA" are the same request.
    ''' </summary>
    <DataMember> Public _SolicitudesPendientes As New Dictionary(Of String, SolicitudUnionClan)

    ''' <summary>
    ''' True only after SetearInfo has parsed at least one member and then the request list.
    ''' </summary>
    <DataMember> Public _SeteoOk As Boolean = False


    Public Sub New()
    End Sub

    Public Sub New(_Paquete As String)
        Try
            Call SetearInfo(_Paquete)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the request is added, 2 when that name already has a pending request, 3 when
    ''' the member count has reached _MaximoMiembros, and 1 on exception. Pending requests do not
    ''' count toward the limit, and existing members are not checked here.
    ''' </summary>
    Public Function AgregarSolicitudUnion(_Solicitante As String, _Clase As String, _Raza As String) As Integer
        Dim _Salida As Integer = 0

        Try
            If _Miembros.Count < _MaximoMiembros Then
                If Not _SolicitudesPendientes.ContainsKey(_Solicitante.ToLower) Then
                    Dim _Solicitud As New SolicitudUnionClan(_Solicitante, _Clase, _Raza)
                    ' The constructor fills only name, class and race, so _Nivel stays 0 and
                    ' _Fecha is a new Fecha.
                    _SolicitudesPendientes(_Solicitante.ToLower) = _Solicitud
                Else
                    _Salida = 2
                End If
            Else
                _Salida = 3
            End If
        Catch ex As Exception
            _Salida = 1
        End Try

        Return _Salida
    End Function

    ''' <summary>
    ''' Sorting replaces _Miembros itself, so calling this also reorders the clan. For example,
    ''' members with the same hierarchy at levels 10 and 30 go out with level 30 first.
    ''' </summary>
    Public Function PaqueteInfo() As String
        Dim _Paquete As String = ""

        Try
            'Ordeno los miembros por jerarquía, luego por nivel (mayor primero) y por nombre. Armo el nuevo diccionario.
            _Miembros = _Miembros.OrderBy(Function(x) x.Value._Jerarquia) _
                                 .ThenByDescending(Function(x) x.Value._Nivel) _
                                 .ThenBy(Function(x) x.Value._Nombre) _
                                 .ToDictionary(Function(x) x.Key, Function(p) p.Value)

            ' The field order here must match the indices 0 to 6 that SetearInfo reads.
            _Paquete = _Nombre
            _Paquete &= "@" & _Descripcion
            _Paquete &= "@" & _Ubicacion
            _Paquete &= "@" & _Trofeos
            _Paquete &= "@" & _FechaCreacion.Paquete
            _Paquete &= "@" & PaqueteMiembros()
            _Paquete &= "@" & PaqueteSolicitudes()
        Catch ex As Exception

        End Try

        Return _Paquete
    End Function

    ''' <summary>
    ''' Input with fewer than seven "@" pieces changes nothing, and _SeteoOk keeps its earlier
    ''' value. A CInt failure on the trophies leaves the name, description and location already
    ''' overwritten.
    ''' </summary>
    Public Sub SetearInfo(_Paquete As String)
        Try
            Dim _Separadores = _Paquete.Split("@")
            If _Separadores.Length >= 7 Then
                _Nombre = _Separadores(0).Trim
                _Descripcion = _Separadores(1).Trim
                _Ubicacion = _Separadores(2).Trim
                _Trofeos = CInt(_Separadores(3).Trim)
                _FechaCreacion = New Fecha(_Separadores(4).Trim)
                ' If no member parses, requests are not read and _SolicitudesPendientes keeps its
                ' previous content.
                _SeteoOk = SetearMiembros(_Separadores(5).Trim)
                If _SeteoOk Then
                    _SeteoOk = SetearSolicitudes(_Separadores(6).Trim)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every member packet is followed by "/", so two members give "a/b/" and an empty clan gives
    ''' "".
    ''' </summary>
    Public Function PaqueteMiembros() As String
        Dim _Paquete As String = ""

        Try
            Dim _Aux As String = ""
            For Each _MiembroClan In _Miembros.Values
                _Aux &= _MiembroClan.Paquete & "/"
            Next

            _Paquete = _Aux
        Catch ex As Exception

        End Try

        Return _Paquete
    End Function

    ''' <summary>
    ''' Clearing first means an exception part way through leaves only the members parsed so far,
    ''' and the result is False. If two entries share a name, the later one wins.
    ''' </summary>
    Public Function SetearMiembros(_Paquete As String) As Boolean
        Dim _OK As Boolean = False

        Try
            _Miembros.Clear()
            For Each _PaqueteMiembro In _Paquete.Split("/")
                ' Pieces of five characters or fewer are skipped, which drops the empty piece
                ' after the trailing "/".
                If _PaqueteMiembro.Trim.Length > 5 Then
                    Dim _Miembro As New MiembroClan
                    _Miembro.SetearDesdePaquete(_PaqueteMiembro.Trim)
                    ' Acceptance depends on the member's _SeteoOk flag, not on the value returned
                    ' by SetearDesdePaquete.
                    If _Miembro._SeteoOk Then
                        _Miembros(_Miembro._Nombre.ToLower) = _Miembro
                    End If
                End If
            Next
            ' An empty list yields False, which stops SetearInfo before it reads requests.
            If _Miembros.Count > 0 Then
                _OK = True
            End If
        Catch ex As Exception
        End Try

        Return _OK
    End Function

    ''' <summary>
    ''' Same trailing "/" layout as PaqueteMiembros, read back by SetearSolicitudes.
    ''' </summary>
    Public Function PaqueteSolicitudes() As String
        Dim _Paquete As String = ""

        Try
            Dim _Aux As String = ""
            For Each _SolicitudClan In _SolicitudesPendientes.Values
                _Aux &= _SolicitudClan.Paquete & "/"
            Next

            _Paquete = _Aux
        Catch ex As Exception

        End Try

        Return _Paquete
    End Function

    ''' <summary>
    ''' Unlike SetearMiembros, this returns True even when no request was parsed; it returns False
    ''' only on exception.
    ''' </summary>
    Public Function SetearSolicitudes(_Paquete As String) As Boolean
        Dim _OK As Boolean = False

        Try
            _SolicitudesPendientes.Clear()
            For Each _PaqueteSolicitud In _Paquete.Split("/")
                If _PaqueteSolicitud.Trim.Length > 5 Then
                    Dim _Solicitud As New SolicitudUnionClan
                    _Solicitud.SetearDesdePaquete(_PaqueteSolicitud.Trim)
                    If _Solicitud._SeteoOk Then
                        _SolicitudesPendientes(_Solicitud._Solicitante.ToLower) = _Solicitud
                    End If
                End If
            Next
            _OK = True
        Catch ex As Exception
        End Try

        Return _OK
    End Function

    ''' <summary>
    ''' Result codes are 0 when the name is added as a member, 2 when it is already a member, 3 when
    ''' the clan is full, and 1 on exception. The new member keeps MiembroClan defaults (Forastero,
    ''' level 0), because class and race are not copied from the request.
    ''' </summary>
    Public Function AceptarSolicitud(_Solicitante As String) As Integer
        Dim _Salida As Integer = 0

        Try
            Dim _Nombre As String = _Solicitante.ToLower
            ' The pending request is removed before the checks when the result is 0 or 2 (already
            ' a member), and kept when it is 3 (clan full). A name with no pending request can still
            ' be accepted.
            If _SolicitudesPendientes.ContainsKey(_Nombre) AndAlso (_Miembros.ContainsKey(_Nombre) OrElse _Miembros.Count < _MaximoMiembros) Then
                _SolicitudesPendientes.Remove(_Nombre)
            End If

            If Not _Miembros.ContainsKey(_Nombre) Then
                If _Miembros.Count < _MaximoMiembros Then
                    Dim _Miembro As New MiembroClan
                    ' The display name keeps the caller's casing, while the key is lowercased.
                    _Miembro._Nombre = _Solicitante
                    _Miembros(_Nombre) = _Miembro
                Else
                    _Salida = 3
                End If
            Else
                _Salida = 2
            End If
        Catch ex As Exception
            _Salida = 1
        End Try

        Return _Salida
    End Function

    ''' <summary>
    ''' Names come out in the dictionary's enumeration order, which PaqueteInfo rebuilds in sorted
    ''' order.
    ''' </summary>
    Public Function Miembros() As List(Of String)
        Dim _Lista As New List(Of String)

        Try
            For Each _Miembro In _Miembros.Values
                _Lista.Add(_Miembro._Nombre)
            Next
        Catch ex As Exception
        End Try

        Return _Lista
    End Function

    ''' <summary>
    ''' If any member is already Lider, nothing changes. Otherwise one member from the highest
    ''' non-empty tier becomes Lider, trying Jefe, then Maestro, then Forastero. Members with any
    ''' other hierarchy are never picked.
    ''' </summary>
    Public Sub SetearNuevoLider()
        Try
            Dim _Jefes = New List(Of MiembroClan)
            Dim _Maestros = New List(Of MiembroClan)
            Dim _Forasteros = New List(Of MiembroClan)

            Dim _Nombres = New List(Of String)(_Miembros.Keys)
            Dim _TieneLider As Boolean = False
            For Each _Nombre As String In _Nombres
                If _Miembros.ContainsKey(_Nombre) Then
                    Dim _Miembro = _Miembros(_Nombre)
                    If Not IsNothing(_Miembro) Then
                        Select Case _Miembro._Jerarquia
                            Case JerarquiaClan.Jefe : _Jefes.Add(_Miembro)
                            Case JerarquiaClan.Maestro : _Maestros.Add(_Miembro)
                            Case JerarquiaClan.Forastero : _Forasteros.Add(_Miembro)
                            Case JerarquiaClan.Lider : _TieneLider = True
                        End Select
                    End If
                End If
            Next

            'Si no hay líder, elijo uno al azar: primero entre los jefes, luego entre los maestros y por último entre los forasteros.
            If Not _TieneLider Then
                Try
                    If _Jefes.Count > 0 Then
                        ' The bounds 0 and Count - 1 match the list's indices; with three Jefes,
                        ' the index is in 0..2. Exit Sub ensures that only one member is promoted.
                        _Jefes(RandomEntre(0, _Jefes.Count - 1))._Jerarquia = JerarquiaClan.Lider
                        Exit Sub
                    End If
                Catch ex As Exception
                End Try

                ' Each tier has its own Try, so an exception in one tier falls through to the next
                ' tier.
                Try
                    If _Maestros.Count > 0 Then
                        _Maestros(RandomEntre(0, _Maestros.Count - 1))._Jerarquia = JerarquiaClan.Lider
                        Exit Sub
                    End If
                Catch ex As Exception
                End Try

                Try
                    If _Forasteros.Count > 0 Then
                        _Forasteros(RandomEntre(0, _Forasteros.Count - 1))._Jerarquia = JerarquiaClan.Lider
                        Exit Sub
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Compares stored names case-insensitively instead of looking up the key, and returns Nothing
    ''' when no member matches.
    ''' </summary>
    Public Function Miembro(_PJ As String) As MiembroClan
        Dim _Salida As MiembroClan = Nothing

        Try
            For Each _Miembro In _Miembros.Values
                If _Miembro._Nombre.ToLower = _PJ.ToLower Then
                    _Salida = _Miembro
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        Return _Salida
    End Function

    ''' <summary>
    ''' Non-members get JerarquiaClan.Nada, which none of the permission lists below contain.
    ''' </summary>
    Public Function JerarquiaMiembro(_PJ As String) As JerarquiaClan
        Dim _Salida As JerarquiaClan = JerarquiaClan.Nada

        Try
            For Each _Miembro In _Miembros.Values
                If _Miembro._Nombre.ToLower = _PJ.ToLower Then
                    _Salida = _Miembro._Jerarquia
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        Return _Salida
    End Function

    ''' <summary>
    ''' Only a Lider passes this check.
    ''' </summary>
    Public Function PuedeExpulsarMiembros(_PJ As String) As Boolean
        Dim _OK As Boolean = False

        Try
            Dim _JerarquiasQuePuedenExpulsar = {JerarquiaClan.Lider}
            If _JerarquiasQuePuedenExpulsar.Contains(JerarquiaMiembro(_PJ)) Then
                _OK = True
            End If
        Catch ex As Exception
        End Try

        Return _OK
    End Function

    ''' <summary>
    ''' Lider and Jefe pass this check.
    ''' </summary>
    Public Function PuedeDarJerarquias(_PJ As String) As Boolean
        Dim _OK As Boolean = False

        Try
            Dim _JerarquiasQuePuedenDar = {JerarquiaClan.Lider, JerarquiaClan.Jefe}
            If _JerarquiasQuePuedenDar.Contains(JerarquiaMiembro(_PJ)) Then
                _OK = True
            End If
        Catch ex As Exception
        End Try

        Return _OK
    End Function

    ''' <summary>
    ''' Same hierarchy set as PuedeDarJerarquias, but kept as its own array.
    ''' </summary>
    Public Function PuedeManipularSolicitudes(_PJ As String) As Boolean
        Dim _OK As Boolean = False

        Try
            Dim _JerarquiasQuePuedenManipular = {JerarquiaClan.Lider, JerarquiaClan.Jefe}
            If _JerarquiasQuePuedenManipular.Contains(JerarquiaMiembro(_PJ)) Then
                _OK = True
            End If
        Catch ex As Exception
        End Try

        Return _OK
    End Function
End Class

''' <summary>
''' One member as name_hierarchy_class_race_level_date, for example "Ana_2_Mago_Elfo_15_" followed
''' by the Fecha text. Names must not contain "_" or "/".
''' </summary>
<DataContract> Public Class MiembroClan
    <DataMember> Public _Nombre As String = ""
    <DataMember> Public _Jerarquia As JerarquiaClan = JerarquiaClan.Forastero
    <DataMember> Public _Clase As String = ""
    <DataMember> Public _Raza As String = ""
    <DataMember> Public _Nivel As Integer = 0
    <DataMember> Public _FechaQueSeUnio As New Fecha

    'LOCALES
    Public _SeteoOk As Boolean = False

    Public Function Paquete() As String
        Dim _Salida As String = ""

        Try
            ' The hierarchy is written as its integer value, and SetearDesdePaquete converts it
            ' back.
            _Salida = _Nombre & "_" & CInt(_Jerarquia) & "_" & _Clase & "_" & _Raza & "_" & _Nivel & "_" & _
                      _FechaQueSeUnio.Paquete
        Catch ex As Exception
        End Try

        Return _Salida
    End Function

    ''' <summary>
    ''' Pieces 0 to 5 are read by position, so a packet with three to five pieces throws on a
    ''' missing index and is caught, leaving _SeteoOk False. When no exception occurs, _SeteoOk is
    ''' set to True whatever value is returned.
    ''' </summary>
    Public Function SetearDesdePaquete(_Paquete As String) As Boolean
        Dim _OK As Boolean = False

        Try
            Dim _Separadores = _Paquete.Split("_")
            If _Separadores.Length >= 3 Then
                _Nombre = _Separadores(0)
                ' The integer from CInt is assigned straight to the enum field, so unknown numbers
                ' are stored as they are.
                _Jerarquia = CInt(_Separadores(1))
                _Clase = _Separadores(2)
                _Raza = _Separadores(3)
                _Nivel = CInt(_Separadores(4))
                _FechaQueSeUnio = New Fecha(_Separadores(5))
                _OK = True
            End If
            _SeteoOk = True
        Catch ex As Exception
        End Try

        Return _OK
    End Function
End Class

''' <summary>
''' One pending request as requester_class_race_level_date, parsed back by SetearDesdePaquete.
''' </summary>
<DataContract> Public Class SolicitudUnionClan
    <DataMember> Public _Solicitante As String = ""
    <DataMember> Public _Clase As String = ""
    <DataMember> Public _Raza As String = ""
    <DataMember> Public _Nivel As Integer = 0
    <DataMember> Public _Fecha As New Fecha
    ''' <summary>
    ''' Unlike MiembroClan's flag, this one is a DataMember and so is carried through DataContract
    ''' serialization.
    ''' </summary>
    <DataMember> Public _SeteoOk As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Requests built here count as set at once, with _Nivel left at 0.
    ''' </summary>
    Public Sub New(Solicitante As String, Clase As String, Raza As String)
        Try
            _Solicitante = Solicitante
            _Clase = Clase
            _Raza = Raza
            _SeteoOk = True
        Catch ex As Exception

        End Try
    End Sub

    Public Function Paquete() As String
        Dim _Paquete As String = ""

        Try
            _Paquete = _Solicitante & "_" & _Clase & "_" & _Raza & "_" & _Nivel & "_" & _Fecha.Paquete
        Catch ex As Exception
        End Try

        Return _Paquete
    End Function

    ''' <summary>
    ''' Pieces 0 to 4 are read by position; a CInt failure on the level is caught after the name,
    ''' class and race are already assigned.
    ''' </summary>
    Public Function SetearDesdePaquete(_Paquete As String) As Boolean
        Dim _OK As Boolean = False

        Try
            Dim _Separadores = _Paquete.Split("_")
            If _Separadores.Length >= 2 Then
                _Solicitante = _Separadores(0)
                _Clase = _Separadores(1)
                _Raza = _Separadores(2)
                _Nivel = CInt(_Separadores(3))
                _Fecha = New Fecha(_Separadores(4))
                _OK = True
            End If
            _SeteoOk = True
        Catch ex As Exception
        End Try

        Return _OK
    End Function
End Class
