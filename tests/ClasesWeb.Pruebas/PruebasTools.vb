Imports System.Globalization
Imports System.Threading

Public Class PruebasTools

    <Fact>
    Public Sub Fecha_PaqueteIdaYVuelta()
        ' The packed form is year-month-day-hour-minute-second joined by dashes with no zero
        ' padding, so 9:05:03 is written 9-5-3.
        Dim _Fecha As New Fecha("2020-1-14-9-5-3")
        Assert.True(_Fecha._SeteoOk)
        Assert.Equal("2020-1-14-9-5-3", _Fecha.Paquete)
        Assert.Equal(New Date(2020, 1, 14, 9, 5, 3), _Fecha.ObtenerFecha)
        Assert.Equal("2020-1-14-9-5-3", New Fecha(_Fecha.ObtenerFecha).Paquete)
    End Sub

    <Fact>
    Public Sub Fecha_ImposibleOConOtrasPartesNoQuedaSeteada()
        ' The four strings fail in different ways: month 13, five parts, seven parts and a
        ' non-numeric year; each must leave _SeteoOk false and Paquete empty.
        For Each _Cadena In {"2020-13-14-9-5-3", "2020-1-14-9-5", "2020-1-14-9-5-3-1", "a-1-14-9-5-3"}
            Dim _Fecha As New Fecha(_Cadena)
            Assert.False(_Fecha._SeteoOk, _Cadena)
            Assert.Equal("", _Fecha.Paquete)
        Next

        Dim _Original As New Fecha("2020-1-14-9-5-3")
        ' The copy must be independent, because changing its year leaves the original at 2020.
        Dim _Copia As Fecha = _Original.ObtenerInstancia
        _Copia._Año = 2021
        Assert.Equal(2020, _Original._Año)
        Assert.Equal("2021-1-14-9-5-3", _Copia.Paquete)
    End Sub

    <Fact>
    Public Sub Formatos_ParaMostrar()
        ' Under es-AR the comma is the decimal separator and the dot is the thousands separator,
        ' which the expected strings depend on.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-AR")
        Assert.Equal("1,5s", Tools.TiempoCorregido(1500, 2))
        ' 90061000 ms is 1 day, 1 hour, 1 minute and 1 second, and the second argument changes how
        ' many of those units are shown.
        Assert.Equal("1d 1h", Tools.TiempoCorregido(90061000, 2))
        Assert.Equal("1d 1h 1m", Tools.TiempoCorregido(90061000, 5))
        ' 3605000 ms is 1 hour and 5 seconds, and the zero minutes are left out.
        Assert.Equal("1h 5s", Tools.TiempoCorregido(3605000, 3))
        Assert.Equal("1.500.000", Tools.NumeroConPunto(1500000))
        Assert.Equal("1.500.000", Tools.NumeroConPunto(1500000L))
        Assert.Equal("0", Tools.NumeroConPunto(0))
        Assert.Equal("1,5kk", Tools.NumeroConPuntoK(1500000))
        Assert.Equal("1,23k", Tools.NumeroConPuntoK(1234L))
        ' 999999 comes out as 1000k rather than 1kk, and values under 1000 get no suffix.
        Assert.Equal("1000k", Tools.NumeroConPuntoK(999999D))
        Assert.Equal("999", Tools.NumeroConPuntoK(999))
        Assert.Matches("^\d{18}$", Tools.NombreArchivoSegunHora)
    End Sub

    <Fact>
    Public Sub Cadenas_LimpiezaYValidacion()
        ' The pipe and hash characters are removed and the other characters are kept in order.
        Assert.Equal("abc", Tools.LimpiarCadena("a|b#c"))
        Assert.Equal("", Tools.LimpiarCadena(Nothing))
        Assert.True(Tools.CadenaCorrecta("hola"))
        Assert.False(Tools.CadenaCorrecta("ho/la"))
        Assert.False(Tools.CadenaCorrecta(Nothing))
        ' The colour tag is put before each word.
        Assert.Equal("<rojo>Hola <rojo>mundo", Tools.CadenaConColor("Hola mundo", "<rojo>"))
        Assert.True(Tools.CorreoValido("ana@mail.com"))
        Assert.False(Tools.CorreoValido("a@b"))
        Assert.False(Tools.CorreoValido(""))
    End Sub

    <Fact>
    Public Sub Azar_QuedaEnSusLimites()
        Dim _Vistos As New HashSet(Of Integer)
        ' With 3000 draws between 1 and 6, both ends are almost sure to appear, which shows that
        ' both bounds are inclusive.
        For i As Integer = 1 To 3000
            Dim _Valor As Integer = Tools.RandomEntre(1, 6)
            Assert.InRange(_Valor, 1, 6)
            _Vistos.Add(_Valor)
            Assert.InRange(Tools.PorcentajeAleatorio, 0, 100)
            Assert.InRange(Tools.GenRand, 0, 0.9999)
        Next
        Assert.Contains(1, _Vistos)
        Assert.Contains(6, _Vistos)
        Assert.Equal(5, Tools.RandomEntre(5, 5))
        ' When the upper bound is below the lower one, the lower bound is returned.
        Assert.Equal(5, Tools.RandomEntre(5, 3))
    End Sub

    <Fact>
    Public Sub ValorPorc_SumaFijoYPorcentaje()
        Dim _Bono As New ValorPorc With {._Valor = 10, ._Porcentaje = 20}
        ' The fixed 10 plus 20% of 200 (which is 40) gives 50, and 5% of 50 is 2.5, which comes
        ' back as 2.
        Assert.Equal(50, _Bono.Valor(200))
        Assert.Equal(2, New ValorPorc With {._Porcentaje = 5}.Valor(50))
    End Sub

    <Fact>
    Public Sub Regalo_RecibidoYCaducado()
        Dim _SinFecha As New Regalo(1, 0, 0, Nothing, Date.Now, Nothing, Nothing, "")
        Assert.False(_SinFecha.Recibido)
        Assert.False(_SinFecha.Caducado)
        ' Setting a received date makes Recibido true, and an expiry date in the past makes
        ' Caducado true.
        Dim _Vencido As New Regalo(2, 0, 0, Nothing, Date.Now, New Date(2020, 1, 1), New Date(2016, 1, 1), "")
        Assert.True(_Vencido.Recibido)
        Assert.True(_Vencido.Caducado)
        ' An expiry date one day ahead does not count as expired.
        Assert.False(New Regalo(3, 0, 0, Nothing, Date.Now, Nothing, Date.Now.AddDays(1), "").Caducado)
        Assert.False(New Regalo(4, 0, 0, Nothing, Date.Now, Nothing, New Date(2015, 6, 1), "").Caducado)
    End Sub

End Class
