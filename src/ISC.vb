''' <summary>
''' Ids that Mision.Construir uses as keys for its goals and prizes.
''' </summary>
Namespace ISC

    ''' <summary>
    ''' Mision keeps kill targets and progress under these integer ids, and CadenaEstadoCreeps
    ''' writes them into progress text such as "3/7", so changing a value makes saved progress point
    ''' at another creep.
    ''' </summary>
    Public Enum IdCreep
        Arañita = 1
        Abeja = 2
        Murcielago = 3
        Serpiente = 4
        Arbol = 5
        Lobo = 6
        Ogro = 7
        Esqueleto_Guerrero = 8
        Fantasma = 9
        Espectro = 10
        Fenix = 11
        Pajaro_Volador = 12
        GOLEM_ROCAS = 13
        GOLEM_LAVA = 14
        GOLEM_LAVA_BEBE = 15
    End Enum

    ''' <summary>
    ''' The values are set by hand and run from 1 to 18 without gaps, so a new item needs an unused
    ''' number.
    ''' </summary>
    Public Enum IdItem
        Manopla_de_cuero = 1
        Sandalias_de_cuero = 2
        Casco_de_cuero = 3
        Guantes_de_cuero = 4
        Casco_de_acero = 5
        Guardapiernas_de_cuero = 6
        Botas_de_cuero = 7
        Arco_de_madera = 8
        Garrote = 9
        Sandalias_de_madera = 10
        Botas_de_hierro = 11
        Manopla_de_hierro = 12
        Arco_de_hierro = 13
        Joya_Verde = 14
        Joya_Roja = 15
        Joya_Azul = 16
        Farolito = 17
        MooMoo = 18
    End Enum

    Public Enum IdConsumible
        Cofre_Bronce = 1
        Pocion_Mana_menor = 2
        Pocion_Vida_menor = 3
    End Enum

    Public Enum IdHechizo
        Flecha_magica = 1
        Gohst_Walk = 2
    End Enum

End Namespace
