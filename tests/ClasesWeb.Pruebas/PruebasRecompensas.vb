''' <summary>
''' Tests for the reward catalogue built by Recompensas.Construir and for the passive rewards kept
''' by RecompensasPasivas. The build test calls Construir first and then checks the result: 50
''' items, 7 classes, and offer levels 5 to 60 in steps of five for each class, with every offered
''' id present in the catalogue. The passive tests mark learned passives from an id string in which
''' each id ends with a slash, then check every lookup helper against that string.
''' </summary>
Public Class PruebasRecompensas

    <Fact>
    Public Sub Construir_DaCincuentaRecompensasYDoceNivelesPorClase()
        Recompensas.Construir()
        Assert.Equal(50, Recompensas._Items.Count)
        Dim _PorClase = Recompensas.ClasesRecompensas._Items
        Assert.Equal(7, _PorClase.Count)
        For Each _Clase In _PorClase.Values
            ' Range(1, 12) times 5 gives 5, 10, … 60, and the keys are sorted first so dictionary
            ' order cannot fail the check.
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(n) n * 5), _Clase.Keys.OrderBy(Function(n) n))
            For Each _Ofertas In _Clase.Values
                Assert.All(_Ofertas, Sub(_Id) Assert.True(Recompensas._Items.ContainsKey(_Id)))
            Next
        Next
        Assert.Equal({47, 33}, _PorClase("Mago")(10))
    End Sub

    <Fact>
    Public Sub MarcarPasivasAprendidas_MarcaLaPasivaDeLaClase()
        Dim _Pasivas As New RecompensasPasivas
        _Pasivas.MarcarPasivasAprendidas("9/", Clases.Tipo.Hechicero)
        Assert.Equal({9, 10}, _Pasivas._Items.Select(Function(p) p._Id))
        Assert.All(_Pasivas._Items, Sub(p) Assert.NotEqual("", p._Descripcion))
        Assert.Equal(1, _Pasivas.CantidadAprendidas)
        Assert.Equal("9/", _Pasivas.Aprendidas)
        Assert.True(_Pasivas.PasivaAprendida(9))
        Assert.False(_Pasivas.PasivaAprendida(10))
        Assert.Equal(9, _Pasivas.PasivasAprendidas.Single._Id)

        ' Items already loaded are kept, whatever class a later call names.
        _Pasivas.MarcarPasivasAprendidas("10/", Clases.Tipo.Guerrero)
        Assert.Equal("9/10/", _Pasivas.Aprendidas)
    End Sub

    <Fact>
    Public Sub ClaseSinPasivas_DaDosVacias()
        Dim _Lista = RecompensasPasivas.Recompensas(Clases.Tipo.Arquero)
        Assert.Equal(2, _Lista.Count)
        Assert.All(_Lista, Sub(p) Assert.Equal(0, p._Id))
        ' Both placeholders must be separate instances, not one object listed twice.
        Assert.NotSame(_Lista(0), _Lista(1))
    End Sub

End Class
