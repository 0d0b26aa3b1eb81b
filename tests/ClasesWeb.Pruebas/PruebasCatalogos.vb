''' <summary>
''' Checks each catalogue's Construir for its entry count and key values, and that the lookups
''' ignore case, hand back copies and fall back to a default entry on unknown names. Every test
''' builds before it reads, because the dictionaries are shared and refilled.
''' </summary>
Public Class PruebasCatalogos

    <Fact>
    Public Sub Alas_CatalogoYBonosPorGrado()
        Alas.Construir()
        Assert.Equal(9, Alas._Alas.Count)
        ' ObtenerAla finds the name in any case. As the NotSame check shows, it returns an object
        ' apart from the catalogue entry, so changing it leaves the shared entry alone.
        Dim _Ala As Alas.Ala = Alas.ObtenerAla("ALAS LEGENDARIAS I")
        Assert.Equal(50, _Ala._NivelRequerido)
        Assert.Equal(21, _Ala._Extras._Vitalidad._Porcentaje)
        Assert.Equal(175, _Ala._Extras._DefensaFisica)
        Assert.Equal(7, _Ala._SegundosDelay)
        Assert.Equal(7, _Ala._LugaresRetorno.Count)
        Assert.Equal(3, _Ala._RecursosParaCraft.Count)
        ' This wing's first craft resource is another wing, stored under its lowercase name and
        ' typed Alas.
        Assert.Equal("alas expertas iii", _Ala._RecursosParaCraft(0)._Nombre)
        Assert.Equal(TipoItem.Alas, _Ala._RecursosParaCraft(0)._Tipo)
        Assert.NotSame(Alas._Alas("alas legendarias i"), _Ala)

        Dim _Leyenda As Alas.Ala = Alas.ObtenerAla("alas leyendas i")
        Assert.Equal(30, _Leyenda._NivelRequerido)
        Assert.Equal(2, _Leyenda._LugaresRetorno.Count)
        Assert.Equal(13, _Leyenda._SegundosDelay)
        Assert.Equal(40, Alas.ObtenerAla("Alas Expertas II")._NivelRequerido)

        ' An unknown name does not give Nothing: it gives an Ala with an empty name and a required
        ' level of 30.
        Dim _Vacia As Alas.Ala = Alas.ObtenerAla("alas de nadie")
        Assert.Equal("", _Vacia._Nombre)
        Assert.Equal(30, _Vacia._NivelRequerido)
    End Sub

    <Fact>
    Public Sub Objetos_SkinsTintesColorantesYPreciosos()
        Skin.Construir()
        Assert.Equal(5, Skin._Skins.Count)
        Tinte.Construir()
        Assert.Equal(12, Tinte._Tintes.Count)
        Dim _Azul As Tinte = Tinte._Tintes("tinte azul")
        Assert.Equal(5000, _Azul._PrecioVenta)
        Assert.Equal(2, _Azul._RecursosParaCraft.Count)
        Assert.Equal("colorante azul", _Azul._RecursosParaCraft(1)._Nombre)
        Assert.Equal(400, _Azul._RecursosParaCraft(1)._Cantidad)
        Assert.Single(Tinte._Tintes("tinte original")._RecursosParaCraft)
        Colorantes.Construir()
        Assert.Equal(11, Colorantes._Tipos.Count)
        ObjetosPreciosos.Construir()
        Assert.Equal(4, ObjetosPreciosos.ObtenerObjeto("RUNA ELEMENTAL")._RecursosParaCraft.Count)
        ' An unknown name likewise gives an object typed Nada rather than Nothing.
        Assert.Equal(ObjetoPrecioso.Nada, ObjetosPreciosos.ObtenerObjeto("otra")._Tipo)
    End Sub

    <Fact>
    Public Sub Sorpresas_CatalogoYPaqueteDeUnaCaja()
        Sorpresas.Construir()
        Assert.Equal(58, Sorpresas._Cajas.Count)
        Dim _Caja As Sorpresas.Caja = Sorpresas._Cajas("pack inmortal 1")
        Assert.Equal(6, _Caja._Rareza)
        Assert.Equal(7, _Caja._Sorpresas.Count)
        Assert.Contains(_Caja._Sorpresas, Function(s) s._Nombre = "Seal of Silence" And s._TipoItem = TipoItem.Skin)
        Assert.DoesNotContain(Sorpresas._Cajas("pack bronce 1")._Sorpresas, Function(s) s._TipoItem = TipoItem.Skin)

        ' A Caja rebuilt from its own PaqueteInfo must match the name, the rarity and each
        ' Sorpresa packet in order, and _SeteoOK reports that parsing succeeded.
        Dim _Leida As New Sorpresas.Caja(_Caja.PaqueteInfo)
        Assert.True(_Leida._SeteoOK)
        Assert.Equal(_Caja._Nombre, _Leida._Nombre)
        Assert.Equal(6, _Leida._Rareza)
        Assert.Equal(_Caja._Sorpresas.Select(Function(s) s.Paquete), _Leida._Sorpresas.Select(Function(s) s.Paquete))
        Assert.Equal(Sorpresas.Caja.Sorpresa.Tipo.Trofeos, New Sorpresas.Caja(Sorpresas._Cajas("caja maestra i").PaqueteInfo)._Sorpresas(0)._Tipo)
    End Sub

End Class
