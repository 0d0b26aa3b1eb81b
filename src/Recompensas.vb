' Builds two shared, in-memory lookup tables of stat bonuses for a game's characters.
' Recompensas.Construir fills the id-to-reward table with fifty entries. Each entry is created by
' AgregarRecompensa and then given exactly one nonzero stat. Construir then calls
' ClasesRecompensas.Construir, which maps a class name and a level to the ids of two rewards.
' Every value is written in code, so Construir must run before either table is read, and the
' per-class ids only resolve once Recompensas._Items holds them. Both tables are public shared
' dictionaries, so every caller reads and can change the same data.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

<DataContract>
Public Class Recompensas

    ''' <summary>
    ''' Keyed by reward id, 1 to 50 after Construir. Entries are written through the indexer, so a
    ''' repeated id replaces the earlier reward instead of throwing, and running Construir again
    ''' swaps each entry for a fresh object.
    ''' </summary>
    <DataMember>
    Public Shared _Items As New Dictionary(Of Integer, Recompensa)

    ''' <summary>
    ''' Each reward is created first and then has its stat set through _Items(n). This works because
    ''' Recompensa is a class, so the lookup returns the stored object rather than a copy. The order
    ''' matters: setting a field before AgregarRecompensa has run for that id throws
    ''' KeyNotFoundException. The empty catch below absorbs it, so all later rewards and the
    ''' per-class table stay unbuilt without any report.
    ''' </summary>
    Public Shared Sub Construir()
        Try

            'RECOMPENSAS COMUNES
            AgregarRecompensa(1, "Da un bono permanente de +10 a tu daño físico.")
            ' Physical damage tiers are uneven (10, 25, 30, 45). In the other groups, the four
            ' tiers are multiples of the first, e.g. strength 60, 120, 180, 240.
            _Items(1)._DañoFisico = 10
            AgregarRecompensa(2, "Da un bono permanente de +25 a tu daño físico.")
            _Items(2)._DañoFisico = 25
            AgregarRecompensa(3, "Da un bono permanente de +30 a tu daño físico.")
            _Items(3)._DañoFisico = 30
            AgregarRecompensa(4, "Da un bono permanente de +45 a tu daño físico.")
            _Items(4)._DañoFisico = 45

            AgregarRecompensa(5, "Aumenta permanentemente 60 puntos tu fuerza.")
            _Items(5)._Fuerza = 60
            AgregarRecompensa(6, "Aumenta permanentemente 120 puntos tu fuerza.")
            _Items(6)._Fuerza = 120
            AgregarRecompensa(7, "Aumenta permanentemente 180 puntos tu fuerza.")
            _Items(7)._Fuerza = 180
            AgregarRecompensa(8, "Aumenta permanentemente 240 puntos tu fuerza.")
            _Items(8)._Fuerza = 240

            AgregarRecompensa(9, "Aumenta permanentemente 6 puntos tu inteligencia.")
            _Items(9)._Inteligencia = 6
            AgregarRecompensa(10, "Aumenta permanentemente 12 puntos tu inteligencia.")
            _Items(10)._Inteligencia = 12
            AgregarRecompensa(11, "Aumenta permanentemente 18 puntos tu inteligencia.")
            _Items(11)._Inteligencia = 18
            AgregarRecompensa(12, "Aumenta permanentemente 24 puntos tu inteligencia.")
            _Items(12)._Inteligencia = 24

            AgregarRecompensa(13, "Disminuye la espera entre ataques en 50 milésimas.")
            ' _ReduccionAS uses the same thousandths unit that the description names, so id 16
            ' stores 200 for 200 thousandths off the wait between attacks.
            _Items(13)._ReduccionAS = 50
            AgregarRecompensa(14, "Disminuye la espera entre ataques en 100 milésimas.")
            _Items(14)._ReduccionAS = 100
            AgregarRecompensa(15, "Disminuye la espera entre ataques en 150 milésimas.")
            _Items(15)._ReduccionAS = 150
            AgregarRecompensa(16, "Disminuye la espera entre ataques en 200 milésimas.")
            _Items(16)._ReduccionAS = 200

            AgregarRecompensa(17, "Aumenta permanentemente 6 puntos tu agilidad.")
            _Items(17)._Agilidad = 6
            AgregarRecompensa(18, "Aumenta permanentemente 12 puntos tu agilidad.")
            _Items(18)._Agilidad = 12
            AgregarRecompensa(19, "Aumenta permanentemente 18 puntos tu agilidad.")
            _Items(19)._Agilidad = 18
            AgregarRecompensa(20, "Aumenta permanentemente 24 puntos tu agilidad.")
            _Items(20)._Agilidad = 24

            AgregarRecompensa(21, "Aumenta permanentemente 5% tu porcentaje de acertar un crítico.")
            ' Critical chance and evasion are stored as whole percentage points: 5 means 5%, not
            ' 0.05.
            _Items(21)._ChanceCritico = 5
            AgregarRecompensa(22, "Aumenta permanentemente 10% tu porcentaje de acertar un crítico.")
            _Items(22)._ChanceCritico = 10
            AgregarRecompensa(23, "Aumenta permanentemente 15% tu porcentaje de acertar un crítico.")
            _Items(23)._ChanceCritico = 15
            AgregarRecompensa(24, "Aumenta permanentemente 20% tu porcentaje de acertar un crítico.")
            _Items(24)._ChanceCritico = 20

            AgregarRecompensa(25, "Aumenta permanentemente 5% tu evasión.")
            _Items(25)._Evasion = 5
            AgregarRecompensa(26, "Aumenta permanentemente 10% tu evasión.")
            _Items(26)._Evasion = 10
            AgregarRecompensa(27, "Aumenta permanentemente 15% tu evasión.")
            _Items(27)._Evasion = 15
            AgregarRecompensa(28, "Aumenta permanentemente 20% tu evasión.")
            _Items(28)._Evasion = 20

            AgregarRecompensa(29, "Aumenta permanentemente 0.1 el daño de tu crítico (Ej: de 1.5 a 1.6 final).")
            ' _ValorCritico is the only fractional bonus. The description's example treats it as
            ' an addition to the crit multiplier: 1.5 plus 0.1 gives 1.6.
            _Items(29)._ValorCritico = 0.1
            AgregarRecompensa(30, "Aumenta permanentemente 0.2 el daño de tu crítico (Ej: de 1.5 a 1.7 final).")
            _Items(30)._ValorCritico = 0.2
            AgregarRecompensa(31, "Aumenta permanentemente 0.3 el daño de tu crítico (Ej: de 1.5 a 1.8 final).")
            _Items(31)._ValorCritico = 0.3
            AgregarRecompensa(32, "Aumenta permanentemente 0.4 el daño de tu crítico (Ej: de 1.5 a 1.9 final).")
            _Items(32)._ValorCritico = 0.4

            AgregarRecompensa(33, "Aumenta el daño/cura de los hechizos en 10.")
            _Items(33)._DañoMagico = 10
            AgregarRecompensa(34, "Aumenta el daño/cura de los hechizos en 20.")
            _Items(34)._DañoMagico = 20
            AgregarRecompensa(35, "Aumenta el daño/cura de los hechizos en 30.")
            _Items(35)._DañoMagico = 30
            AgregarRecompensa(36, "Aumenta el daño/cura de los hechizos en 40.")
            _Items(36)._DañoMagico = 40

            AgregarRecompensa(37, "Aumenta permanentemente 30 puntos tu agilidad.")
            ' Ids 37 and 38 extend the agility series 6, 12, 18, 24 from ids 17 to 20 with 30 and
            ' 36. Agility therefore has six tiers, while every other stat has four.
            _Items(37)._Agilidad = 30
            AgregarRecompensa(38, "Aumenta permanentemente 36 puntos tu agilidad.")
            _Items(38)._Agilidad = 36

            AgregarRecompensa(39, "Aumenta permanentemente 20 puntos tu defensa mágica.")
            _Items(39)._DefensaMagica = 20
            AgregarRecompensa(40, "Aumenta permanentemente 40 puntos tu defensa mágica.")
            _Items(40)._DefensaMagica = 40
            AgregarRecompensa(41, "Aumenta permanentemente 60 puntos tu defensa mágica.")
            _Items(41)._DefensaMagica = 60
            AgregarRecompensa(42, "Aumenta permanentemente 80 puntos tu defensa mágica.")
            _Items(42)._DefensaMagica = 80

            AgregarRecompensa(43, "Aumenta permanentemente 20 puntos tu defensa física.")
            _Items(43)._DefensaFisica = 20
            AgregarRecompensa(44, "Aumenta permanentemente 40 puntos tu defensa física.")
            _Items(44)._DefensaFisica = 40
            AgregarRecompensa(45, "Aumenta permanentemente 60 puntos tu defensa física.")
            _Items(45)._DefensaFisica = 60
            AgregarRecompensa(46, "Aumenta permanentemente 80 puntos tu defensa física.")
            _Items(46)._DefensaFisica = 80

            AgregarRecompensa(47, "Aumenta permanentemente tus puntos de vida en 150.")
            ' Extra hit points rise in steps of 150. Id 47 is the reward most often named in the
            ' per-class lists below.
            _Items(47)._PuntosDeVidaExtra = 150
            AgregarRecompensa(48, "Aumenta permanentemente tus puntos de vida en 300.")
            _Items(48)._PuntosDeVidaExtra = 300
            AgregarRecompensa(49, "Aumenta permanentemente tus puntos de vida en 450.")
            _Items(49)._PuntosDeVidaExtra = 450
            AgregarRecompensa(50, "Aumenta permanentemente tus puntos de vida en 600.")
            _Items(50)._PuntosDeVidaExtra = 600

            'RECOMPENSAS ESPECIFICAS DE CADA CLASE
            ClasesRecompensas.Construir()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates the reward with only an id and a description, leaving every stat at zero until
    ''' Construir sets one. The description is plain text and is not derived from the stat, so
    ''' changing a bonus means editing both the string and the assignment.
    ''' </summary>
    Private Shared Sub AgregarRecompensa(_Id As Integer, _Desc As String)
        Try
            Dim NuevaR As New Recompensa(_Id, _Desc)
            ' The same _Id serves as the dictionary key and the stored _Id, so the two match for
            ' every entry made here.
            _Items(_Id) = NuevaR
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each instance carries one reward's bonuses; fields that are never assigned stay zero.
    ''' DataContractSerializer fills these public fields directly on deserialization and does not
    ''' call the two-argument constructor.
    ''' </summary>
    <DataContract>
    Public Class Recompensa

        <DataMember>
        Public _Id As Integer

        <DataMember>
        Public _DañoFisico As Integer
        <DataMember>
        Public _DañoMagico As Integer

        <DataMember>
        Public _Fuerza As Integer
        <DataMember>
        Public _Inteligencia As Integer
        <DataMember>
        Public _Agilidad As Integer

        <DataMember>
        Public _ReduccionAS As Integer
        <DataMember>
        Public _ChanceCritico As Integer
        ''' <summary>
        ''' Single rather than Integer because crit multiplier bonuses are fractional, such as 0.1.
        ''' </summary>
        <DataMember>
        Public _ValorCritico As Single

        <DataMember>
        Public _Evasion As Integer

        <DataMember>
        Public _DefensaFisica As Integer
        <DataMember>
        Public _DefensaMagica As Integer

        <DataMember>
        Public _PuntosDeVidaExtra As Integer

        <DataMember>
        Public _Descripcion As String

        ''' <summary>
        ''' There is no parameterless constructor, so code creating a reward must supply an id and a
        ''' description. AgregarRecompensa passes the dictionary key as the id.
        ''' </summary>
        Public Sub New(Id As Integer, Desc As String)
            _Id = Id
            _Descripcion = Desc
        End Sub
    End Class


    ''' <summary>
    ''' Holds, for each class name, which reward ids come at which level. The ids are stored without
    ''' checks, so each must exist in Recompensas._Items when it is resolved.
    ''' </summary>
    <DataContract>
    Public Class ClasesRecompensas

        'Diccionario<Nombre de Clase>Diccionario<Nivel><Lista de recompensas>
        <DataMember>
        Public Shared _Items As New Dictionary(Of String, Dictionary(Of Integer, List(Of Integer)))

        ''' <summary>
        ''' Seven classes get twelve levels each, 5 through 60 in steps of 5, with two reward ids
        ''' per level. A level in between, such as 7, has no key in the inner dictionary. Class
        ''' names are keys of a default string dictionary, so lookups are case-sensitive and must
        ''' match the spelling here exactly, e.g. Paladin without an accent. An id may repeat at
        ''' several levels, and a whole pair can recur, as Arquero's {12, 38} at 30 and 50.
        ''' </summary>
        Public Shared Sub Construir()
            Try
                ' The inner dictionary must exist before its levels are assigned. Indexing a
                ' missing class key would throw, and the catch would end the rest of the build.
                _Items("Arquero") = New Dictionary(Of Integer, List(Of Integer))
                ' Worked example: id 1 adds 10 physical damage and id 17 adds 6 agility, so
                ' Arquero's level-5 entry names those two bonuses.
                _Items("Arquero")(5) = New Integer() {1, 17}.ToList
                _Items("Arquero")(10) = New Integer() {47, 13}.ToList
                _Items("Arquero")(15) = New Integer() {25, 38}.ToList
                _Items("Arquero")(20) = New Integer() {10, 47}.ToList
                _Items("Arquero")(25) = New Integer() {2, 10}.ToList
                _Items("Arquero")(30) = New Integer() {12, 38}.ToList
                _Items("Arquero")(35) = New Integer() {21, 3}.ToList
                _Items("Arquero")(40) = New Integer() {4, 47}.ToList
                _Items("Arquero")(45) = New Integer() {12, 8}.ToList
                _Items("Arquero")(50) = New Integer() {12, 38}.ToList
                _Items("Arquero")(55) = New Integer() {45, 41}.ToList
                _Items("Arquero")(60) = New Integer() {3, 15}.ToList

                _Items("Asesino") = New Dictionary(Of Integer, List(Of Integer))
                _Items("Asesino")(5) = New Integer() {21, 13}.ToList
                _Items("Asesino")(10) = New Integer() {10, 47}.ToList
                _Items("Asesino")(15) = New Integer() {2, 21}.ToList
                _Items("Asesino")(20) = New Integer() {20, 7}.ToList
                _Items("Asesino")(25) = New Integer() {13, 25}.ToList
                _Items("Asesino")(30) = New Integer() {38, 7}.ToList
                _Items("Asesino")(35) = New Integer() {29, 21}.ToList
                _Items("Asesino")(40) = New Integer() {21, 14}.ToList
                _Items("Asesino")(45) = New Integer() {30, 22}.ToList
                _Items("Asesino")(50) = New Integer() {38, 7}.ToList
                _Items("Asesino")(55) = New Integer() {30, 21}.ToList
                _Items("Asesino")(60) = New Integer() {30, 38}.ToList

                _Items("Guerrero") = New Dictionary(Of Integer, List(Of Integer))
                ' Guerrero at level 5: id 5 is +60 strength and id 47 is +150 hit points.
                _Items("Guerrero")(5) = New Integer() {5, 47}.ToList
                _Items("Guerrero")(10) = New Integer() {1, 13}.ToList
                _Items("Guerrero")(15) = New Integer() {18, 39}.ToList
                _Items("Guerrero")(20) = New Integer() {26, 6}.ToList
                _Items("Guerrero")(25) = New Integer() {3, 25}.ToList
                _Items("Guerrero")(30) = New Integer() {47, 1}.ToList
                _Items("Guerrero")(35) = New Integer() {6, 48}.ToList
                _Items("Guerrero")(40) = New Integer() {44, 40}.ToList
                _Items("Guerrero")(45) = New Integer() {6, 3}.ToList
                _Items("Guerrero")(50) = New Integer() {45, 42}.ToList
                _Items("Guerrero")(55) = New Integer() {48, 4}.ToList
                _Items("Guerrero")(60) = New Integer() {45, 41}.ToList

                _Items("Mago") = New Dictionary(Of Integer, List(Of Integer))
                _Items("Mago")(5) = New Integer() {5, 10}.ToList
                ' Mago at level 10: id 47 gives +150 hit points and id 33 gives +10 to spell
                ' damage or healing.
                _Items("Mago")(10) = New Integer() {47, 33}.ToList
                _Items("Mago")(15) = New Integer() {40, 44}.ToList
                _Items("Mago")(20) = New Integer() {34, 40}.ToList
                _Items("Mago")(25) = New Integer() {33, 10}.ToList
                _Items("Mago")(30) = New Integer() {6, 40}.ToList
                _Items("Mago")(35) = New Integer() {47, 11}.ToList
                _Items("Mago")(40) = New Integer() {34, 41}.ToList
                _Items("Mago")(45) = New Integer() {34, 14}.ToList
                _Items("Mago")(50) = New Integer() {47, 42}.ToList
                _Items("Mago")(55) = New Integer() {12, 44}.ToList
                _Items("Mago")(60) = New Integer() {34, 12}.ToList

                _Items("Paladin") = New Dictionary(Of Integer, List(Of Integer))
                _Items("Paladin")(5) = New Integer() {25, 6}.ToList
                _Items("Paladin")(10) = New Integer() {2, 47}.ToList
                _Items("Paladin")(15) = New Integer() {13, 10}.ToList
                _Items("Paladin")(20) = New Integer() {2, 7}.ToList
                _Items("Paladin")(25) = New Integer() {25, 21}.ToList
                _Items("Paladin")(30) = New Integer() {40, 44}.ToList
                _Items("Paladin")(35) = New Integer() {14, 26}.ToList
                _Items("Paladin")(40) = New Integer() {7, 2}.ToList
                _Items("Paladin")(45) = New Integer() {48, 7}.ToList
                _Items("Paladin")(50) = New Integer() {45, 41}.ToList
                _Items("Paladin")(55) = New Integer() {34, 3}.ToList
                _Items("Paladin")(60) = New Integer() {14, 21}.ToList

                _Items("Brujo") = New Dictionary(Of Integer, List(Of Integer))
                ' Brujo and Sacerdote start with the same pairs at levels 5 and 10, {5, 9} and
                ' {47, 33}. Mago shares {47, 33} at 10. Each ToList builds a separate list, so
                ' editing one class's entry leaves the others unchanged.
                _Items("Brujo")(5) = New Integer() {5, 9}.ToList
                _Items("Brujo")(10) = New Integer() {47, 33}.ToList
                _Items("Brujo")(15) = New Integer() {40, 10}.ToList
                _Items("Brujo")(20) = New Integer() {47, 14}.ToList
                _Items("Brujo")(25) = New Integer() {33, 25}.ToList
                _Items("Brujo")(30) = New Integer() {3, 14}.ToList
                _Items("Brujo")(35) = New Integer() {3, 47}.ToList
                _Items("Brujo")(40) = New Integer() {34, 41}.ToList
                _Items("Brujo")(45) = New Integer() {34, 12}.ToList
                _Items("Brujo")(50) = New Integer() {47, 42}.ToList
                _Items("Brujo")(55) = New Integer() {12, 44}.ToList
                _Items("Brujo")(60) = New Integer() {34, 4}.ToList

                _Items("Sacerdote") = New Dictionary(Of Integer, List(Of Integer))
                _Items("Sacerdote")(5) = New Integer() {5, 9}.ToList
                _Items("Sacerdote")(10) = New Integer() {47, 33}.ToList
                _Items("Sacerdote")(15) = New Integer() {40, 44}.ToList
                _Items("Sacerdote")(20) = New Integer() {6, 26}.ToList
                _Items("Sacerdote")(25) = New Integer() {33, 3}.ToList
                _Items("Sacerdote")(30) = New Integer() {11, 47}.ToList
                _Items("Sacerdote")(35) = New Integer() {45, 41}.ToList
                _Items("Sacerdote")(40) = New Integer() {34, 41}.ToList
                _Items("Sacerdote")(45) = New Integer() {34, 12}.ToList
                _Items("Sacerdote")(50) = New Integer() {47, 26}.ToList
                _Items("Sacerdote")(55) = New Integer() {12, 14}.ToList
                ' Sacerdote's level-60 pair {3, 35} gives +30 physical damage and +30 spell
                ' damage. This is the last assignment, so an exception anywhere earlier leaves the
                ' later classes missing while earlier ones stay filled.
                _Items("Sacerdote")(60) = New Integer() {3, 35}.ToList

            Catch ex As Exception

            End Try
        End Sub

    End Class
End Class
