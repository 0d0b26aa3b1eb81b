Public Class Alas

    Public Shared _Alas As New Dictionary(Of String, Ala)

    Public Shared Sub Construir()
        Try
            ' Clearing first lets Construir be called again to rebuild the registry; a swallowed
            ' exception leaves whatever entries were added before it.
            _Alas.Clear()


            Dim _Nivel As Nivel = Nivel.I

            AgregarAla("Alas Leyendas " & _Nivel.ToString, Alas.Clasificacion.Leyenda, _Nivel, "Alas de Fenix/4/500|Runa Elemental/12/1|Joya Divina/6/2")
            AgregarAla("Alas Expertas " & _Nivel.ToString, Alas.Clasificacion.Experta, _Nivel, "Alas Leyendas III/11/1|Runa Elemental/12/4|Joya Divina/6/8")
            AgregarAla("Alas Legendarias " & _Nivel.ToString, Alas.Clasificacion.Legendaria, _Nivel, "Alas Expertas III/11/1|Runa Elemental/12/7|Joya Divina/6/14")

            _Nivel = Nivel.II
            AgregarAla("Alas Leyendas " & _Nivel.ToString, Alas.Clasificacion.Leyenda, _Nivel, "Alas Leyendas I/11/1|Runa Elemental/12/2|Joya Divina/6/4")
            AgregarAla("Alas Expertas " & _Nivel.ToString, Alas.Clasificacion.Experta, _Nivel, "Alas Expertas I/11/1|Runa Elemental/12/5|Joya Divina/6/10")
            AgregarAla("Alas Legendarias " & _Nivel.ToString, Alas.Clasificacion.Legendaria, _Nivel, "Alas Legendarias I/11/1|Runa Elemental/12/8|Joya Divina/6/16")

            _Nivel = Nivel.III
            AgregarAla("Alas Leyendas " & _Nivel.ToString, Alas.Clasificacion.Leyenda, _Nivel, "Alas Leyendas II/11/1|Runa Elemental/12/3|Joya Divina/6/6")
            AgregarAla("Alas Expertas " & _Nivel.ToString, Alas.Clasificacion.Experta, _Nivel, "Alas Expertas II/11/1|Runa Elemental/12/6|Joya Divina/6/12")
            AgregarAla("Alas Legendarias " & _Nivel.ToString, Alas.Clasificacion.Legendaria, _Nivel, "Alas Legendarias II/11/1|Runa Elemental/12/9|Joya Divina/6/18")

        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub AgregarAla(ByVal _Nombre As String,
                                  ByVal _Clasi As Clasificacion,
                                  ByVal _Niv As Nivel,
                                  ByVal _RC As String)

        Try
            ' Indexer assignment overwrites an existing key instead of throwing, so names
            ' differing only in case collapse to one entry.
            _Alas(_Nombre.ToLower) = New Ala(_Nombre, _Clasi, _Niv, _RC)
        Catch ex As Exception

        End Try


    End Sub

    Public Shared Function ObtenerAla(ByVal _Nombre As String) As Ala
        ' A missing or Nothing name leaves this blank Ala (empty name, Leyenda, no recipe) as the
        ' result rather than Nothing.
        Dim res As New Ala
        Try
            _Nombre = _Nombre.ToLower
            If _Alas.ContainsKey(_Nombre) Then
                ' The copy shares its dictionaries, _Extras and _RecursosParaCraft with the stored
                ' wing, so mutating those changes the registry entry; ObtenerInstancia returns
                ' Nothing if cloning fails.
                res = _Alas(_Nombre).ObtenerInstancia
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function

    Public Class Ala

        Public _Nombre As String = ""
        Public _Clasificacion As Clasificacion = Alas.Clasificacion.Leyenda
        Public _Nivel As Nivel = Nivel.I
        Public _LugaresRetorno As New Dictionary(Of String, Ubicacion)
        Public _Extras As New Extras
        Public _Textura As New Dictionary(Of Sentido, String)
        ''' <summary>
        ''' Stays 30 for Leyenda; the constructor raises it to 40 for Experta or 50 for Legendaria.
        ''' </summary>
        Public _NivelRequerido As Integer = 30
        Public _Matiz As Matiz = Matiz.Original
        Public _SegundosDelay As Integer = 14
        Public _RecursosParaCraft As New List(Of RecursoCantidad)

        ''' <summary>
        ''' Keeps only the field defaults; it serves as the not-found result and as
        ''' ObtenerInstancia's placeholder.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal _N As String,
                       ByVal _Clas As Clasificacion,
                       ByVal _Ni As Nivel,
                       ByVal _RC As String)
            Try
                _Nombre = _N
                _Clasificacion = _Clas
                _Nivel = _Ni

                _LugaresRetorno("Hill Valley") = New Ubicacion(66, 42, "Hill Valley")
                _LugaresRetorno("Bywood") = New Ubicacion(46, 75, "Bywood")

                ' Leyenda wings keep the two places above, while Experta and Legendaria get seven.
                If Not _Clasificacion = Alas.Clasificacion.Leyenda Then
                    _LugaresRetorno("Orford") = New Ubicacion(60, 42, "Orford")
                    _LugaresRetorno("Frostford") = New Ubicacion(56, 25, "Frostford")
                    _LugaresRetorno("Homai") = New Ubicacion(43, 25, "Homai")
                    _LugaresRetorno("Kingstown") = New Ubicacion(58, 45, "Kingstown")
                    _LugaresRetorno("Rosemere") = New Ubicacion(67, 21, "Rosemere")
                End If

                If _Clasificacion = Alas.Clasificacion.Experta Then
                    _NivelRequerido = 40
                ElseIf _Clasificacion = Alas.Clasificacion.Legendaria Then
                    _NivelRequerido = 50
                End If

                ' Must run after _Clasificacion and _Nivel are assigned, because every bonus is
                ' derived from them.
                SetearExtras()

                ' Up and down share one texture and only the side views use subfolders, e.g.
                ' "alas\derecha\alas expertas ii".
                _Textura(Sentido.Abajo) = "alas\" & _N.ToLower
                _Textura(Sentido.Arriba) = "alas\" & _N.ToLower
                _Textura(Sentido.Derecha) = "alas\derecha\" & _N.ToLower
                _Textura(Sentido.Izquierda) = "alas\izquierda\" & _N.ToLower

                SetearRecursosParaCraft(_RC)
            Catch ex As Exception

            End Try
        End Sub

        Private Sub SetearExtras()
            Try

                Dim _Valor As Integer = 3
                ' The factor adds 0, 3 or 6 for Leyenda, Experta or Legendaria to the numeric
                ' value n of _Nivel, so an Experta wing gets 3*(n+3) percent vitality and damage.
                _Extras._Vitalidad._Porcentaje = _Valor * (_Nivel + (_Clasificacion - 1) * 3)
                _Extras._DañoFisico._Porcentaje = _Valor * (_Nivel + (_Clasificacion - 1) * 3)
                _Extras._DañoMagico._Porcentaje = _Valor * (_Nivel + (_Clasificacion - 1) * 3)

                _Valor = 25

                ' Flat defenses use 25 per factor point, e.g. 25*(n+6) for Legendaria.
                _Extras._DefensaFisica = _Valor * (_Nivel + (_Clasificacion - 1) * 3)
                _Extras._DefensaMagica = _Valor * (_Nivel + (_Clasificacion - 1) * 3)

                _Valor = 1
                _Extras._Evasion = _Valor * (_Nivel + (_Clasificacion - 1) * 3)

                _Valor = 1
                ' The delay drops one second per factor point below 14, e.g. a factor of 7 leaves
                ' 7 seconds.
                _SegundosDelay = 14 - _Valor * (_Nivel + (_Clasificacion - 1) * 3)

            Catch ex As Exception

            End Try
        End Sub

        Private Sub SetearRecursosParaCraft(ByVal _Cadena As String)
            Try
                _RecursosParaCraft.Clear()

                ' "Runa Elemental/12/4" becomes name "runa elemental", type 12 and quantity 4,
                ' with the strings converted to Integer implicitly. Blank segments or ones without
                ' "/" are skipped. A short or non-numeric segment throws, and the catch ends
                ' parsing with the earlier entries kept.
                For Each recurso In _Cadena.Split("|")
                    If recurso.Trim <> "" And recurso.Contains("/") Then
                        _RecursosParaCraft.Add(New RecursoCantidad(recurso.Split("/")(0).ToLower, recurso.Split("/")(1), recurso.Split("/")(2)))
                    End If
                Next

            Catch ex As Exception

            End Try
        End Sub

        Public Function ObtenerInstancia() As Ala
            Dim res As New Ala
            Try
                res = MemberwiseClone()
            Catch ex As Exception
                res = Nothing
            End Try
            Return res
        End Function

    End Class

    ''' <summary>
    ''' Values start at 1 so that (_Clasificacion - 1) * 3 yields offsets 0, 3 and 6.
    ''' </summary>
    Public Enum Clasificacion
        Leyenda = 1
        Experta = 2
        Legendaria = 3
    End Enum

End Class
