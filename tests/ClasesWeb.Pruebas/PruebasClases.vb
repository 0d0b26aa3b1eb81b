''' <summary>
''' Checks that Clases.Construir yields seven class types, and that ObtenerTipo ignores case and
''' maps unknown or Nothing names to Tipo.Nada.
''' </summary>
Public Class PruebasClases

    <Fact>
    Public Sub Construir_DaSieteClasesYObtenerTipoIgnoraMayusculas()
        Clases.Construir()
        Assert.Equal(7, Clases._Tipos.Count)
        Assert.Equal(Atributo.Inteligencia, Clases._Tipos("Mago")._AtributoPrincipal)
        Assert.Equal(Clases.Tipo.Brujo, Clases.ObtenerTipo("BRUJO"))
        Assert.Equal(Clases.Tipo.Nada, Clases.ObtenerTipo("x"))
        Assert.Equal(Clases.Tipo.Nada, Clases.ObtenerTipo(Nothing))
    End Sub

End Class
