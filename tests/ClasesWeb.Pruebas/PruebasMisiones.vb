Imports ClasesWeb.ISC

Public Class PruebasMisiones

    <Fact>
    Public Sub Construir_DaDiecinueveMisionesConPremiosPorMultiplicador()
        ' Construir rebuilds the shared mission catalogue from two multipliers, so every test
        ' calls it first. Keys are Single, which is why sub-missions are written as 9.1F. With
        ' multipliers 2 and 1.5, mission 1 pays 4020 experience and 2800 gold.
        Mision.Construir(2, 1.5)
        Assert.Equal(19, Mision._Misiones.Count)
        Assert.Equal(4020, Mision._Misiones(1)._PremioExp)
        Assert.Equal(2800, Mision._Misiones(1)._PremioOro)
        Assert.Equal(Tools._CostoFusionJoyas * 2, Mision._Misiones(9.1F)._PremioOro)
    End Sub

    <Fact>
    Public Sub Mision9_PideEspectrosYFenix()
        Mision.Construir(1, 1)
        Dim _Objetivos = Mision._Misiones(9)._CreepsIdCantidad
        Assert.Equal(2, _Objetivos.Count)
        Assert.Equal(12, _Objetivos(IdCreep.Espectro))
        Assert.Equal(12, _Objetivos(IdCreep.Fenix))
    End Sub

    <Fact>
    Public Sub MatarCreeps_CuentaHastaElObjetivoYLlevaElEstadoEnTexto()
        Mision.Construir(1, 1)
        ' ObtenerInstancia gives a separate copy, and SetearEstadoCreeps must run before
        ' SumarCreep counts anything, as the next test shows.
        Dim _Mision As Mision = Mision._Misiones(3).ObtenerInstancia
        _Mision.SetearEstadoCreeps()
        For i As Integer = 1 To 10
            ' Mission 3 wants 10 Murcielago and 10 Serpiente. Each kill up to 10 returns True,
            ' while the eleventh kill and any creep outside the objective return False.
            Assert.True(_Mision.SumarCreep(IdCreep.Murcielago))
        Next
        Assert.False(_Mision.SumarCreep(IdCreep.Murcielago))
        Assert.False(_Mision.SumarCreep(IdCreep.Abeja))
        Assert.False(_Mision.MisionCompleta)
        For i As Integer = 1 To 10
            _Mision.SumarCreep(IdCreep.Serpiente)
        Next
        Assert.True(_Mision.MisionCompleta)

        Dim _Cadena As String = _Mision.CadenaEstadoCreeps
        ' CadenaEstadoCreeps writes id/count pairs joined by commas, while
        ' SetearEstadoCreepsDesdeCadena reads pairs joined by |, hence the Replace. A string
        ' holding only the Murcielago pair leaves the Serpiente target unmet.
        Assert.Equal(CInt(IdCreep.Murcielago) & "/10," & CInt(IdCreep.Serpiente) & "/10", _Cadena)
        Dim _Otra As Mision = Mision._Misiones(3).ObtenerInstancia
        _Otra.SetearEstadoCreepsDesdeCadena(_Cadena.Replace(",", "|"))
        Assert.True(_Otra.MisionCompleta)
        _Otra.SetearEstadoCreepsDesdeCadena(CInt(IdCreep.Murcielago) & "/10")
        Assert.False(_Otra.MisionCompleta)
    End Sub

    <Fact>
    Public Sub ProgresoDeUnaCopia_NoSeVeEnOtra()
        Mision.Construir(1, 1)
        Dim _Una As Mision = Mision._Misiones(1).ObtenerInstancia
        _Una.SetearEstadoCreeps()
        _Una.SumarCreep(IdCreep.Arañita)
        Dim _Otra As Mision = Mision._Misiones(1).ObtenerInstancia
        ' A fresh copy has no creep state of its own. The other copy's kill does not show, and
        ' SumarCreep returns False until SetearEstadoCreeps runs.
        Assert.Equal("", _Otra.CadenaEstadoCreeps)
        Assert.False(_Otra.SumarCreep(IdCreep.Arañita))
    End Sub

    <Fact>
    Public Sub CadaCaso_LeeSusPropiosContadores()
        Mision.Construir(1, 1)

        ' Each mission case reads only its own counter: 1.1 needs three mini bosses, 9.1 counts
        ' fused jewels but not fused elements, 13.1 the reverse, 14 needs a MooMoo win and 5.1 a
        ' tint craft.
        Dim _MiniBosses As Mision = Mision._Misiones(1.1F).ObtenerInstancia
        _MiniBosses._MiniBossesMatados = 2
        Assert.False(_MiniBosses.MisionCompleta)
        _MiniBosses._MiniBossesMatados = 3
        Assert.True(_MiniBosses.MisionCompleta)

        Dim _Joya As Mision = Mision._Misiones(9.1F).ObtenerInstancia
        _Joya._ElementosFusionados = 1
        Assert.False(_Joya.MisionCompleta)
        _Joya._JoyasFusionadas = 1
        Assert.True(_Joya.MisionCompleta)

        Dim _Elemento As Mision = Mision._Misiones(13.1F).ObtenerInstancia
        Assert.False(_Elemento.MisionCompleta)
        _Elemento._JoyasFusionadas = 1
        Assert.False(_Elemento.MisionCompleta)
        _Elemento._ElementosFusionados = 1
        Assert.True(_Elemento.MisionCompleta)

        Dim _MooMoo As Mision = Mision._Misiones(14).ObtenerInstancia
        Assert.False(_MooMoo.MisionCompleta)
        _MooMoo._MooMooGanados = 1
        Assert.True(_MooMoo.MisionCompleta)

        Dim _Tinte As Mision = Mision._Misiones(5.1F).ObtenerInstancia
        Assert.False(_Tinte.MisionCompleta)
        _Tinte._CraftTinteRealizados = 1
        Assert.True(_Tinte.MisionCompleta)

        ' A mission built straight from CasoMision.DescubrirLugar completes once _LugarDescubierto
        ' is set.
        Dim _Lugar As New Mision(Mision.CasoMision.DescubrirLugar)
        Assert.False(_Lugar.MisionCompleta)
        _Lugar._LugarDescubierto = True
        Assert.True(_Lugar.MisionCompleta)
    End Sub

End Class
