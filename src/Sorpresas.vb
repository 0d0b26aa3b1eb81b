Imports System.Runtime.Serialization

''' <summary>
''' Holds the shared catalogue of boxes and packs in _Cajas. Construir fills it, and the nested Caja
''' type turns a box into "@"-separated text with PaqueteInfo and back with its packet constructor.
''' </summary>
Public Class Sorpresas

    ''' <summary>
    ''' Shared by the whole process and written only by Construir and its helpers. Construir clears
    ''' it before adding, so code reading it between the Clear and the last add sees only part of
    ''' the catalogue.
    ''' </summary>
    Public Shared _Cajas As New Dictionary(Of String, Caja)

    ''' <summary>
    ''' Builds each box in a fixed order and stores it under its lowercased name. A later box with
    ''' the same key replaces an earlier one. The outer Try swallows any exception, so a failure
    ''' leaves a partly filled catalogue and the caller gets no signal.
    ''' </summary>
    Public Shared Sub Construir()
        Try

            ' Clearing first lets Construir run again without leftover boxes. Each helper catches
            ' its own exceptions, so a failing box is left out while the rest still load. An
            ' exception in the two inline boxes, however, skips every box after it.
            _Cajas.Clear()

            ' cjl1 and cjl2 hold the two inline boxes only until they are stored in _Cajas.
            Dim cjl1 As Caja
            Dim cjl2 As Caja

            ' One variable is reused for every entry. Each New creates a separate object and Lista
            ' keeps a reference to the earlier one, so reassigning latipo does not change entries
            ' already added.
            Dim latipo As Caja.Sorpresa


            Dim Lista As New List(Of Caja.Sorpresa)


            '///////////////////////////////////////////////////////////////////////////////
            latipo = New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 10)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 1000000)
            Lista.Add(latipo)

            ' The description is hand-written and is not derived from Lista. Changing an amount
            ' above means editing this text as well, or the two will disagree.
            cjl1 = New Caja("LuckyBox 1", "Contiene 10 Joyas Divinas y 1.000.000 monedas de Oro.", 2, Lista)
            ' Keys are lowercased names, so lookups must lowercase too, and a later box whose name
            ' differs only in case replaces the earlier one.
            _Cajas(cjl1._Nombre.ToLower) = cjl1


            '///////////////////////////////////////////////////////////////////////////////
            Dim Lista2 As New List(Of Caja.Sorpresa)

            ' A new list is needed here because cjl1 holds Lista itself, and adding to Lista would
            ' also change LuckyBox 1.
            latipo = New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 20)
            Lista2.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Azul", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 10)
            Lista2.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Roja", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 10)
            Lista2.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Verde", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 10)
            Lista2.Add(latipo)

            latipo = New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 2000000)
            Lista2.Add(latipo)

            ' Rareza 3 here against 2 for LuckyBox 1. As with the first box, the description text
            ' is kept in step with Lista2 by hand.
            cjl2 = New Caja("LuckyBox 2", "Contiene 20 Joyas Divinas, 10 Joyas Azules, 10 Joyas Verdes, 10 Joyas Rojas y 2.000.000 monedas de Oro.", 3, Lista2)
            _Cajas(cjl2._Nombre.ToLower) = cjl2


            '///////////////////////////////////////////////////////////////////////////////
            Call SetearYAgregarCajaReal()

            ' The three treasure boxes differ only in name and gold (50000, 100000, 200000), and
            ' all get rareza 1 inside the helper.
            Call SetearYAgregarCajasDelTesoro("Caja del Tesoro I", 50000)
            Call SetearYAgregarCajasDelTesoro("Caja del Tesoro II", 100000)
            Call SetearYAgregarCajasDelTesoro("Caja del Tesoro III", 200000)

            ' Caja Feliz is the only box here mixing jewels, consumables and resources with an
            ' empty description.
            Call SetearYAgregarCajaFeliz()

            ' Trophies fall together with gold (20/50000, 13/40000, 8/30000), and all three get
            ' rareza 2 inside the helper.
            Call SetearYAgregarCajaMaestra("Caja Maestra I", 20, 50000)
            Call SetearYAgregarCajaMaestra("Caja Maestra II", 13, 40000)
            Call SetearYAgregarCajaMaestra("Caja Maestra III", 8, 30000)

            'PACK LIGA
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Bronce, 1)
            ' There are 36 calls: every league listed here at positions 1, 2 and 3. Names come
            ' from the enum member, so a league missing from this list gets no pack, and adding
            ' one only needs three more calls.
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Bronce, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Bronce, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Plata, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Plata, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Plata, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Oro, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Oro, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Oro, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Platino, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Platino, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Platino, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Diamante, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Diamante, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Diamante, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Maestro, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Maestro, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Maestro, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.GranMaestro, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.GranMaestro, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.GranMaestro, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Héroe, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Héroe, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Héroe, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Leyenda, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Leyenda, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Leyenda, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.SemiDios, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.SemiDios, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.SemiDios, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Dios, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Dios, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Dios, 3)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Inmortal, 1)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Inmortal, 2)
            Call SetearYAgregarPackLiga(Clanes.Liga.Tipo.Inmortal, 3)


            'carga de Subir Niveles
            Call SetearYAgregarCajaPackExp1()
            ' The six experience packs have distinct names, so their call order does not affect
            ' which keys end up in _Cajas.
            Call SetearYAgregarCajaPackExp2()
            Call SetearYAgregarCajaPackExp3()
            Call SetearYAgregarCajaPackExp4()
            Call SetearYAgregarCajaPackExp5()
            Call SetearYAgregarCajaPackExp6()


            ' Packs 3 to 6 are stored with purchases switched off, while packs 1 and 2 keep them
            ' on and get a payment link.
            Call SetearYAgregarCajaPack1()
            Call SetearYAgregarCajaPack2()
            Call SetearYAgregarCajaPack3()
            Call SetearYAgregarCajaPack4()
            Call SetearYAgregarCajaPack5()
            Call SetearYAgregarCajaPack6()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the fixed Caja Real box with rareza 1. Like every helper, an exception here skips
    ''' only this box.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaReal()
        Try

            Dim latipo As Caja.Sorpresa

            Dim Lista As New List(Of Caja.Sorpresa)

            Dim cjl As Caja

            ' Jewel entries use TipoItem.Joya and gold uses TipoItem.Consumibles, the same pairing
            ' used across the catalogue.
            latipo = New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 2)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Roja", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 5)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Verde", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 5)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Azul", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 5)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 300000)
            Lista.Add(latipo)


            ' The description lists the amounts in a different order from Lista. It is plain text,
            ' so nothing ties it to the entries.
            cjl = New Caja("Caja Real", "Contiene 2 Joyas Divinas, 5 Joyas Azules, 5 Joyas Verdes, 5 Joyas Rojas y 300.000 monedas de Oro.", 1, Lista)
            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a gold-only box with rareza 1, and the description shows the amount through
    ''' Tools.NumeroConPunto.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajasDelTesoro(ByVal _Nombre As String, ByVal _CantidadOro As Integer)
        ' The gold amount is an Integer parameter, so any value passed from Construir must fit
        ' Integer.
        Try
            'Cajas del tesoro I, II y III
            Dim latipo As Caja.Sorpresa
            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            latipo = New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, _CantidadOro)
            Lista.Add(latipo)

            ' Only the description uses the formatted number. The entry itself stores the raw
            ' _CantidadOro.
            cjl = New Caja(_Nombre, "Contiene " & Tools.NumeroConPunto(_CantidadOro) & " monedas de oro.", 1, Lista)
            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds Caja Feliz, a single fixed box with nine entries and rareza 1.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaFeliz()
        Try
            'CAJA FELIZ 
            Dim latipo As Caja.Sorpresa
            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            latipo = New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 1)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Joya Roja", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 2)
            Lista.Add(latipo)
            latipo = New Caja.Sorpresa("Joya Verde", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 2)
            Lista.Add(latipo)
            latipo = New Caja.Sorpresa("Joya Azul", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 2)
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 50000)
            Lista.Add(latipo)

            ' Entries are identified by their name strings exactly as written here, including
            ' spelling and accents, so a renamed item must be renamed in every list that uses it.
            latipo = New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 2)
            Lista.Add(latipo)
            latipo = New Caja.Sorpresa("Pocion Azul 3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 1000)
            Lista.Add(latipo)
            latipo = New Caja.Sorpresa("Pocion Roja 3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 1000)
            Lista.Add(latipo)
            latipo = New Caja.Sorpresa("Madera", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 2000)
            Lista.Add(latipo)

            ' An empty description still round-trips. PaqueteInfo writes "Caja Feliz@@1@..." and
            ' the packet constructor reads Lista(1) back as "".
            cjl = New Caja("Caja Feliz", "", 1, Lista)
            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds one league pack from the enum's numeric value. Construir calls it with _Posicion 1 to
    ''' 3 for every league.
    ''' </summary>
    Private Shared Sub SetearYAgregarPackLiga(ByVal _Liga As Clanes.Liga.Tipo, ByVal _Posicion As Byte)
        Try
            ' Set only after the item list is complete, from the league value alone. Position
            ' plays no part.
            Dim Rareza As Integer
            ' Assigned only inside the jewel branch below, so for leagues up to value 6 it stays 0
            ' and is never read.
            Dim RangoRunas As Integer

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            'Oro, Runa de Resurrección, Brebaje Veloz, Poción de vitalidad
            Dim CantidadOro As Integer = (400000 * _Liga) - ((_Posicion - 1) * 100000)
            ' Resurrection runes and Brebaje Veloz use the same formula: 6 per league value, minus
            ' 2 per position after the first. A league of value 1 at position 3 gives 6 - 4 = 2 of
            ' each.
            Dim CantidadRuna As Integer = (6 * _Liga) - (_Posicion - 1) * 2
            Dim CantidadBrebaje As Integer = (6 * _Liga) - (_Posicion - 1) * 2

            ' Gold comes from the line above: 400000 per league value, minus 100000 per position
            ' after the first. Value 1 gives 400000 at position 1 and 200000 at position 3.
            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, CantidadOro))
            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, CantidadRuna))
            Lista.Add(New Caja.Sorpresa("Brebaje Veloz", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, CantidadBrebaje))

            ' Only the potion tier depends on the league value (up to 4, up to 8, above 8), and
            ' the amount formula is the same in all three branches. Value 10 at position 2 gives
            ' "+3" with 100 - 3 = 97.
            If _Liga <= 4 Then
                ' A league of value 1 gives 10 potions at position 1 and 10 - 6 = 4 at position 3.
                Dim Cantidad As Integer = (10 * _Liga) - ((_Posicion - 1) * 3)
                Lista.Add(New Caja.Sorpresa("Poción de Vitalidad +1", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, Cantidad))
            ElseIf _Liga <= 8 Then
                ' Values 5 to 8 land here. Value 5 at position 1 gives 50 potions of the "+2"
                ' tier.
                Dim Cantidad As Integer = (10 * _Liga) - ((_Posicion - 1) * 3)
                Lista.Add(New Caja.Sorpresa("Poción de Vitalidad +2", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, Cantidad))
            Else
                ' Every value above 8 falls here, with no upper limit on the league value.
                Dim Cantidad As Integer = (10 * _Liga) - ((_Posicion - 1) * 3)
                Lista.Add(New Caja.Sorpresa("Poción de Vitalidad +3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, Cantidad))
            End If

            'joyas divinas y runas elementales
            Dim RangoJoyas As Integer = _Liga - 6

            ' Only league values above 6 add jewels. Value 7 gives 3 at position 1 and 3 - 2 = 1
            ' at position 3, so each position step removes one jewel.
            If RangoJoyas > 0 Then

                Dim CantidadJoyas As Integer = (3 * RangoJoyas) - (_Posicion - 1)

                Lista.Add(New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, CantidadJoyas))

                ' The rune range is checked only inside the jewel branch. It needs value above 9,
                ' which already implies jewels, so nesting it loses no case.
                RangoRunas = _Liga - 9

                If RangoRunas > 0 Then
                    ' Value 10 gives 3 runes at position 1 and 1 at position 3, by the same step
                    ' as jewels.
                    Dim CantidadRunas As Integer = (3 * RangoRunas) - (_Posicion - 1)
                    Lista.Add(New Caja.Sorpresa("Runa Elemental", Caja.Sorpresa.Tipo.TipoItem, TipoItem.ObjetoPrecioso, CantidadRunas))
                End If

            End If


            ' Only the Inmortal league adds the skin on top of the computed amounts.
            If _Liga = Clanes.Liga.Tipo.Inmortal Then
                ' The skin entry is added after the jewel and rune entries, so it is last in the
                ' Inmortal lists and in their packets.
                Lista.Add(New Caja.Sorpresa("Seal of Silence", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Skin, 1))
            End If

            ' Enum ToString gives the member name, so Bronce at position 1 makes "Pack Bronce 1"
            ' under the key "pack bronce 1".
            Dim _Nombre As String = "Pack " & _Liga.ToString & " " & _Posicion

            ' "/" is floating division, so odd sums are halved and cut down. Value 10 gives 11 / 2
            ' = 5.5, truncated to 5, and value 9 gives 5 as well.
            Rareza = Math.Truncate((_Liga + 1) / 2)

            ' League packs get an empty description and rareza 1 for league value 1, 2 for values
            ' 2 and 3, and so on.
            cjl = New Caja(_Nombre, "", Rareza, Lista)
            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds one Caja Maestra from a trophy count and a gold amount. Each call creates a fresh
    ''' list.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaMaestra(ByVal _Nombre As String, ByVal _Trofeos As Integer, ByVal _Oro As Integer)
        Try

            'CAJA MAESTRA
            Dim latipo As Caja.Sorpresa
            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            ' Trophy and experience entries use TipoItem.Nada, so their kind is carried by Tipo
            ' alone.
            latipo = New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, _Trofeos)
            ' Trophies are carried as an entry with Tipo.Trofeos, not as an item. In packets it is
            ' written with Tipo 1.
            Lista.Add(latipo)

            latipo = New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, _Oro)
            Lista.Add(latipo)

            ' All three Caja Maestra boxes share rareza 2 and differ only in trophies and gold.
            cjl = New Caja(_Nombre, "", 2, Lista)
            ' Name, trophies and gold are the only inputs, so boxes with the same name passed
            ' twice would overwrite each other.
            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each experience pack holds a single Experiencia entry, with price and payment link set on
    ''' the object after construction. PaqueteInfo writes neither, so a box rebuilt from its packet
    ''' loses them.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPackExp1()
        Try
            'packs de exp
            Dim Lista As New List(Of Caja.Sorpresa)
            ' Experience amounts are Integer, and the largest used here, 360000000, is below the
            ' Integer maximum of 2147483647. A bigger amount would no longer fit the field.
            Lista.Add(New Caja.Sorpresa("Experiencia", Caja.Sorpresa.Tipo.Experiencia, TipoItem.Nada, 1000000))
            Dim cjl As New Caja("Pack Exp I", "", 1, Lista)
            ' The description passed to the constructor is "" and is replaced here after
            ' construction.
            cjl._Descripcion = "Sumamente eficaz para adelantar algunos niveles!."
            ' The level example is fixed text and is not computed from the experience amount, so
            ' changing the amount means updating this sentence.
            cjl._Descripcion += "Por ejemplo: al consumir este pack y estando en nivel 1, se garantiza avanzar instantáneamente al nivel 20."
            ' _Precio is a Single and defaults to 0. Boxes that never set it, such as the gift
            ' boxes, stay at 0.
            cjl._Precio = 25
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_EXP_I"
            _Cajas(cjl._Nombre.ToLower) = cjl
        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub SetearYAgregarCajaPackExp2()
        Try
            Dim Lista As New List(Of Caja.Sorpresa)
            Lista.Add(New Caja.Sorpresa("Experiencia", Caja.Sorpresa.Tipo.Experiencia, TipoItem.Nada, 4200000))
            Dim cjl As New Caja("Pack Exp II", "", 2, Lista)
            cjl._Descripcion = "Sumamente eficaz para adelantar algunos niveles!."
            cjl._Descripcion += "Por ejemplo: al consumir este pack y estando en nivel 20, se garantiza avanzar instantáneamente al nivel 30."
            cjl._Precio = 50
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_EXP_II"
            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same shape with 17000000 experience, rareza 3 and price 100.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPackExp3()
        Try
            Dim Lista As New List(Of Caja.Sorpresa)
            Lista.Add(New Caja.Sorpresa("Experiencia", Caja.Sorpresa.Tipo.Experiencia, TipoItem.Nada, 17000000))
            Dim cjl As New Caja("Pack Exp III", "", 3, Lista)
            cjl._Descripcion = "Sumamente eficaz para adelantar algunos niveles!."
            cjl._Descripcion += "Por ejemplo: al consumir este pack y estando en nivel 30, se garantiza avanzar instantáneamente al nivel 38."
            cjl._Precio = 100
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_EXP_III"
            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same shape with 46000000 experience, rareza 4 and price 200.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPackExp4()
        Try
            Dim Lista As New List(Of Caja.Sorpresa)
            Lista.Add(New Caja.Sorpresa("Experiencia", Caja.Sorpresa.Tipo.Experiencia, TipoItem.Nada, 46000000))
            Dim cjl As New Caja("Pack Exp IV", "", 4, Lista)
            cjl._Descripcion = "Sumamente eficaz para adelantar algunos niveles!."
            cjl._Descripcion += "Por ejemplo: al consumir este pack y estando en nivel 40, se garantiza avanzar instantáneamente al nivel 45."
            cjl._Precio = 200
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_EXP_IV"
            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same shape with 140000000 experience, rareza 5 and price 350.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPackExp5()
        Try
            Dim Lista As New List(Of Caja.Sorpresa)
            Lista.Add(New Caja.Sorpresa("Experiencia", Caja.Sorpresa.Tipo.Experiencia, TipoItem.Nada, 140000000))
            Dim cjl As New Caja("Pack Exp V", "", 5, Lista)
            cjl._Descripcion = "Sumamente eficaz para adelantar algunos niveles!."
            cjl._Descripcion += "Por ejemplo: al consumir este pack y estando en nivel 50, se garantiza avanzar instantáneamente al nivel 53."
            cjl._Precio = 350
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_EXP_V"
            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same shape with 360000000 experience, rareza 6 and price 500, the largest amount in the
    ''' catalogue.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPackExp6()
        Try
            Dim Lista As New List(Of Caja.Sorpresa)
            Lista.Add(New Caja.Sorpresa("Experiencia", Caja.Sorpresa.Tipo.Experiencia, TipoItem.Nada, 360000000))
            Dim cjl As New Caja("Pack Exp VI", "", 6, Lista)
            cjl._Descripcion = "Sumamente eficaz para adelantar algunos niveles!."
            cjl._Descripcion += "Por ejemplo: al consumir este pack y estando en nivel 58, se garantiza avanzar instantáneamente al nivel 60."
            cjl._Precio = 500
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_EXP_VI"
            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the first combo pack, mixing gold, runes, potions, resources and trophies, with a
    ''' price and a payment link.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPack1()
        Try

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 1000000))

            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 5))

            Lista.Add(New Caja.Sorpresa("Pocion Azul 3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 4000))
            Lista.Add(New Caja.Sorpresa("Pocion Roja 3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 4000))

            Lista.Add(New Caja.Sorpresa("Madera", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 2000))
            Lista.Add(New Caja.Sorpresa("Piedra", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 2000))
            ' Gold appears twice. This entry is a Recursos item and the one above is Consumibles,
            ' and the list keeps both because they differ only in TipoItem.
            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 2000))
            Lista.Add(New Caja.Sorpresa("Diamante", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 2000))

            ' Trophy amounts grow across the combo and skin packs: 500, 1000, 2000, 4000, 7000,
            ' 10000.
            Lista.Add(New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, 500))

            ' Rareza 1 and price 50, the lowest of the priced combo packs.
            cjl = New Caja("Pack Combo I", "", 1, Lista)
            cjl._Precio = 50
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_COMBO_I"

            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Against Combo I, most amounts are doubled (runes 5 to 10, potions 4000 to 8000, resources
    ''' 2000 to 4000, trophies 500 to 1000) and a skin is added. Gold goes from 1000000 to 2200000
    ''' instead.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPack2()
        Try

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 2200000))
            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 10))
            Lista.Add(New Caja.Sorpresa("Pocion Azul 3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 8000))
            Lista.Add(New Caja.Sorpresa("Pocion Roja 3", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 8000))
            Lista.Add(New Caja.Sorpresa("Madera", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 4000))
            Lista.Add(New Caja.Sorpresa("Piedra", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 4000))
            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 4000))
            Lista.Add(New Caja.Sorpresa("Diamante", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 4000))


            Lista.Add(New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, 1000))
            ' The skin entry has quantity 1 in every box that includes it.
            Lista.Add(New Caja.Sorpresa("Seal of Silence", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Skin, 1))

            cjl = New Caja("Pack Combo II", "", 2, Lista)
            cjl._Precio = 100
            cjl._LinkMercadoPago = "https://www.mercadopago.com.ar/checkout/v1/redirect?pref_id=PREF_ID_PACK_COMBO_II"

            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Drops the potions from Combo II, adds 10 divine jewels and doubles resources again to 8000
    ''' each.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPack3()
        Try

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 5000000))
            Lista.Add(New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 10))
            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 20))
            Lista.Add(New Caja.Sorpresa("Madera", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 8000))
            Lista.Add(New Caja.Sorpresa("Piedra", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 8000))
            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 8000))
            Lista.Add(New Caja.Sorpresa("Diamante", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Recursos, 8000))

            Lista.Add(New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, 2000))
            Lista.Add(New Caja.Sorpresa("Seal of Silence", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Skin, 1))

            cjl = New Caja("Pack HiSkin", "", 3, Lista)
            cjl._Precio = 200
            ' Purchase is switched off for this pack and no payment link is set, so
            ' _LinkMercadoPago stays "".
            cjl._ComprasHabilitadas = False

            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' From this pack on, the resource entries are gone and elemental runes
    ''' (TipoItem.ObjetoPrecioso) appear, with quantity 2, 4 and 8 in packs 4, 5 and 6.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPack4()
        Try

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 12000000))
            Lista.Add(New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 25))
            Lista.Add(New Caja.Sorpresa("Runa Elemental", Caja.Sorpresa.Tipo.TipoItem, TipoItem.ObjetoPrecioso, 2))
            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 40))
            Lista.Add(New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, 4000))
            Lista.Add(New Caja.Sorpresa("Seal of Silence", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Skin, 1))

            cjl = New Caja("Pack BeastSkin", "", 4, Lista)
            cjl._Precio = 400
            ' Set after construction like the price. It is not written by PaqueteInfo, so a
            ' rebuilt box reads True again.
            cjl._ComprasHabilitadas = False

            _Cajas(cjl._Nombre.ToLower) = cjl

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pack JiggySkin, rareza 5 and price 700, with purchases off like packs 3 and 4.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPack5()
        Try

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 25000000))
            Lista.Add(New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 50))
            Lista.Add(New Caja.Sorpresa("Runa Elemental", Caja.Sorpresa.Tipo.TipoItem, TipoItem.ObjetoPrecioso, 4))
            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 70))
            Lista.Add(New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, 7000))
            Lista.Add(New Caja.Sorpresa("Seal of Silence", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Skin, 1))

            cjl = New Caja("Pack JiggySkin", "", 5, Lista)
            cjl._Precio = 700
            cjl._ComprasHabilitadas = False

            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pack RealSkin, the largest pack, with rareza 6, price 1000 and purchases off.
    ''' </summary>
    Private Shared Sub SetearYAgregarCajaPack6()
        Try

            Dim cjl As Caja
            Dim Lista As New List(Of Caja.Sorpresa)

            Lista.Add(New Caja.Sorpresa("Oro", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 50000000))
            Lista.Add(New Caja.Sorpresa("Joya Divina", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Joya, 100))
            Lista.Add(New Caja.Sorpresa("Runa Elemental", Caja.Sorpresa.Tipo.TipoItem, TipoItem.ObjetoPrecioso, 8))
            Lista.Add(New Caja.Sorpresa("Runa de Resurreccion", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Consumibles, 100))
            Lista.Add(New Caja.Sorpresa("Trofeos", Caja.Sorpresa.Tipo.Trofeos, TipoItem.Nada, 10000))
            Lista.Add(New Caja.Sorpresa("Seal of Silence", Caja.Sorpresa.Tipo.TipoItem, TipoItem.Skin, 1))


            cjl = New Caja("Pack RealSkin", "", 6, Lista)
            cjl._Precio = 1000
            cjl._ComprasHabilitadas = False

            _Cajas(cjl._Nombre.ToLower) = cjl


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' DataContract comes from the imported System.Runtime.Serialization. The Sorpresas module
    ''' exchanges boxes as text through PaqueteInfo and the string constructor, which carry only
    ''' name, description, rareza and entries.
    ''' </summary>
    <DataContract()> _
     Public Class Caja

        ''' <summary>
        ''' Used both as display name and, lowercased, as the key in _Cajas.
        ''' </summary>
        Public _Nombre As String = ""
        Public _Descripcion As String = ""
        Public _Rareza As Integer = 0
        ''' <summary>
        ''' Starts as an empty list. The list constructor swaps in the caller's list, and the packet
        ''' constructor clears this one and fills it.
        ''' </summary>
        Public _Sorpresas As New List(Of Sorpresa)

        ''' <summary>
        ''' Only the packet constructor sets this. Boxes built from a list keep False.
        ''' </summary>
        Public _SeteoOK As Boolean = False


        ''' <summary>
        ''' Price, payment link and the purchase flag are set only by code that changes the object
        ''' after construction.
        ''' </summary>
        Public _Precio As Single = 0
        Public _LinkMercadoPago As String = ""
        ''' <summary>
        ''' Defaults to True, so every box stays purchasable unless code switches this off.
        ''' </summary>
        Public _ComprasHabilitadas As Boolean = True

        ''' <summary>
        ''' Stores the arguments as given with no checks. A Nothing name makes the helper's ToLower
        ''' call throw, and that helper's catch then leaves the box out of _Cajas.
        ''' </summary>
        Public Sub New(ByVal Nombre As String, ByVal Descripcion As String, ByVal Rareza As Integer, ByVal Sorpresas As List(Of Sorpresa))
            Try

                _Nombre = Nombre
                _Descripcion = Descripcion
                _Rareza = Rareza
                ' Keeps the caller's list itself, not a copy, so each box needs its own list and
                ' later changes to that list change the box.
                _Sorpresas = Sorpresas

            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Rebuilds a box from PaqueteInfo text. Price, payment link and _ComprasHabilitadas are
        ''' not in the packet, so a rebuilt box always has 0, "" and True.
        ''' </summary>
        Public Sub New(ByVal _Paquete As String)
            ' Any failure lands in the empty catch, so the caller learns of it only through
            ' _SeteoOK.
            Try

                ' Packet layout is Nombre@Descripcion@Rareza@entries. A name or description
                ' containing "@" shifts every later field, and entry names must also avoid "_" and
                ' "/".
                Dim Lista As String() = _Paquete.Split("@")

                ' The entry list is read from Lista(3) and rareza from Lista(2), so a packet with
                ' two or three fields throws into the catch and leaves _SeteoOK False.
                If Lista.Length >= 2 Then

                    ' Trim removes surrounding spaces, so a name or description with leading or
                    ' trailing spaces comes back shorter than it went out.
                    _Nombre = Lista(0).Trim
                    _Descripcion = Lista(1).Trim
                    ' The text is converted implicitly to Integer. A non-numeric rareza throws,
                    ' after name and description are already set.
                    _Rareza = Lista(2).Trim
                    _Sorpresas.Clear()
                    ' PaqueteInfo ends the packet with "_", so the split always yields a final
                    ' empty segment next to the real entries.
                    For Each itemCaja As String In Lista(3).Trim.Split("_")
                        Dim MiSorpresa As New Sorpresa(itemCaja)
                        ' Entries that fail to parse are dropped without a trace. A packet with
                        ' some bad entries still gives a box with _SeteoOK True and fewer entries.
                        If MiSorpresa._SeteoOK Then _Sorpresas.Add(MiSorpresa)
                    Next
                    ' _SeteoOK is reached only after name, description, rareza and the entry list
                    ' are all read. On any exception the fields already assigned keep their values
                    ' and _SeteoOK stays False, so callers must check it before using the box.
                    _SeteoOK = True
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Returns "" if building the text fails. Only name, description, rareza and entries are
        ''' written.
        ''' </summary>
        Public Function PaqueteInfo() As String
            ' Starts as "" so a failure anywhere in the Try returns "" and never half-built text.
            Dim Resultado As String = ""
            Try
                Dim Texto As String = _Nombre
                Texto += "@" & _Descripcion
                Texto += "@" & _Rareza
                Texto += "@"
                For Each Sorpresa As Sorpresa In _Sorpresas
                    ' Every entry, the last one included, is followed by "_", so the packet ends
                    ' in "_". The parser drops the empty segment this leaves because an empty
                    ' Sorpresa packet never sets _SeteoOK.
                    Texto += Sorpresa.Paquete & "_"
                Next
                ' Assigned only after the loop finishes, so Resultado is either the whole text or
                ' "".
                Resultado = Texto
            Catch ex As Exception

            End Try

            Return Resultado
        End Function

        ''' <summary>
        ''' One box entry: a named item with a kind, an item category and a quantity. It is turned
        ''' into "/"-separated text by Paquete and rebuilt by the string constructor.
        ''' </summary>
        Public Class Sorpresa

            Public _Nombre As String = ""
            Public _Tipo As Tipo = Tipo.TipoItem
            Public _TipoItem As TipoItem = TipoItem.Nada
            ''' <summary>
            ''' Integer, so quantities above 2147483647 cannot be stored.
            ''' </summary>
            Public _Cantidad As Integer = 0

            ''' <summary>
            ''' The value constructor sets this on success, and the packet constructor only after
            ''' all four parts convert. Caja drops entries where it is False.
            ''' </summary>
            Public _SeteoOK As Boolean = False

            ''' <summary>
            ''' Written into packets as 0, 1 and 2 in declaration order, which is why member order
            ''' matters for stored text.
            ''' </summary>
            Public Enum Tipo
                TipoItem
                Trofeos
                Experiencia
            End Enum

#Region "Constructores"

            ''' <summary>
            ''' Plain assignments, so _SeteoOK is always True afterwards. Values such as negative
            ''' quantities are accepted as given.
            ''' </summary>
            Public Sub New(ByVal Nombre As String, ByVal Tip As Tipo, ByVal TipI As TipoItem, ByVal Cant As Integer)
                Try

                    _Nombre = Nombre
                    _Tipo = Tip
                    _TipoItem = TipI
                    _Cantidad = Cant
                    _SeteoOK = True

                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Reads Nombre/Tipo/TipoItem/Cantidad, converting the last three from text. A
            ''' non-numeric part or fewer than four parts ends in the catch with _SeteoOK False. An
            ''' empty string splits into one part and is skipped without setting anything.
            ''' </summary>
            Public Sub New(ByVal _Paquete As String)
                Try

                    ' "/" is the only separator, so a "/" inside a name shifts every later part
                    ' and breaks the numeric conversions.
                    Dim Lista As String() = _Paquete.Split("/")
                    If Lista.Length >= 2 Then

                        _Nombre = Lista(0).Trim
                        ' Text is converted implicitly to the enum, so "1" reads back as Trofeos.
                        ' A non-numeric value throws into the catch.
                        _Tipo = Lista(1).Trim
                        _TipoItem = Lista(2).Trim
                        ' Assigned last before _SeteoOK, so a quantity that is not an Integer
                        ' leaves name and kinds set but the entry rejected.
                        _Cantidad = Lista(3).Trim
                        _SeteoOK = True

                    End If

                Catch ex As Exception

                End Try
            End Sub

#End Region

            ''' <summary>
            ''' Returns "" only if building the text throws, in which case Caja.PaqueteInfo still
            ''' appends the "_" after it.
            ''' </summary>
            Public Function Paquete() As String
                Dim Resultado As String = ""
                Try
                    Resultado = _Nombre
                    ' Enums are concatenated as their numeric values, so an entry reads
                    ' Nombre/Tipo/TipoItem/Cantidad and a trophy entry starts "Trofeos/1/".
                    ' Renaming enum members leaves stored packets readable, but reordering or
                    ' inserting members changes what they read back as.
                    Resultado += "/" & _Tipo
                    Resultado += "/" & _TipoItem
                    Resultado += "/" & _Cantidad
                Catch ex As Exception

                End Try

                ' Trofeos 500 becomes "Trofeos/1/" followed by TipoItem.Nada's numeric value and
                ' "/500".
                Return Resultado
            End Function

        End Class

    End Class

End Class
