''' <summary>
''' Checks the text packet formats, whose fields are split by / and whose members end with @.
''' Malformed entries are skipped without failing the whole parse. Copies from ObtenerInstancia keep
''' their own location, and the log lists group by user and keep only the newest entries.
''' </summary>
Public Class PruebasPaquetes

    ''' <summary>
    ''' One member's packet has fifteen fields separated by / and closed by @. The last three are
    ''' party figures, the fourteenth being damage and healing done.
    ''' </summary>
    Private Const _Ana As String = "Ana/Mago/Elfo/10/5/7/m1/100/80/50/40/Int/3/200/15@"

    <Fact>
    Public Sub InfoPersonajes_PaqueteIdaYVuelta()
        Dim _Info As New InfoPersonajes
        _Info.Setear(_Ana)
        Assert.Equal(_Ana, _Info.Paquete)
        Assert.Equal(200, _Info._Items("ana")._InfoEnParty._DañosCuracionesHechas)
        Assert.Equal("m1", _Info._Items("ana")._Ubicacion.mapa)
        ' The JSON round trip does not carry the party figures, so the last three fields come back
        ' as 0.
        Assert.Equal(_Ana.Replace("3/200/15@", "0/0/0@"), PruebasJson.IdaYVuelta(_Info).Paquete)
    End Sub

    <Fact>
    Public Sub InfoPersonajes_MiembroMalFormadoSeSalta()
        Dim _Info As New InfoPersonajes
        ' Bob has a non-numeric field and Cid has too few fields. Both are skipped, and the
        ' members around them are kept.
        _Info.Setear(_Ana & "Bob/Mago/Elfo/diez/5/7/m1/100/80/50/40/Int/3/200/15@Cid/Mago/Elfo@" & _Ana.Replace("Ana", "Leo"))
        Assert.Equal({"ana", "leo"}, _Info._Items.Keys)
    End Sub

    <Fact>
    Public Sub EfectosAplicados_SoloLosNumeros()
        Dim _Efectos As New EfectosAplicados
        ' Non-numeric entries are dropped, and Paquete writes each remaining code followed by /.
        _Efectos.SetearConPaquete("1/2/x/")
        Assert.Equal({EfectosAplicados.Tipos.Invisibilidad, EfectosAplicados.Tipos.Vida100k}, _Efectos._Lista.ToArray)
        Assert.Equal("1/2/", _Efectos.Paquete)
        _Efectos.SetearConPaquete(Nothing)
        Assert.Empty(_Efectos._Lista)
    End Sub

    <Fact>
    Public Sub Npcs_ItemsYCopiasConSuUbicacion()
        Dim _Npc As New NPC_Crafting
        _Npc.SetearItems("Espada,1/x/Arco,1")
        Assert.Equal({"Espada", "Arco"}, _Npc._ListaItems.Select(Function(i) i._Nombre))
        Assert.Equal(TipoItem.Items, _Npc._ListaItems(1)._Tipo)
        ' An entry without a comma is skipped, but a non-numeric value after the comma stops the
        ' reading, so Hacha after Arco,b is lost too.
        _Npc.SetearItems("Espada,1/Arco,b/Hacha,1")
        Assert.Single(_Npc._ListaItems)

        Dim _Copia As NPC_Crafting = _Npc.ObtenerInstancia
        _Copia._Ubicacion.x = 9
        Assert.Equal(0, _Npc._Ubicacion.x)
        Dim _Vario As New NPCVario With {._Nombre = "Banquero"}
        Dim _CopiaVario As NPCVario = _Vario.ObtenerInstancia
        _CopiaVario._Ubicacion.mapa = "Bywood"
        Assert.Equal("Banquero", _CopiaVario._Nombre)
        Assert.Equal("", _Vario._Ubicacion.mapa)
    End Sub

    <Fact>
    Public Sub Logs_AgrupadosPorUsuarioYConTope()
        Dim _Errores As New LogsErroresUsuarios
        For i As Integer = 1 To 55
            ' Ana and ANA fall under one user named after the first spelling seen. With a cap of
            ' 50, the 55 entries keep t6 to t55.
            _Errores.AgregarLogError(New LogsErroresUsuarios.LogError("t" & i, "", If(i Mod 2 = 0, "ANA", "Ana")))
        Next
        _Errores.AgregarLogError(New LogsErroresUsuarios.LogError("otro", "", "Bob"))
        Assert.Equal({"Ana", "Bob"}, _Errores._Items.Select(Function(u) u._Nombre))
        Dim _DeAna = _Errores._Items(0)._LogErrores
        Assert.Equal(50, _DeAna.Count)
        Assert.Equal("t6", _DeAna.First._Titulo)
        Assert.Equal("t55", _DeAna.Last._Titulo)

        Dim _Sistemas As New LogsInfoSistemaUsuarios
        Dim _Infos = Enumerable.Range(1, 105).Select(Function(i) New InformacionSistema).ToList
        For Each _Info In _Infos
            ' The system log keeps the newest 100 of 105, so the first one kept is the sixth
            ' object, _Infos(5).
            _Sistemas.AgregarLog(_Info)
        Next
        Assert.Equal(100, _Sistemas._Items.Count)
        Assert.Same(_Infos(5), _Sistemas._Items.First)
        Assert.Same(_Infos.Last, _Sistemas._Items.Last)
    End Sub

End Class
