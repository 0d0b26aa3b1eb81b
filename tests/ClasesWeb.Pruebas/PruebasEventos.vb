''' <summary>
''' Runs both collection events through the same cycle. Each stays closed until Resetear opens it
''' with a future end, keeps per-player totals capped at 3000 under lowercase keys, and closes once
''' three players reach the cap, before prizes and cleanup.
''' </summary>
Public Class PruebasEventos

    <Fact>
    Public Sub RecolectarGifts_TopeGanadoresYCierre()
        Dim _Evento As New EventoRecolectarGifts
        ' Before Resetear the event is closed: sums return False and nothing is recorded.
        Assert.False(_Evento.SumarGifts(3000, "Ana"))
        Assert.Empty(_Evento._Recolecciones)

        _Evento.Resetear(Date.Now.AddDays(1))
        Assert.False(_Evento.SumarGifts(2900, "Ana"))
        ' 2900 + 250 would be 3150, but the total is clamped to 3000. The call that reaches the
        ' cap returns True, and later calls return False.
        Assert.True(_Evento.SumarGifts(250, "ANA"))
        Assert.Equal(3000, _Evento._Recolecciones("ana")._CantidadRecolectada)
        Assert.False(_Evento.SumarGifts(10, "ana"))
        Assert.False(_Evento.SumarGifts(1200, "Dan"))
        Assert.True(_Evento.SumarGifts(3000, "Bea"))
        Assert.Equal({"ana", "bea", "dan"}, _Evento._Recolecciones.Keys)
        Assert.False(_Evento._Finalizado)
        ' The third player at the cap closes the event, and the winners are kept in the order they
        ' arrived.
        Assert.True(_Evento.SumarGifts(3000, "Cid"))
        Assert.True(_Evento._Finalizado)
        Assert.Equal({"ana", "bea", "cid"}, _Evento._Ganadores.Select(Function(g) g._Nombre))
        Assert.False(_Evento.SumarGifts(3000, "Dan"))

        ' Resetear with a past date leaves the event finished with its winners in place.
        ' SetearRegalos then gives three prizes for the three winners, and Finalizar empties both
        ' collections.
        _Evento.Resetear(Date.Now.AddDays(-1))
        Assert.True(_Evento._Finalizado)
        Assert.Equal(3, _Evento._Ganadores.Count)
        _Evento.SetearRegalos()
        Assert.Equal(3, _Evento._Premios.Count)
        _Evento.Finalizar()
        Assert.Empty(_Evento._Ganadores)
        Assert.Empty(_Evento._Recolecciones)
    End Sub

    <Fact>
    Public Sub RecoleccionBachs_TopeGanadoresYCierre()
        Dim _Evento As New EventoRecoleccionBachs
        Assert.False(_Evento.SumarRecoleccion(3000, "Ana"))
        _Evento.Resetear(Date.Now.AddDays(1))
        Assert.False(_Evento.SumarRecoleccion(2900, "Ana"))
        Assert.True(_Evento.SumarRecoleccion(250, "ANA"))
        Assert.Equal(3000, _Evento._Recolecciones("ana")._CantidadRecolectada)
        Assert.False(_Evento.SumarRecoleccion(10, "ana"))
        Assert.True(_Evento.SumarRecoleccion(3000, "Bea"))
        Assert.True(_Evento.SumarRecoleccion(3000, "Cid"))
        Assert.True(_Evento._Finalizado)
        Assert.False(_Evento.SumarRecoleccion(3000, "Dan"))
        _Evento.Resetear(Date.Now.AddDays(-1))
        Assert.Equal(3, _Evento._Ganadores.Count)
        _Evento.SetearRegalos()
        Assert.Equal(3, _Evento._Premios.Count)
        _Evento.Finalizar()
        Assert.Empty(_Evento._Ganadores)
    End Sub

End Class
