Imports ClasesWeb.ISC

Partial Public Class Mision

    ''' <summary>
    ''' Selects which counter MisionCompleta checks. A value with no branch there, such as Nada or
    ''' LeccionBichosEnMapas, always reports incomplete.
    ''' </summary>
    Public Enum CasoMision
        ''' <summary>
        ''' Members carry explicit numbers, so adding a member elsewhere in the list never renumbers
        ''' these. Nada is 0, which is the value any CasoMision field or variable holds before it is
        ''' assigned.
        ''' </summary>
        Nada = 0
        MatarCreeps = 1
        MatarMiniBosses = 2
        ''' <summary>
        ''' No mission built in Construir uses DescubrirLugar. The catalogue uses only MatarCreeps,
        ''' MatarMiniBosses, CraftearTinte, FusionarJoya, FusionarElemento and MooMooGanados.
        ''' </summary>
        DescubrirLugar = 3
        MooMooGanados = 4
        FusionarJoya = 5
        FusionarElemento = 6
        ''' <summary>
        ''' The map-lesson mission 1.05 is built with MatarCreeps rather than this case, so no
        ''' catalogue entry carries LeccionBichosEnMapas.
        ''' </summary>
        LeccionBichosEnMapas = 7
        ''' <summary>
        ''' Used by exactly one catalogue entry, mission 5.1.
        ''' </summary>
        CraftearTinte = 8
    End Enum

    ''' <summary>
    ''' Shared catalogue keyed by mission id as a Single. Keys are compared exactly, so an id built
    ''' by arithmetic may not match a stored 1.05. Construir empties the dictionary first, so
    ''' anything reading it during a rebuild sees only the missions added so far.
    ''' </summary>
    Public Shared _Misiones As New Dictionary(Of Single, Mision)

    ''' <summary>
    ''' Rebuilds the whole catalogue. Every exp and gold prize is a base value times the matching
    ''' multiplier. The Single product is converted to the Integer prize field on assignment,
    ''' rounding to the nearest whole number with halves going to even. For example, 2680 × 1.5 =
    ''' 4020 exp for mission 1. Copies taken earlier with ObtenerInstancia keep their old prize
    ''' values.
    ''' </summary>
    Public Shared Sub Construir(ByVal _MultiplicadorOro As Single, ByVal _MultiplicadorExp As Single)
        ' Any exception ends the build silently, and only the missions added before it remain.
        Try
            ' Clear empties the same dictionary instance rather than replacing it, so code holding
            ' a reference to _Misiones sees the rebuilt contents. Nothing restores the old entries
            ' if a later line in the Try fails.
            _Misiones.Clear()

            ' Declared as Single to match the dictionary key type. Each Double literal assigned
            ' below, such as 1.05, is narrowed to the nearest Single on assignment.
            Dim _IdMision As Single

            ' Each block reassigns this id and then indexes the dictionary with it, so every line
            ' in the block writes to the mission just created. Reusing an id replaces the earlier
            ' mission.
            _IdMision = 1.0
            ' The constructor sets only the case; each goal and prize below is assigned field by
            ' field.
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            ' Kept equal to the dictionary key so a copied instance still carries its catalogue
            ' id.
            _Misiones(_IdMision)._Id = _IdMision
            ' Short display title. The long text follows in _Descripcion.
            _Misiones(_IdMision)._Nombre = "Bienvenido!"
            ' The text embeds its own markup: <br/> breaks, the literal <usuario> placeholder, and
            ' a <18CE34> prefix in front of every word of the objective line. The numbers written
            ' there are text only, separate from the goal values set below.
            _Misiones(_IdMision)._Descripcion = "¡Hola <usuario>, muy bienvenido a nuestra aldea!<br/>" & _
            "En buena hora has llegado, me contaron que hay unas molestas arañitas merodeando en las afueras de nuestro pueblo. Por favor, ayúdame a luchar contra ellas.<br/>" & _
            "Te daré una grandiosa recompensa al regreso, ten mucho cuidado!<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Arañitas."

            ' Target kills per creep id. MisionCompleta and SumarCreep read only this dictionary,
            ' never the objective text, so both must be changed together.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Arañita) = 20

            ' Two values, with the lower bound first; every mission here uses 100 as the upper
            ' value.
            _Misiones(_IdMision)._NivelesPermitidos = {1, 100}.ToList
            ' Both operands are Single, so the product is computed in Single and only then
            ' narrowed to the Integer field.
            _Misiones(_IdMision)._PremioExp = 2680.0F * _MultiplicadorExp
            ' With a gold multiplier of 1.5, 1400 × 1.5 gives 2100 gold. A multiplier of 0 zeroes
            ' every gold prize, and a negative one gives negative prizes, since nothing here
            ' checks the sign.
            _Misiones(_IdMision)._PremioOro = 1400.0F * _MultiplicadorOro
            ' Prize dictionaries map id to quantity. Assigning the same id again replaces the
            ' quantity rather than adding to it.
            _Misiones(_IdMision)._PremioItem(IdItem.Manopla_de_cuero) = 3
            ' Mission 1 pays out three distinct items, three of each.
            _Misiones(_IdMision)._PremioItem(IdItem.Sandalias_de_cuero) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Casco_de_cuero) = 3

            ' As a number, 1.05 sits between missions 1.0 and 1.1.
            _IdMision = 1.05
            ' Same case as mission 1. Only the kill count, 10 instead of 20, and the prizes
            ' differ.
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Lección I"
            _Misiones(_IdMision)._Descripcion = "Hola querido <usuario><br/>" & _
            "Esta misión te será muy útil para aprender a ubicar los tipos de criaturas que hay en cada mapa.<br/>" & _
            "Primero, presiona el ícono del Mundo que está bien abajo a la izquierda de la pantalla. Se te abrirá una ventana donde podrás ver todos los mapas.<br/>" & _
            "Ahora bien, podrás ver los tipos de criaturas contenidos de 2 maneras:<br/>" & _
            "1) Haciendo click sobre el mapa (te aparecerá la info en el chat).<br/>" & _
            "2) Manteniendo apretada la tecla Alt y posicionando el mouse encima de algún mapa.<br/>" & _
            "Inténtalo y completa esta misión matando unas molestas Arañitas que merodean por estas zonas.<br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>10 <18CE34>Arañitas."

            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Arañita) = 10

            ' Same level range as mission 1, so both are open from level 1.
            _Misiones(_IdMision)._NivelesPermitidos = {1, 100}.ToList
            _Misiones(_IdMision)._PremioExp = 1000.0F * _MultiplicadorExp
            ' Exp and gold share the base of 1000, so the two prizes differ only by their
            ' multipliers.
            _Misiones(_IdMision)._PremioOro = 1000.0F * _MultiplicadorOro
            ' Unlike mission 1, the reward here is a consumable rather than equipment.
            _Misiones(_IdMision)._PremioConsumible(IdConsumible.Cofre_Bronce) = 1

            _IdMision = 1.1
            ' MiniBoss missions leave _CreepsIdCantidad empty; completion depends only on
            ' _MiniBossesMatados.
            _Misiones(_IdMision) = New Mision(CasoMision.MatarMiniBosses)
            _Misiones(_IdMision)._Id = _IdMision
            ' The title repeats the _Mapa value set below, but the two are separate fields, and
            ' changing one leaves the other as it was.
            _Misiones(_IdMision)._Nombre = "Caverna Clayton"
            _Misiones(_IdMision)._Descripcion = "Hey, querido amigo!<br/>" & _
            "Veo que nuestra aldea te ha asentado de maravilla.<br/>" & _
            "Aquí en Hill Valley, si haces unos pasos más arriba, verás una entrada a una misteriosa y desafiante caverna.<br/>" & _
            "Solamente pueden acceder principiantes de hasta nivel 20, así que es una buenísima opción para que vayas y aproveches a conseguir experiencia y monedas de oro." & _
            "Pero ten mucho cuidado, habitan poderosos MiniBosses!<br/>" &
            "Objetivo: <18CE34>Mata <18CE34>a <18CE34>3 <18CE34>MiniBosses <18CE34>en <18CE34>Caverna <18CE34>Clayton."

            ' Complete once _MiniBossesMatados reaches 3. The map is stored as plain text, in the
            ' same wording as the description.
            _Misiones(_IdMision)._MiniBossesPorMatar = 3
            _Misiones(_IdMision)._Mapa = "Caverna Clayton"
            _Misiones(_IdMision)._NivelesPermitidos = {5, 100}.ToList
            ' At an exp multiplier of 1.5, 11000 × 1.5 = 16500. This mission has no item, spell or
            ' consumable prizes.
            _Misiones(_IdMision)._PremioExp = 11000.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 6000.0F * _MultiplicadorOro

            ' Whole ids resume here. Mission 2 is built after 1.1, so a throw inside the 1.1 block
            ' would leave mission 2 and every later one out of the catalogue.
            _IdMision = 2.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Colmenas"
            _Misiones(_IdMision)._Descripcion = "Hey, <usuario>! Nuestros vecinos dicen que fuera de la ciudad un grupo de abejas están provocando severas molestias.<br/>" & _
            "Dicen haberlas visto al norte de nuestro pueblo. Por favor, encuéntralas y elimina todas las que puedas.<br/>" & _
            "Prometo recompensártelo.<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Abejas."

            ' A single creep type, with the same 20 that the objective text states.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Abeja) = 20

            ' Lower bound 2 is below mission 1.1's bound of 5, so level bounds do not rise with
            ' the id.
            _Misiones(_IdMision)._NivelesPermitidos = {2, 100}.ToList
            _Misiones(_IdMision)._PremioExp = 3840.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 1600.0F * _MultiplicadorOro

            _Misiones(_IdMision)._PremioItem(IdItem.Guantes_de_cuero) = 3
            ' Spell prizes follow the same id-to-quantity form as items.
            _Misiones(_IdMision)._PremioHechizo(IdHechizo.Flecha_magica) = 1

            _IdMision = 3.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Aventurero"
            _Misiones(_IdMision)._Descripcion = "Tanto tiempo sin verte <usuario>, qué cuentas?<br/>" & _
            "Ayer estuve realizando unas aventuras fuera del pueblo y no me creerás de las criaturas que tuve que escapar para poder regresar a salvo.<br/>" & _
            "Nunca había visto tantos murciélagos y serpientes.<br/>" & _
            "Necesito que vayas y te encargues de darles su merecido <usuario>, date prisa!<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>10 <18CE34>Murciélagos <18CE34>y <18CE34>10 <18CE34>Serpientes."

            ' With two targets, MisionCompleta needs each count reached separately; extra kills of
            ' one type never cover the other.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Murcielago) = 10
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Serpiente) = 10

            _Misiones(_IdMision)._NivelesPermitidos = {3, 100}.ToList
            ' Worked rounding case: with an exp multiplier of 0.25, 3930 × 0.25 = 982.5. That
            ' converts to 982, because the half goes to the even neighbour.
            _Misiones(_IdMision)._PremioExp = 3930.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 1600.0F * _MultiplicadorOro
            ' Every item prize in missions 1 through 5 has a quantity of 3. The later item prizes,
            ' in 9.1, 13.1 and 14, use 1.
            _Misiones(_IdMision)._PremioItem(IdItem.Casco_de_acero) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Guardapiernas_de_cuero) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Botas_de_cuero) = 3

            _IdMision = 4.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Busca madera"
            _Misiones(_IdMision)._Descripcion = "Buen día <usuario>, que alegría verte!<br/>" & _
            "Sabes que la madera es indispensable en nuestra vecindad, nuestros carpinteros cada vez necesitan más y nos estamos quedando sin ella.<br/>" & _
            "Afuera he visto unos árboles vivientes que nos proveerán mucha cantidad de madera si logramos matar algunos.<br/>" & _
            "Ten cuidado, cuentan con hechizos muy potentes.<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Árboles."

            ' Trees are the only target, 20 of them.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Arbol) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {4, 100}.ToList
            ' 5760 is 1.5 times mission 2's base of 3840. Both are scaled by the same multiplier,
            ' so the ratio holds at any setting.
            _Misiones(_IdMision)._PremioExp = 5760.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 2400.0F * _MultiplicadorOro
            _Misiones(_IdMision)._PremioItem(IdItem.Arco_de_madera) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Garrote) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Sandalias_de_madera) = 3

            _IdMision = 5.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Ganado en peligro"
            _Misiones(_IdMision)._Descripcion = "Oh querido <usuario>, que bendición tenerte por acá.<br/>" & _
             "Unos lobos están matando nuestro ganado y no podemos permitirlo, nuestra gente se alimenta precisamente de este.<br/>" & _
             "Ayúdame a ahuyentarlos bien lejos de aquí, te prometo que te daré una valiosísima recompensa.<br/><br/>" & _
             "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Lobos."

            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Lobo) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {7, 100}.ToList
            ' Exp jumps to 34560, six times mission 4's 5760. Gold, at 8000, is only a little over
            ' three times mission 4's 2400.
            _Misiones(_IdMision)._PremioExp = 34560.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 8000.0F * _MultiplicadorOro
            _Misiones(_IdMision)._PremioItem(IdItem.Botas_de_hierro) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Manopla_de_hierro) = 3
            _Misiones(_IdMision)._PremioItem(IdItem.Arco_de_hierro) = 3

            ' The gap between 5.0 and 6.0 leaves room for this fractional id. The same pattern
            ' gives 1.05, 1.1, 9.1 and 13.1.
            _IdMision = 5.1
            ' Completes when _CraftTinteRealizados reaches _CraftTinte; no creep targets are set.
            _Misiones(_IdMision) = New Mision(CasoMision.CraftearTinte)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Tinturas"
            ' Unlike the other objectives, this one is built with Tools.CadenaConColor. It passes
            ' the whole sentence and the colour code 18CE34 separately instead of prefixing each
            ' word.
            _Misiones(_IdMision)._Descripcion = "Hola <usuario>!<br/>" & _
            "Esta misión te será muy divertida y útil a la vez.<br/>" & _
            "Veo que ya has logrado equiparte algunos objetos, pero has intentado cambiarle los colores?<br/>" & _
            "Es muy fácil, simplemente tiene que recolectar Colorantes y un mágico Aceite Vegetal, e ir con ellos" & _
            "al Artesano. Él se encargará de combinarlos para convertirlos en un estupendo Tinte, el cual podrás usar para teñir los objetos.<br/>" & _
            "Para hacerlo, deberás arrastrar el Tinte a cualquier Item o Skin y estos cambiarán su color.<br/>" & _
            "Sin más que decirte, inténtalo querido <usuario>!<br/><br/>" & _
            "Objetivo: " & Tools.CadenaConColor("Cratea un Tinte de cualquier color.", "18CE34")

            ' Open from level 8, one above mission 5's bound of 7.
            _Misiones(_IdMision)._NivelesPermitidos = {8, 100}.ToList
            ' Same as the field default of 1; raising it raises the number of crafts required.
            _Misiones(_IdMision)._CraftTinte = 1
            ' This crafting mission's exp base of 40000 is larger than mission 5's kill reward of
            ' 34560.
            _Misiones(_IdMision)._PremioExp = 40000.0F * _MultiplicadorExp
            ' 18000 gold at multiplier 1, which becomes 27000 at 1.5.
            _Misiones(_IdMision)._PremioOro = 18000.0F * _MultiplicadorOro

            _IdMision = 6.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "La Batalla"
            _Misiones(_IdMision)._Descripcion = "Que gusto verte fiel guerrero!<br/>" & _
            "Estamos en plena batalla con unos ogros que no quieren darse por vencidos.<br/>" & _
            "Todos los días están enviando más y más refuerzos, y así quedarse con nuestra aldea.<br/>" & _
            "Sin dudas no podemos permitirlo, ayúdanos a liquidarlos!<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Ogros."

            ' Single target of 20 ogres.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Ogro) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {11, 100}.ToList
            ' 80640 is exactly half of mission 7's base of 161280, so mission 7 always pays twice
            ' mission 6's exp.
            _Misiones(_IdMision)._PremioExp = 80640.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 14000.0F * _MultiplicadorOro

            _IdMision = 7.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Esqueletos Guerreros!"
            _Misiones(_IdMision)._Descripcion = "Las batallas no cesan querido <usuario>.<br/>" & _
            "Ahora unos esqueletos guerreros, que salen de vaya uno a saber dónde, están asechándonos.<br/>" & _
            "Démosle su merecido forastero!<br/>" & _
            "Te daré una bellísima recompensa.<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Esqueletos <18CE34>Guerreros."

            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Esqueleto_Guerrero) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {13, 100}.ToList
            _Misiones(_IdMision)._PremioExp = 161280.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 24000.0F * _MultiplicadorOro

            _IdMision = 8.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Coraje"
            _Misiones(_IdMision)._Descripcion = "Hola <usuario>. Que bueno saber nuevamente de ti.<br/>" & _
           "No me creerás lo que tengo para contarte. Nuestros espías han descubierto una zona plagada de tenebrosos fantasmas allá por el Este de nuestra ciudad.<br/>" & _
           "Dicen que se aliarán a la horda de los esqueletos y así invadir nuestra aldea. Por favor, ve y demuéstrales quiénes somos <usuario>.<br/>" & _
           "Al regreso te compensaré con preciosos objetos.<br/><br/>" & _
           "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Fantasmas."

            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Fantasma) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {16, 100}.ToList
            _Misiones(_IdMision)._PremioExp = 237120.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 26000.0F * _MultiplicadorOro
            ' Apart from mission 2, this is the only mission whose prizes include a spell.
            _Misiones(_IdMision)._PremioHechizo(IdHechizo.Gohst_Walk) = 1

            _IdMision = 9.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Por ellos!"
            _Misiones(_IdMision)._Descripcion = "Hey <usuario>, que alegría verte!<br/>" & _
            "Me contaron que hay unas escalofriantes criaturas planeando un ataque a nuestra aldea.<br/>" & _
            "Según vecinos que lograron evadirlos, cuentan con potentes hechizos y conjuros.<br/>" &
            "<usuario>, tenemos que derrotarlos!<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>12 <18CE34>Espectros <18CE34>y <18CE34>12 <18CE34>Fenixs."

            ' Same two-target form as mission 3, with 12 Espectros and 12 Fenixs.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Espectro) = 12
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Fenix) = 12

            _Misiones(_IdMision)._NivelesPermitidos = {19, 100}.ToList
            ' 1301760 × 1.5 = 1952640 exp. That base is over eight times mission 10's 153600,
            ' although mission 10 opens at level 21 and this one at 19.
            _Misiones(_IdMision)._PremioExp = 1301760.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 72000.0F * _MultiplicadorOro

            _IdMision = 9.1
            ' Completion compares _JoyasFusionadas with _JoyasPorFusionar.
            _Misiones(_IdMision) = New Mision(CasoMision.FusionarJoya)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Fusión Joya"
            ' The objective asks for one fusion, matching the _JoyasPorFusionar value of 1 set
            ' below.
            _Misiones(_IdMision)._Descripcion = "Hola <usuario>!<br/>" & _
            "Esta misión es muy importante para ti, así que presta mucha atención.<br/>" & _
            "Ya veo que tienes cierto equipamiento, pero has logrado fusionarle Joyas?<br/>" & _
            "Tranquilo, en caso de que aún no lo hayas hecho, te explicaré cómo hacerlo. " & _
            "Simplemente debes arrastrar alguna Joya (Verde, Roja, Azul o Divina) al Item que desees, y así el item ganará ciertas propiedades.<br/>" & _
            "Para informarte más, te invito a que revises la WEB, en la sección <FF00BB>/items-joyas-elementos/.<br/>" & _
            "Sin más que decirte, inténtalo! Te recompensaré con algunas Joyas y te devolveré las monedas de Oro consumidas en la fusión.<br/><br/>" & _
            "Objetivo: <18CE34>Fusiona <18CE34>una <18CE34>Joya <18CE34>a <18CE34>algún <18CE34>Item."

            ' Open from level 20, one above mission 9.
            _Misiones(_IdMision)._NivelesPermitidos = {20, 100}.ToList
            _Misiones(_IdMision)._JoyasPorFusionar = 1
            ' The three jewel prizes have a quantity of 1 each. Mission 14 grants the same three.
            _Misiones(_IdMision)._PremioItem(IdItem.Joya_Verde) = 1
            _Misiones(_IdMision)._PremioItem(IdItem.Joya_Roja) = 1
            _Misiones(_IdMision)._PremioItem(IdItem.Joya_Azul) = 1
            ' At a 1.5 multiplier, 100000 × 1.5 = 150000 exp.
            _Misiones(_IdMision)._PremioExp = 100000.0F * _MultiplicadorExp
            ' Gold is the fusion cost times the gold multiplier, so it equals the cost only at a
            ' multiplier of 1. At 2, the player receives twice the cost.
            _Misiones(_IdMision)._PremioOro = Tools._CostoFusionJoyas * _MultiplicadorOro

            _IdMision = 10.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Silencio!"
            _Misiones(_IdMision)._Descripcion = "Cómo estás viejo amigo!?<br/>" & _
            "Unos pájaros voladores están molestando vecinos de una aldea vecina donde viven compañeros muy queridos.<br/>" & _
            "Necesito que se larguen de allí. Pero ten mucho cuidado! Me comentaron que usan unos hechizos que no te dejarán usar los tuyos<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>20 <18CE34>Lancero <18CE34>Voladores."

            ' The goal is keyed on the Pajaro_Volador creep id, while the objective text names the
            ' target in its own words. Only the id goes into the goal dictionary.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.Pajaro_Volador) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {21, 100}.ToList
            _Misiones(_IdMision)._PremioExp = 153600.0F * _MultiplicadorExp
            ' Gold base 16000 at multiplier 1.
            _Misiones(_IdMision)._PremioOro = 16000.0F * _MultiplicadorOro

            ' The instance is stored under its key before any field is set. If the exp line below
            ' overflows, mission 11 stays in the catalogue with its name, goal and levels set but
            ' its prizes never assigned.
            _IdMision = 11.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Gigantes de Roca"
            _Misiones(_IdMision)._Descripcion = "Cómo estás <usuario>!?<br/>" & _
                "Hace ya unos años, nuestras familias no pueden ir a divertirse donde solían hacerlo. Unas criaturas de aspecto rocoso se han apropiado de estas adorables tierras.<br/>" & _
                "Así que te pido que vayas y te encargues de largarlos de allí. Pero ten cuidado, me han dicho que tales demonios son capaces de dar fuertes golpes, así que antes de encaminarte, asegúrate de conseguir una buena armadura.<br/>" & _
                "Confío en ti <usuario>! Mucha suerte!<br/><br/>" & _
                "Objetivo: <18CE34>Mata <18CE34>30 <18CE34>Gigantes <18CE34>de <18CE34>Roca."

            ' One creep type with the highest kill count in the catalogue, 30.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.GOLEM_ROCAS) = 30

            ' Open from level 22.
            _Misiones(_IdMision)._NivelesPermitidos = {22, 100}.ToList
            ' Largest exp base here, so it is the first to overflow. Integer.MaxValue / 2016000 is
            ' about 1065, so an exp multiplier above that throws, and the Catch ends the build.
            ' Past 16,777,216 a Single holds only even integers, so large products can shift by
            ' one before conversion.
            _Misiones(_IdMision)._PremioExp = 2016000.0F * _MultiplicadorExp
            ' 120000 × 1.5 = 180000 gold. This line and the potion lines run only if the exp line
            ' above did not throw.
            _Misiones(_IdMision)._PremioOro = 120000.0F * _MultiplicadorOro
            ' 300 of each potion; consumables use the same id-to-quantity form.
            _Misiones(_IdMision)._PremioConsumible(IdConsumible.Pocion_Mana_menor) = 300
            _Misiones(_IdMision)._PremioConsumible(IdConsumible.Pocion_Vida_menor) = 300

            ' Mission 12's exp base of 1279680 is below mission 11's 2016000. Mission 11 therefore
            ' overflows first, both in build order and in size.
            _IdMision = 12.0
            _Misiones(_IdMision) = New Mision(CasoMision.MatarCreeps)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Horda Rocosa"
            _Misiones(_IdMision)._Descripcion = "Bendito seas <usuario>!<br/>" & _
                "He escuchado que una horda de monstruos rocosos se está aproximando por el SurEste del continente.<br/>" & _
                "Si te da el coraje y la valentía, ve y tráeme toda la información posible sobre ellos.<br/>" & _
                "Aquí te espero <usuario>, muchas suerte!.<br/><br/>" & _
                "Objetivo: <18CE34>Mata <18CE34>10 <18CE34>Golem <18CE34>de <18CE34>Lava <18CE34>y <18CE34>20 <18CE34>Golem <18CE34>de <18CE34>Lava <18CE34>bebe."

            ' Both golem counts must be met: 10 and 20.
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.GOLEM_LAVA) = 10
            _Misiones(_IdMision)._CreepsIdCantidad(IdCreep.GOLEM_LAVA_BEBE) = 20

            _Misiones(_IdMision)._NivelesPermitidos = {23, 100}.ToList
            ' At 1.5, 1279680 × 1.5 = 1919520 exp.
            _Misiones(_IdMision)._PremioExp = 1279680.0F * _MultiplicadorExp
            _Misiones(_IdMision)._PremioOro = 62000.0F * _MultiplicadorOro

            _IdMision = 13.0
            ' Same goal form as mission 1.1, with 5 MiniBosses on another map.
            _Misiones(_IdMision) = New Mision(CasoMision.MatarMiniBosses)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Cueva secreta"
            _Misiones(_IdMision)._Descripcion = "Que alegría verte <usuario>!<br/>" & _
            "Si bien no tengo dudas que ya eres un gran guerrero, tengo un desafío que proponerte.<br/>" & _
            "Me comentaron que en mapa Kingstown, hay un portal para acceder a una escalofriante cueva subterránea, en la cual habitan poderosas criaturas.<br/>" & _
            "Quiero que la encuentres y mates algunos de sus líderes.<br/>" & _
            "Al regreso te daré tu merecida recompensa. Ten mucho cuidado <usuario>!<br/><br/>" & _
            "Objetivo: <18CE34>Mata <18CE34>a <18CE34>5 <18CE34>MiniBosses <18CE34>en <18CE34>Cueva <18CE34>Mortal."

            ' Five MiniBosses, against three for mission 1.1.
            _Misiones(_IdMision)._MiniBossesPorMatar = 5
            ' The stored map is the cave's name. The Kingstown portal mentioned in the text is not
            ' stored anywhere on the mission.
            _Misiones(_IdMision)._Mapa = "Cueva Mortal"
            _Misiones(_IdMision)._NivelesPermitidos = {25, 100}.ToList
            _Misiones(_IdMision)._PremioExp = 1500000.0F * _MultiplicadorExp
            ' At 1.5, the exp base of 1500000 gives 2250000 and the gold base of 100000 gives
            ' 150000.
            _Misiones(_IdMision)._PremioOro = 100000.0F * _MultiplicadorOro

            _IdMision = 13.1
            ' Of the two fusion cases, this one is for element fusions, not jewel fusions.
            _Misiones(_IdMision) = New Mision(CasoMision.FusionarElemento)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Fusión Elemento"
            _Misiones(_IdMision)._Descripcion = "Hola <usuario>!<br/>" & _
                "Esta misión es particularmente interesante, presta atención.<br/>" & _
                "Asumo que ya has aprendido a fusionar Joyas a Items, pero has probado también fusionar Elementos?<br/>" & _
                "Estas fusiones brindarán nuevas propiedades al item, lo cual te permite crear fantásticas y potentes combinaciones. " & _
                "Puedes informarte un poco más sobre qué hace cada Elemento en nuestra WEB, en la sección <FF00BB>/items-joyas-elementos/.<br/>" & _
                "Inténtalo <usuario>! Te daré algunos regalos cuando logres aprenderlo.<br/><br/>" & _
                "Objetivo: <18CE34>Fusiona <18CE34>algún <18CE34>Elemento <18CE34>(de <18CE34>Aire, <18CE34>Tierra, <18CE34>Fuego <18CE34>o <18CE34>Hielo) <18CE34>a <18CE34>algún <18CE34>Item."

            _Misiones(_IdMision)._NivelesPermitidos = {25, 100}.ToList
            ' One element fusion is the goal. No creep targets, map or MiniBoss count are set for
            ' this mission.
            _Misiones(_IdMision)._ElementosPorFusionar = 1
            ' A single Farolito is the only item prize.
            _Misiones(_IdMision)._PremioItem(IdItem.Farolito) = 1
            _Misiones(_IdMision)._PremioExp = 300000.0F * _MultiplicadorExp
            ' Among the fixed gold bases, 200000 is second only to mission 14's 300000.
            _Misiones(_IdMision)._PremioOro = 200000.0F * _MultiplicadorOro

            _IdMision = 14.0
            ' Completes when _MooMooGanados reaches _MooMooPorGanar.
            _Misiones(_IdMision) = New Mision(CasoMision.MooMooGanados)
            _Misiones(_IdMision)._Id = _IdMision
            _Misiones(_IdMision)._Nombre = "Moo Moo"
            ' The event hours and the web section named in the text are description only. No
            ' schedule is stored on the mission.
            _Misiones(_IdMision)._Descripcion = "A ti te buscaba <usuario>!<br/>" & _
                "Tengo un estupendo desafío por proponerte.<br/>" & _
                "Conoces el evento Moo Moo? Se ejecuta en todas las horas exactas (9, 10, 11, etc). 10 minutos antes de que comience, te aparecerá arriba de la pantalla el botón para anotarte<br/>" & _
                "Puedes visitar nuestra WEB, en la sección <FF00BB>/dungeons/Moo <FF00BB>Moo/ para conocer mejor de qué trata, o bien posicionando el mouse encima del botón que aparecerá para alistarte.<br/>" & _
                "No es nada fácil <usuario>, pero te aseguro que te convertirás en un excelente guerrero cuando logres completarlo.<br/>" & _
                "PD: no perderás items ni oro si mueres en el evento, así que despreocúpate por eso. Mucha suerte!!<br/><br/>" & _
                "Objetivo: <18CE34>Gana <18CE34>1 <18CE34>evento <18CE34>Moo <18CE34>Moo."

            ' Highest lower bound in the catalogue, level 30.
            _Misiones(_IdMision)._NivelesPermitidos = {30, 100}.ToList
            ' One event win is required; completion reads this count only.
            _Misiones(_IdMision)._MooMooPorGanar = 1
            ' Four item prizes, one of each: the MooMoo item plus the three jewels that mission
            ' 9.1 also gives.
            _Misiones(_IdMision)._PremioItem(IdItem.MooMoo) = 1
            _Misiones(_IdMision)._PremioItem(IdItem.Joya_Verde) = 1
            _Misiones(_IdMision)._PremioItem(IdItem.Joya_Roja) = 1
            _Misiones(_IdMision)._PremioItem(IdItem.Joya_Azul) = 1
            ' At 1.5, 1000000 × 1.5 = 1500000 exp.
            _Misiones(_IdMision)._PremioExp = 1000000.0F * _MultiplicadorExp
            ' 300000 is the largest fixed gold base. Integer.MaxValue / 300000 is about 7158, so
            ' gold overflows only at a multiplier far above the exp limit of about 1065.
            _Misiones(_IdMision)._PremioOro = 300000.0F * _MultiplicadorOro

        Catch ex As Exception

        End Try
    End Sub
End Class
