Imports System.IO
Imports System.Runtime.Serialization.Json

Public Class PruebasJson

    ''' <summary>
    ''' Serializes with DataContractJsonSerializer into memory and reads the object back, so a test
    ''' sees only what the data contract carries. The stream is rewound to 0 first, because
    ''' ReadObject reads from the current position, which after writing is the end.
    ''' </summary>
    Friend Shared Function IdaYVuelta(Of T)(_Objeto As T) As T
        Dim _Serializador As New DataContractJsonSerializer(GetType(T))
        Using _Memoria As New MemoryStream
            _Serializador.WriteObject(_Memoria, _Objeto)
            _Memoria.Position = 0
            Return CType(_Serializador.ReadObject(_Memoria), T)
        End Using
    End Function

    <Fact>
    Public Sub Contadores_SumanAlColorOElementoQueCorresponde()
        Dim _Info As New JsonInfoServer
        ' TieneRegistros is true only while some drop counter is non-zero. TipoJoya.Nada changes
        ' no colour, and adding -2 brings Divinas back to 0.
        Assert.False(_Info.TieneRegistros)
        _Info._JoyasDropeadas.SumarJoya(TipoJoya.Divina, 2)
        _Info._JoyasDropeadas.SumarJoya(TipoJoya.Nada, 5)
        Assert.Equal({0, 0, 0, 2}, {_Info._JoyasDropeadas._Verdes, _Info._JoyasDropeadas._Azules, _Info._JoyasDropeadas._Rojas, _Info._JoyasDropeadas._Divinas})
        Assert.True(_Info.TieneRegistros)
        _Info._JoyasDropeadas.SumarJoya(TipoJoya.Divina, -2)
        Assert.False(_Info.TieneRegistros)
        _Info._ElementosDropeados.SumarElemento(TipoElemento.Aire, 3)
        Assert.Equal({0, 0, 3, 0}, {_Info._ElementosDropeados._Hielo, _Info._ElementosDropeados._Fuego, _Info._ElementosDropeados._Aire, _Info._ElementosDropeados._Tierra})
        Assert.True(_Info.TieneRegistros)

        Dim _Pj As New JsonInfoServerPJ With {._Nombre = "Ana", ._IP = "127.0.0.1"}
        ' For a character, command counts alone leave TieneRegistros False, but one sent packet
        ' makes it True.
        _Pj._ComandosRecibidos("MOV") = 3
        Assert.False(_Pj.TieneRegistros)
        _Pj._PaquetesEnviados.Add("hola")
        Assert.True(_Pj.TieneRegistros)
        ' Limpiar clears what TieneRegistros looks at but keeps the name and the command counts.
        _Pj.Limpiar()
        Assert.False(_Pj.TieneRegistros)
        Assert.Equal("Ana", _Pj._Nombre)
        Assert.Equal(3, _Pj._ComandosRecibidos("MOV"))
    End Sub

    <Fact>
    Public Sub Cargas_SeEscribenYLeenConSusValores()
        Dim _Cuentas As New JsonCuentas With {._Email = "ana@mail.com"}
        _Cuentas._Cuentas.Add(New JsonCuenta With {._Nick = "Ana", ._Nivel = 7})
        Dim _CuentasLeidas = IdaYVuelta(_Cuentas)
        Assert.Equal("ana@mail.com", _CuentasLeidas._Email)
        Assert.Equal(7, _CuentasLeidas._Cuentas(0)._Nivel)
        Assert.Equal(_Cuentas._Cuentas(0)._FechaAlta._Año, _CuentasLeidas._Cuentas(0)._FechaAlta._Año)

        Dim _Bugs As New JsonBugs
        _Bugs._Items.Add(New JsonBug With {._Titulo = "Cae", ._EsBug = True})
        Assert.True(IdaYVuelta(_Bugs)._Items(0)._EsBug)

        Dim _Mapas As New JsonMapas
        _Mapas._Mapas.Add(New JsonMapa With {._Nombre = "Bywood", ._Creeps = {"Lobo"}.ToList})
        _Mapas._Dimensiones.X = 100
        Dim _MapasLeidos = IdaYVuelta(_Mapas)
        Assert.Equal("Lobo", _MapasLeidos._Mapas(0)._Creeps(0))
        Assert.Equal(100, _MapasLeidos._Dimensiones.X)

        Dim _MapaCliente As New JsonMapaCliente With {._Nombre = "Bywood", ._Bloqueados = "0110"}
        ' The value set in C(3) of the tile stored under key 1|2 must survive, which shows that
        ' the tile dictionary and its inner collection are both written.
        _MapaCliente._Tiles("1|2") = New JsonTileCliente With {.B = "1"}
        _MapaCliente._Tiles("1|2").C(3) = "puerta"
        Dim _MapaClienteLeido = IdaYVuelta(_MapaCliente)
        Assert.Equal("0110", _MapaClienteLeido._Bloqueados)
        Assert.Equal("puerta", _MapaClienteLeido._Tiles("1|2").C(3))

        Dim _Novedades As New JsonNovedades
        _Novedades._Items.Add(New JsonInfoActualizacion With {._Version = "1.05", ._Imagenes = {"a.png"}.ToList})
        Assert.Equal("a.png", IdaYVuelta(_Novedades)._Items(0)._Imagenes(0))

        Dim _Dungeons As New JsonInfoDungeons
        _Dungeons._Dungeons.Add(New Dungeon With {._Nombre = "Moo Moo", ._CostoEntrada = 500})
        _Dungeons._Dungeons(0)._MiniBossesVivos.Add(New InfoMiniBoss With {._Nivel = 30, ._CantidadVivos = 2})
        Dim _DungeonLeido = IdaYVuelta(_Dungeons)._Dungeons(0)
        Assert.Equal(500, _DungeonLeido._CostoEntrada)
        Assert.Equal(2, _DungeonLeido._MiniBossesVivos(0)._CantidadVivos)

        Dim _Top As New JsonTopUsuarios With {._Temporada = New TemporadaActual}
        ' The league object from ObtenerLiga(650) is serialized along with the user, and its Plata
        ' type survives.
        _Top._TopTrofeos.Add(New UsuarioTopTrofeos With {._NombrePJ = "Ana", ._Trofeos = 650, ._Liga = Clanes.Liga.ObtenerLiga(650)})
        _Top._UltimosLogin.Add(New UsuarioConexion With {._NombrePJ = "Bob"})
        Dim _TopLeido = IdaYVuelta(_Top)
        ' A new TemporadaActual takes its season from the current month number, cast to Temporada.
        Assert.Equal(CType(Date.Now.Month, Temporada), _TopLeido._Temporada._Temporada)
        Assert.Equal(Clanes.Liga.Tipo.Plata, _TopLeido._TopTrofeos(0)._Liga._Tipo)
        Assert.Equal("Bob", _TopLeido._UltimosLogin(0)._NombrePJ)

        ' The constructor joins the version and the revision, 1.0 and 5, into 1.05, and the joined
        ' value survives serialization.
        Dim _Varia As New JsonInfoVariaServer(New Date(2020, 1, 14), "1.0", "5")
        Assert.Equal("1.05", _Varia._Version4)
        Dim _VariaLeida = IdaYVuelta(_Varia)
        Assert.Equal("1.05", _VariaLeida._Version4)
        ' The start date is kept as separate year, month and day fields. Rebuilt into a Fecha, its
        ' Paquete writes year-month-day-hour-minute-second without leading zeros.
        Assert.Equal("2020-1-14-0-0-0", New Fecha(New Date(_VariaLeida._InicioVersion._Año, _VariaLeida._InicioVersion._Mes, _VariaLeida._InicioVersion._Dia)).Paquete)

        Dim _Criaturas As New JsonCriaturas
        _Criaturas._Tipos.Add(New JsonCriatura With {._Tipo = "Lobo", ._Vida = 300, ._HechizosQueUsa = {"Aullido"}.ToList})
        Assert.Equal("Aullido", IdaYVuelta(_Criaturas)._Tipos(0)._HechizosQueUsa(0))

        Dim _Server As New JsonInfoServer
        _Server._ElementosDropeados.SumarElemento(TipoElemento.Fuego, 4)
        Assert.Equal(4, IdaYVuelta(_Server)._ElementosDropeados._Fuego)

        Dim _Pj As New JsonInfoServerPJ With {._Nombre = "Ana"}
        _Pj._PaquetesRecibidos.Add("MOV")
        _Pj._ComandosRecibidos("MOV") = 1
        Assert.Equal(1, IdaYVuelta(_Pj)._ComandosRecibidos("MOV"))

        Dim _Inscriptos As New InscriptosApertura2020
        _Inscriptos._Correos("ana@mail.com") = New InscriptosApertura2020.Inscripto With {._Estado = InscriptosApertura2020.Estado.Inscripto}
        Assert.Equal(InscriptosApertura2020.Estado.Inscripto, IdaYVuelta(_Inscriptos)._Correos("ana@mail.com")._Estado)

        Dim _Vario As New NPCVario With {._Nombre = "Banquero", ._Tipo = TipoNPC.Deposito}
        Assert.Equal(TipoNPC.Deposito, IdaYVuelta(_Vario)._Tipo)
        Assert.Equal(TipoClima.Lluvia, IdaYVuelta(TipoClima.Lluvia))

        Dim _Crafting As New NPC_Crafting With {._Profesion = NPC_Crafting.Profesion.Herrero}
        ' SetearItems reads name,number pairs separated by /, and here the number 10 after Tinte
        ' Azul comes back as TipoItem.Tinte.
        _Crafting.SetearItems("Espada,1/Tinte Azul,10")
        Dim _CraftingLeido = IdaYVuelta(_Crafting)
        Assert.Equal(TipoItem.Tinte, _CraftingLeido._ListaItems(1)._Tipo)
        Assert.Equal(NPC_Crafting.Profesion.Herrero, _CraftingLeido._Profesion)

        Dim _Recurso = IdaYVuelta(New RecursoCantidad("madera", TipoItem.Recursos, 20))
        Assert.Equal(TipoItem.Recursos, _Recurso._Tipo)
        Assert.Equal(20, _Recurso._Cantidad)

        Dim _Clanes As New Clanes
        ' The whole Clanes registry round-trips: the clan is found again by its lowercase name,
        ' with its trophies and with its founder still Lider.
        _Clanes.FundarClan(New Clanes.Personaje With {._Nombre = "Zoe"}, "Tormenta", "Del sur", "")._Trofeos = 120
        Dim _ClanLeido = IdaYVuelta(_Clanes).Clan("tormenta")
        Assert.Equal(120, _ClanLeido._Trofeos)
        Assert.Equal(JerarquiaClan.Lider, _ClanLeido.JerarquiaMiembro("Zoe"))

        Dim _Sistema As New InformacionSistema
        Dim _SistemaLeido = IdaYVuelta(_Sistema)
        ' InformacionSistema gathers data from the machine when built, and the serialized copy
        ' keeps the computer name and the total physical memory.
        Assert.Equal(_Sistema._strComputerName, _SistemaLeido._strComputerName)
        Assert.Equal(_Sistema._InformacionPC._Info._MemoriaFisicaTotal, _SistemaLeido._InformacionPC._Info._MemoriaFisicaTotal)
    End Sub

    <Fact>
    Public Sub DiaActualYBloqueado_SuTexto()
        ' DiaActual's _ID is today's date written as yyyyMMdd.
        Assert.Equal(Date.Now.ToString("yyyyMMdd"), New DiaActual()._ID)
        Assert.Equal("Nuevo bloqueado: Ana. Correo:ana@mail.com. Ip: 127.0.0.1", New InfoBloqueado("127.0.0.1", "Ana", "ana@mail.com").ObtenerTexto)
    End Sub

    <Fact>
    Public Sub InformacionSistema_LeeEstaMaquina()
        Dim _Sistema As New InformacionSistema
        ' These values come from the running machine, so only their shape is checked: the name
        ' equals Environment.MachineName, the text fields are not empty, and _strTPM parses to a
        ' positive decimal.
        Assert.Equal(Environment.MachineName, _Sistema._strComputerName)
        Assert.NotEmpty(_Sistema._strOSName)
        Assert.True(CDec(_Sistema._strTPM) > 0)
        Assert.NotEmpty(_Sistema._InformacionPC._Name)
    End Sub

End Class
