''' <summary>
''' Exercises the clan registry with a fresh Clanes for each test: founding with names unique
''' regardless of case, the request, accept and reject flow, rank changes and removals, and the
''' integer code each call returns when it refuses. The Liga tests pin the league tier each trophy
''' count falls in.
''' </summary>
Public Class PruebasClanes

    Private Shared Function Pj(_Nombre As String) As Clanes.Personaje
        Return New Clanes.Personaje With {._Nombre = _Nombre, ._Clase = "Mago", ._Raza = "Elfo"}
    End Function

    <Fact>
    Public Sub FundarSolicitarAceptarYElLiderSeVa()
        Dim _Clanes As New Clanes
        Assert.NotNull(_Clanes.FundarClan(Pj("Zoe"), "Tormenta", "Del sur", "Hill Valley"))
        ' A second clan whose name differs only in case is refused with Nothing, and Clan finds
        ' the first one by its lowercase name.
        Assert.Null(_Clanes.FundarClan(Pj("Max"), "TORMENTA", "", ""))
        Dim _Clan As Clan = _Clanes.Clan("tormenta")
        Assert.Equal("Tormenta", _Clan._Nombre)

        Assert.Equal(0, _Clan.AgregarSolicitudUnion("Leo", "Mago", "Elfo"))
        Assert.Equal(0, _Clanes.AceptarMiembro("Zoe", "Leo", "Tormenta"))
        Assert.Equal(JerarquiaClan.Forastero, _Clan.JerarquiaMiembro("leo"))
        Assert.Equal("Mago", _Clan.Miembro("Leo")._Clase)
        Assert.Equal(0, _Clanes.CambiarJerarquiaMiembro("Zoe", "Leo", JerarquiaClan.Jefe, "Tormenta"))

        ' The leader removing herself returns 0 and does not dissolve the clan. Leo, the only one
        ' left, becomes Lider, and lookups by character still find the clan whatever the case of
        ' the name.
        Assert.Equal(0, _Clanes.EliminarMiembroDeClan("Zoe", "Zoe", "Tormenta"))
        Assert.Equal(JerarquiaClan.Lider, _Clan.JerarquiaMiembro("Leo"))
        Assert.Equal("Tormenta", _Clan._Nombre)
        Assert.Equal("Tormenta", _Clanes.NombreClanPJ("LEO"))
        Assert.Same(_Clan, _Clanes.ClanPJ("leo"))
    End Sub

    <Fact>
    Public Sub Solicitudes_CodigosDeRepetidaSinDerechosYLleno()
        Dim _Clanes As New Clanes
        Dim _Clan As Clan = _Clanes.FundarClan(Pj("Zoe"), "Tormenta", "", "")
        Assert.Equal(0, _Clan.AgregarSolicitudUnion("Ana", "Mago", "Elfo"))
        ' Repeating a pending request, in any case, returns 2.
        Assert.Equal(2, _Clan.AgregarSolicitudUnion("ANA", "Mago", "Elfo"))
        Assert.Equal(0, _Clan.AgregarSolicitudUnion("Bea", "Mago", "Elfo"))

        Assert.Equal(0, _Clanes.RechazarMiembro("Zoe", "Bea", "Tormenta"))
        ' The first rejection removes Bea's request, so the second rejection returns 1.
        Assert.Equal(1, _Clanes.RechazarMiembro("Zoe", "Bea", "Tormenta"))
        Assert.Equal(1, _Clanes.AceptarMiembro("Zoe", "Ana", "Otro"))
        ' AceptarMiembro also gives 1 for an unknown clan, for a name that never asked, and for
        ' the founder's own request, which leaves Zoe alone as Lider.
        Assert.Equal(1, _Clanes.AceptarMiembro("Zoe", "Max", "Tormenta"))
        Assert.Equal(0, _Clan.AgregarSolicitudUnion("Zoe", "Mago", "Elfo"))
        Assert.Equal(1, _Clanes.AceptarMiembro("Zoe", "Zoe", "Tormenta"))
        Assert.Equal({"Zoe"}, _Clan.Miembros)
        Assert.Equal(JerarquiaClan.Lider, _Clan.JerarquiaMiembro("Zoe"))

        ' AceptarSolicitud accepts without a pending request, as the loop below shows, so
        ' accepting the same name again, in any case, returns 2.
        Assert.Equal(0, _Clan.AceptarSolicitud("Ana"))
        Assert.Equal(2, _Clan.AceptarSolicitud("ana"))
        Assert.Equal(1, _Clanes.AceptarMiembro("Ana", "Bea", "Tormenta"))
        Assert.Equal(1, _Clanes.RechazarMiembro("Ana", "Ana", "Tormenta"))
        Assert.Equal(1, _Clanes.CambiarJerarquiaMiembro("Ana", "Ana", JerarquiaClan.Lider, "Tormenta"))

        Assert.Equal(0, _Clan.AgregarSolicitudUnion("Cid", "Mago", "Elfo"))
        ' Zoe and Ana already count, so Pj3 through Pj_MaximoMiembros add _MaximoMiembros - 2
        ' members and fill the clan exactly.
        For i As Integer = 3 To Clanes._MaximoMiembros
            Assert.Equal(0, _Clan.AceptarSolicitud("Pj" & i))
        Next
        Assert.Equal(Clanes._MaximoMiembros, _Clan.Miembros.Count)
        ' A full clan returns 3 both for a new request and for Cid's earlier one, while
        ' Clanes.AceptarMiembro reports the same case as 2.
        Assert.Equal(3, _Clan.AgregarSolicitudUnion("Dan", "Mago", "Elfo"))
        Assert.Equal(3, _Clan.AceptarSolicitud("Cid"))
        Assert.Equal(2, _Clanes.AceptarMiembro("Zoe", "Cid", "Tormenta"))
    End Sub

    <Fact>
    Public Sub CambiarALider_IntercambiaLosRangos()
        Dim _Clanes As New Clanes
        Dim _Clan As Clan = _Clanes.FundarClan(Pj("Zoe"), "Tormenta", "", "")
        _Clan.AceptarSolicitud("Leo")
        ' Leo is first made Maestro so that the trade shows: promoting him to Lider hands Zoe his
        ' old rank.
        _Clanes.CambiarJerarquiaMiembro("Zoe", "Leo", JerarquiaClan.Maestro, "Tormenta")
        Assert.Equal(0, _Clanes.CambiarJerarquiaMiembro("Zoe", "Leo", JerarquiaClan.Lider, "Tormenta"))
        Assert.Equal(JerarquiaClan.Lider, _Clan.JerarquiaMiembro("Leo"))
        Assert.Equal(JerarquiaClan.Maestro, _Clan.JerarquiaMiembro("Zoe"))
    End Sub

    <Fact>
    Public Sub EliminarMiembro_CodigosYElUltimoBorraElClan()
        Dim _Clanes As New Clanes
        Dim _Clan As Clan = _Clanes.FundarClan(Pj("Zoe"), "Tormenta", "", "")
        _Clan.AceptarSolicitud("Leo")
        _Clan.AceptarSolicitud("Max")

        ' Leo, a plain member, gets 2 when he tries to remove someone, and an unknown clan gives
        ' 3.
        Assert.Equal(2, _Clanes.EliminarMiembroDeClan("Leo", "Max", "Tormenta"))
        Assert.Equal(3, _Clanes.EliminarMiembroDeClan("Zoe", "Max", "Nadie"))
        Assert.Equal(0, _Clanes.EliminarMiembroDeClan("Zoe", "Max", "Tormenta"))
        Assert.Equal(0, _Clanes.EliminarMiembroDeClan("", "Zoe", "Tormenta"))
        Assert.Equal(JerarquiaClan.Lider, _Clan.JerarquiaMiembro("Leo"))
        ' The last member leaving returns 1 and deletes the clan. After that, lookups give Nothing
        ' and NombreClanPJ gives an empty string.
        Assert.Equal(1, _Clanes.EliminarMiembroDeClan("Leo", "Leo", "Tormenta"))
        Assert.Null(_Clanes.Clan("Tormenta"))
        Assert.Equal("", _Clanes.NombreClanPJ("Leo"))
        Assert.Null(_Clanes.ClanPJ("Leo"))
    End Sub

    <Fact>
    Public Sub BuscarClan_PorSubcadenaLosVeinteConMasTrofeos()
        Dim _Clanes As New Clanes
        For i As Integer = 1 To 25
            ' Clan i gets i * 10 trophies, so the Lobos clans hold 10 to 250, while Tormenta with
            ' 9999 must stay out of a LOBOS search.
            _Clanes.FundarClan(Pj("Pj" & i), "Lobos" & i, "", "")._Trofeos = i * 10
        Next
        _Clanes.FundarClan(Pj("Zoe"), "Tormenta", "", "")._Trofeos = 9999
        Dim _Encontrados = _Clanes.BuscarClan("LOBOS")
        Assert.Equal(20, _Encontrados.Count)
        ' BuscarClan matches a substring in any case and keeps the 20 clans with most trophies,
        ' highest first. That gives 250 down to 60, so Lobos1 to Lobos5 are dropped.
        Assert.Equal(Enumerable.Range(6, 20).Reverse.Select(Function(n) n * 10), _Encontrados.Select(Function(c) c._Trofeos))
        Assert.Equal("Lobos3", _Clanes.BuscarClan("bos3").Single._Nombre)
    End Sub

    <Fact>
    Public Sub CumpleRequisitos_LimitesInclusivos()
        ' Each threshold is inclusive: 50, 10 and 1500000 pass, and one below any of them fails.
        Assert.True(Clanes.CumpleRequisitos(50, 10, 1500000))
        Assert.False(Clanes.CumpleRequisitos(49, 10, 1500000))
        Assert.False(Clanes.CumpleRequisitos(50, 9, 1500000))
        Assert.False(Clanes.CumpleRequisitos(50, 10, 1499999))
    End Sub

    <Fact>
    Public Sub PaqueteInfo_SeLeeDeVueltaConMiembrosPorRango()
        Dim _Clanes As New Clanes
        Dim _Clan As Clan = _Clanes.FundarClan(Pj("Zoe"), "Tormenta", "Del sur", "Hill Valley")
        _Clan._Trofeos = 120
        _Clan.AgregarSolicitudUnion("Leo", "Mago", "Elfo")
        _Clanes.AceptarMiembro("Zoe", "Leo", "Tormenta")
        ' Leo becomes Lider, so Zoe drops to Leo's old rank. Ana stays pending, so the packet
        ' carries both members and requests.
        _Clanes.CambiarJerarquiaMiembro("Zoe", "Leo", JerarquiaClan.Lider, "Tormenta")
        _Clan.AgregarSolicitudUnion("Ana", "Brujo", "Orco")

        Dim _Leido As New Clan(_Clan.PaqueteInfo)
        Assert.True(_Leido._SeteoOk)
        Assert.Equal({"Tormenta", "Del sur", "Hill Valley"}, {_Leido._Nombre, _Leido._Descripcion, _Leido._Ubicacion})
        Assert.Equal(120, _Leido._Trofeos)
        Assert.Equal(_Clan._FechaCreacion.Paquete, _Leido._FechaCreacion.Paquete)
        ' Member keys come back lowercase, leo before zoe, and each member's Paquete equals the
        ' original's in the same order.
        Assert.Equal({"leo", "zoe"}, _Leido._Miembros.Keys)
        Assert.Equal(_Clan._Miembros.Values.Select(Function(m) m.Paquete), _Leido._Miembros.Values.Select(Function(m) m.Paquete))
        Assert.Equal("Brujo", _Leido._SolicitudesPendientes("ana")._Clase)
        Assert.Equal(_Clan.PaqueteSolicitudes, _Leido.PaqueteSolicitudes)

        Assert.False(New Clan("Tormenta@@@0@2020-1-1-0-0-0@@")._SeteoOk)
    End Sub

    <Fact>
    Public Sub ClanReducido_IdaYVuelta()
        Dim _Reducido As New ClanReducido("Lobos@120")
        Assert.Equal("Lobos", _Reducido._Nombre)
        Assert.Equal(120, _Reducido._Trofeos)
        Assert.Equal("Lobos@120", _Reducido.Paquete)
    End Sub

    <Theory>
    <InlineData(99, "Bronce I", 0)>
    <InlineData(100, "Bronce II", 0)>
    <InlineData(299, "Bronce III", 0)>
    <InlineData(300, "Plata I", 300)>
    <InlineData(650, "Plata II", 300)>
    <InlineData(25899, "Inmortal II", 21900)>
    <InlineData(30000, "Inmortal III", 21900)>
    Public Sub ObtenerLiga_BordesDeCadaTramo(_Trofeos As Integer, _Nombre As String, _Arranque As Integer)
        Dim _Liga = Clanes.Liga.ObtenerLiga(_Trofeos)
        Assert.Equal(_Nombre, _Liga.NombreCompleto)
        Assert.Equal(_Arranque, _Liga._TrofeosArranque)
    End Sub

    <Fact>
    Public Sub IntervaloTrofeos_EsElPasoDelTramo()
        ' IntervaloTrofeos is the trophy step between the tiers of one league, 300 for Oro, and 0
        ' for an unknown name.
        Clanes.Liga.Construir()
        Assert.Equal(300, Clanes.Liga.IntervaloTrofeos("Oro"))
        Assert.Equal(0, Clanes.Liga.IntervaloTrofeos("Nada"))
    End Sub

End Class
