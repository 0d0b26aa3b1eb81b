' Defines bonus, gift and crafting data types plus four static catalogs: skins, dyes, colorant
' names and precious objects. Each catalog's Construir clears and refills a shared dictionary, so
' lookups find nothing until it has run, and all but Colorantes key entries by lower-cased name.
' Dyes and precious objects parse recipe strings of "name/type/quantity" segments separated by "|"
' into RecursoCantidad lists. ValorPorc pairs a flat value with a percentage that Valor applies to
' a base.
Imports System.Runtime.Serialization
''' <summary>
''' Every bonus starts at zero; the ValorPorc members carry both a flat part and a percentage, while
''' the Integer members are flat only.
''' </summary>
Public Class Extras

    Public _DefensaFisica As Integer = 0
    Public _DefensaMagica As Integer = 0
    Public _DañoFisico As New ValorPorc
    Public _DañoMagico As New ValorPorc
    Public _ReduccionDefensaFisica As Integer = 0
    Public _ReduccionDefensaMagica As Integer = 0
    Public _VelocidadAtaque As Integer = 0
    Public _VelocidadMovimiento As Integer = 0
    Public _Vitalidad As New ValorPorc
    Public _Evasion As Integer = 0
    Public _Ralentizacion As Integer = 0
    Public _DefensaRalentizacion As Integer = 0
    Public _Quemadura As New ValorPorc
    Public _DefensaQuemaduras As New ValorPorc

End Class
Public Class ValorPorc
    ''' <summary>
    ''' Both default to 0, so a new ValorPorc adds nothing.
    ''' </summary>
    Public _Porcentaje, _Valor As Integer

    ''' <summary>
    ''' Adds _Valor to _Porcentaje percent of the base supplied by the caller; the base itself is
    ''' not stored.
    ''' </summary>
    Public Function Valor(ByVal _ValorFijo As Integer) As Integer
        Dim _Res As Integer = 0
        Try
            _Res += _Valor
            ' "/" yields a Double, and assigning it back to Integer rounds half to even. For
            ' example, 5 percent of 50 is 2.5 and is stored as 2, while _Valor 10 plus 20 percent
            ' of 200 gives 50.
            _Res += _Porcentaje / 100 * _ValorFijo
        Catch ex As Exception

        End Try
        Return _Res
    End Function

    ''' <summary>
    ''' Both fields are Integers, so the memberwise copy is independent of the original; a failure
    ''' yields a zeroed instance instead of Nothing.
    ''' </summary>
    Public Function ObtenerInstancia() As ValorPorc
        Dim res As New ValorPorc
        Try
            res = MemberwiseClone()
        Catch ex As Exception
            res = New ValorPorc
        End Try
        Return res
    End Function
End Class

Public Class ParametroAtaqueEntrePJs

    Public _AccionDañina As Boolean = True
    Public _CheckInvi As Boolean = False
    Public _MMDN As Boolean = False
    Public _DañoEnArea As Boolean = False
    Public _NombreHechizo As String = ""

    Public Sub New(ByVal Daño As Boolean, ByVal CheckInvi As Boolean, ByVal MMDN As Boolean, ByVal Area As Boolean, ByVal NombreHechi As String)

        Try
            _AccionDañina = Daño
            _CheckInvi = CheckInvi
            _MMDN = MMDN
            _DañoEnArea = Area
            _NombreHechizo = NombreHechi
        Catch ex As Exception

        End Try


    End Sub

End Class

Public Class Regalo

    Public _Id As Integer = 0
    ''' <summary>
    ''' Declared without a type, so it holds whatever Object the constructor receives.
    ''' </summary>
    Public _Slot = Nothing
    Public _Oro As Decimal = 0
    Public _Trofeos As Integer = 0
    Public _Descripcion As String
    Public _FechaAlta As Date
    Public _FechaRecibido As Date
    Public _FechaCaduca As Date

    Sub New(ByVal _IdP As Integer, ByVal _OroP As Decimal, ByVal _Trof As Integer, ByVal _SlotP As Object, ByVal FechaAlta As Date, ByVal FechaRec As Date, ByVal FechaCaduca As Date, ByVal _Desc As String)

        _Id = _IdP
        _Oro = _OroP
        _Trofeos = _Trof
        _Slot = _SlotP
        _FechaAlta = FechaAlta
        _FechaRecibido = FechaRec
        _FechaCaduca = FechaCaduca
        _Descripcion = _Desc

    End Sub

    Public Function Recibido() As Boolean
        Dim res = False
        Try
            ' Any date in 2015 or earlier, including the default Date, counts as not received.
            If _FechaRecibido.Year > 2015 Then
                res = True
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function

    Public Function Caducado() As Boolean
        Dim res = False
        Try
            ' A default or pre-2016 expiry date means the gift never counts as expired; otherwise
            ' it expires once the local current time passes the date.
            If _FechaCaduca.Year > 2015 And _FechaCaduca < Date.Now Then
                res = True
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function

End Class

Public Class Skin

    Public Shared _Skins As New Dictionary(Of String, Skin)

    Public _ClasesPermitidas As New List(Of Clases.Tipo)
    Public _Nombre As String = ""
    Public _PrecioVenta As Integer = 0
    Public _PrecioCompra As Integer = 0
    Public _NombreTextura As String = ""
    Public _Equipado As Boolean = False

    Public Shared Sub Construir()
        Try
            _Skins.Clear()

            ' This one list instance is handed to every skin, so all skins share a single
            ' _ClasesPermitidas object.
            Dim _Clases As New List(Of Clases.Tipo)
            _Clases.Add(Clases.Tipo.Arquero)
            _Clases.Add(Clases.Tipo.Asesino)
            _Clases.Add(Clases.Tipo.Mago)
            _Clases.Add(Clases.Tipo.Sacerdote)
            _Clases.Add(Clases.Tipo.Brujo)
            _Clases.Add(Clases.Tipo.Paladin)
            _Clases.Add(Clases.Tipo.Guerrero)

            AuxNuevoSkin("Seal of Silence", 0, 0, _Clases)
            AuxNuevoSkin("HiSkin", 0, 0, _Clases)
            AuxNuevoSkin("BeastSkin", 0, 0, _Clases)
            AuxNuevoSkin("JiggySkin", 0, 0, _Clases)
            AuxNuevoSkin("RealSkin", 0, 0, _Clases)

        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub AuxNuevoSkin(ByVal _Nombre As String, ByVal _PV As Integer, ByVal _PC As Integer, ByVal _Clases As List(Of Clases.Tipo))
        Try
            Dim _Skin As New Skin
            _Skin._Nombre = _Nombre
            _Skin._PrecioVenta = _PV
            _Skin._PrecioCompra = _PC
            _Skin._ClasesPermitidas = _Clases
            ' The key is lower-cased but the texture path keeps the original case, e.g. key
            ' "hiskin" with texture "Skins\HiSkin".
            _Skin._NombreTextura = "Skins\" & _Nombre
            _Skins(_Nombre.ToLower) = _Skin
        Catch ex As Exception

        End Try
    End Sub

End Class

Public Class Tinte

    Public Shared _Tintes As New Dictionary(Of String, Tinte)

    Public _Nombre As String = ""
    Public _PrecioVenta As Integer = 0
    Public _PrecioCompra As Integer = 0
    Public _NombreTextura As String = ""
    Public _Matiz As Matiz = Matiz.Original
    Public _RecursosParaCraft As New List(Of RecursoCantidad)

    Public Shared Sub Construir()
        Try
            _Tintes.Clear()

            ' Every dye costs 50000, and each recipe includes Aceite Vegetal. Every dye except
            ' Original adds a colorant whose name also appears in Colorantes._Tipos.
            AuxNuevoTinte(Matiz.Original, 50000, "Aceite Vegetal/4/500")
            AuxNuevoTinte(Matiz.Amarillo, 50000, "Aceite Vegetal/4/600|Colorante Amarillo/4/400")
            AuxNuevoTinte(Matiz.Azul, 50000, "Aceite Vegetal/4/600|Colorante Azul/4/400")
            AuxNuevoTinte(Matiz.Blanco, 50000, "Aceite Vegetal/4/1000|Colorante Blanco/4/600")
            AuxNuevoTinte(Matiz.Celeste, 50000, "Aceite Vegetal/4/800|Colorante Celeste/4/500")
            AuxNuevoTinte(Matiz.Naranja, 50000, "Aceite Vegetal/4/800|Colorante Naranja/4/500")
            AuxNuevoTinte(Matiz.Negro, 50000, "Aceite Vegetal/4/1000|Colorante Negro/4/600")
            AuxNuevoTinte(Matiz.Rojo, 50000, "Aceite Vegetal/4/600|Colorante Rojo/4/400")
            AuxNuevoTinte(Matiz.Rosa, 50000, "Aceite Vegetal/4/800|Colorante Rosa/4/500")
            AuxNuevoTinte(Matiz.Verde, 50000, "Aceite Vegetal/4/600|Colorante Verde/4/400")
            AuxNuevoTinte(Matiz.VerdePrimavera, 50000, "Aceite Vegetal/4/800|Colorante VerdePrimavera/4/500")
            AuxNuevoTinte(Matiz.Violeta, 50000, "Aceite Vegetal/4/800|Colorante Violeta/4/500")

        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub AuxNuevoTinte(ByVal _Matiz As Matiz, ByVal _PV As Integer, ByVal _Craft As String)
        Try
            Dim _Tinte As New Tinte
            ' Matiz.Rojo gives name "Tinte Rojo", key "tinte rojo" and texture "slots\Tinte Rojo".
            _Tinte._Nombre = "Tinte " & _Matiz.ToString
            _Tinte._PrecioCompra = _PV
            ' The sale price is the given price times Tools._MultPrecioCompra, converted back to
            ' Integer on assignment.
            _Tinte._PrecioVenta = _PV * Tools._MultPrecioCompra
            _Tinte._NombreTextura = "slots\" & _Tinte._Nombre
            _Tinte._Matiz = _Matiz
            _Tinte.SetearRecursosParaCraft(_Craft)
            _Tintes(_Tinte._Nombre.ToLower) = _Tinte
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SetearRecursosParaCraft(ByVal _Cadena As String)
        Try
            _RecursosParaCraft.Clear()

            For Each recurso In _Cadena.Split("|")
                If recurso.Trim <> "" And recurso.Contains("/") Then
                    ' "Colorante Rojo/4/400" becomes name "colorante rojo", type 4 and quantity
                    ' 400. Because names are lower-cased here, comparing them with the mixed-case
                    ' Colorantes keys needs case-insensitive matching.
                    _RecursosParaCraft.Add(New RecursoCantidad(recurso.Split("/")(0).ToLower, recurso.Split("/")(1), recurso.Split("/")(2)))
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

End Class

Public Class Colorantes

    ''' <summary>
    ''' Each key maps to the identical string, and the default comparer makes lookups
    ''' case-sensitive.
    ''' </summary>
    Public Shared _Tipos As New Dictionary(Of String, String)

    Public Shared Sub Construir()
        Try
            _Tipos.Clear()

            _Tipos("Colorante Rojo") = "Colorante Rojo"
            _Tipos("Colorante Verde") = "Colorante Verde"
            _Tipos("Colorante Azul") = "Colorante Azul"
            _Tipos("Colorante Amarillo") = "Colorante Amarillo"
            _Tipos("Colorante Rosa") = "Colorante Rosa"
            _Tipos("Colorante Celeste") = "Colorante Celeste"
            _Tipos("Colorante Violeta") = "Colorante Violeta"
            _Tipos("Colorante Naranja") = "Colorante Naranja"
            _Tipos("Colorante VerdePrimavera") = "Colorante VerdePrimavera"
            _Tipos("Colorante Blanco") = "Colorante Blanco"
            _Tipos("Colorante Negro") = "Colorante Negro"

        Catch ex As Exception

        End Try
    End Sub
End Class

Public Class ObjetosPreciosos

    Public Shared _Items As New Dictionary(Of String, Item)

    Public Class Item

        Public _Nombre As String = ""
        Public _Tipo As ObjetoPrecioso = ObjetoPrecioso.Nada
        Public _RecursosParaCraft As New List(Of RecursoCantidad)

        Public Sub New()

        End Sub

        Public Sub New(ByVal _N As String, ByVal _T As ObjetoPrecioso, ByVal _RC As String)
            Try
                _Nombre = _N
                _Tipo = _T
                SetearRecursosParaCraft(_RC)
            Catch ex As Exception

            End Try
        End Sub

        Private Sub SetearRecursosParaCraft(ByVal _Cadena As String)
            Try
                _RecursosParaCraft.Clear()

                For Each recurso In _Cadena.Split("|")
                    If recurso.Trim <> "" And recurso.Contains("/") Then
                        _RecursosParaCraft.Add(New RecursoCantidad(recurso.Split("/")(0).ToLower, recurso.Split("/")(1), recurso.Split("/")(2)))
                    End If
                Next

            Catch ex As Exception

            End Try
        End Sub

    End Class

    Public Shared Sub Construir()
        Try
            _Items.Clear()
            ' Keyed in lower case so it matches the "runa elemental" names that wing recipes
            ' store; its own recipe needs 5 each of four resources, all of type 7.
            _Items("Runa Elemental".ToLower) = New Item("Runa Elemental", ObjetoPrecioso.RunaElemental, "Aire/7/5|Fuego/7/5|Hielo/7/5|Tierra/7/5")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored Item itself, not a copy, so caller changes alter the catalog; an unknown
    ''' or Nothing name yields a blank Item of type Nada.
    ''' </summary>
    Public Shared Function ObtenerObjeto(ByVal _Nombre As String) As Item
        Dim res As New Item
        Try
            _Nombre = _Nombre.ToLower
            If _Items.ContainsKey(_Nombre) Then
                res = _Items(_Nombre)
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function

End Class

''' <summary>
''' Only the three DataMember fields are serialized; DataContractSerializer runs no constructors or
''' field initializers when deserializing, so absent members come back as Nothing or zero.
''' </summary>
<DataContract>
Public Class RecursoCantidad
    <DataMember>
    Public _Nombre As String = ""
    <DataMember>
    Public _Tipo As TipoItem = TipoItem.Nada
    <DataMember>
    Public _Cantidad As Integer = 0
    ''' <summary>
    ''' Tipo is converted implicitly from Integer to TipoItem. Callers pass parsed strings, so
    ''' non-numeric text throws at the call site before this constructor runs.
    ''' </summary>
    Public Sub New(ByVal _Rec As String, ByVal Tipo As Integer, ByVal _Cant As Integer)
        Try
            _Nombre = _Rec
            _Tipo = Tipo
            _Cantidad = _Cant
        Catch ex As Exception

        End Try
    End Sub
End Class
