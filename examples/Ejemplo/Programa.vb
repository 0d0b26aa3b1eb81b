' The library as its callers use it: the catalogues, a clan, and a JSON payload posted to the web.

Imports System.IO
Imports System.Runtime.Serialization.Json
Imports System.Text

Module Programa

    Sub Main(ByVal _Argumentos As String())
        ' Each Construir call fills a shared catalogue, and the counts printed below read those
        ' collections, so these calls must run first.
        Clases.Construir()
        Mision.Construir(1, 1)
        Alas.Construir()
        Skin.Construir()
        Tinte.Construir()
        Colorantes.Construir()
        ObjetosPreciosos.Construir()
        Recompensas.Construir()
        Sorpresas.Construir()
        Console.WriteLine("Clases: " & Clases._Tipos.Count & ", misiones: " & Mision._Misiones.Count & ", alas: " & Alas._Alas.Count &
                          ", skins: " & Skin._Skins.Count & ", tintes: " & Tinte._Tintes.Count & ", colorantes: " & Colorantes._Tipos.Count &
                          ", objetos preciosos: " & ObjetosPreciosos._Items.Count & ", recompensas: " & Recompensas._Items.Count &
                          ", cajas: " & Sorpresas._Cajas.Count)

        Dim _Clanes As New Clanes
        Dim _Clan As Clan = _Clanes.FundarClan(New Clanes.Personaje With {._Nombre = "Zoe", ._Clase = "Mago", ._Raza = "Elfo"}, "Tormenta", "Clan del sur", "Hill Valley")
        ' The result code is ignored here: 0 means added, 1 an exception, 2 a request under that
        ' name already exists, and 3 the clan is full.
        _Clan.AgregarSolicitudUnion("Leo", "Guerrero", "Humano")
        _Clanes.AceptarMiembro("Zoe", "Leo", "Tormenta")
        ' PaqueteInfo also reorders the members by rank, then by level and then by name, before it
        ' joins the clan fields with "@".
        Console.WriteLine("Clan: " & _Clan.PaqueteInfo)
        Console.WriteLine("Liga con 650 trofeos: " & Clanes.Liga.ObtenerLiga(650).NombreCompleto)

        Dim _Info As New JsonInfoVariaServer(Date.Now, "1.0", "5")
        Dim _Json As String
        Using _Memoria As New MemoryStream
            ' The serializer writes UTF-8 JSON into the memory stream, and the next line decodes
            ' those bytes back into a string.
            Call New DataContractJsonSerializer(GetType(JsonInfoVariaServer)).WriteObject(_Memoria, _Info)
            _Json = Encoding.UTF8.GetString(_Memoria.ToArray)
        End Using
        Console.WriteLine("JSON: " & _Json)

        ' The JSON is posted only when an address is passed as the first argument; without one,
        ' the program ends after printing.
        If _Argumentos.Length > 0 Then
            Console.WriteLine("Respuesta: " & Posts.PostearInfo(_Argumentos(0), New List(Of String) From {"X-Origen/Ejemplo"}, _Json))
        End If
    End Sub

End Module
