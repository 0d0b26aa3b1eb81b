''' <summary>
''' Defines the character classes as Tipo values and Clase records, each pairing a display name with
''' a main Atributo, and keeps a shared registry of them keyed by name. Construir must run before
''' anything reads _Tipos, and each call rebuilds the dictionary from scratch. ObtenerTipo does not
''' use the dictionary; it compares a case-insensitive name against the same seven class names.
''' </summary>
Public Class Clases
    Public Enum Tipo
        Nada
        Guerrero
        Paladin
        Arquero
        Asesino
        Mago
        Sacerdote
        Brujo
        Cazador
        Hechicero
        Nigromante
        Alquimista
    End Enum
    Public Class Clase
        Public _Nombre As String
        ''' <summary>
        ''' Field initializers run before the constructor body, and the only constructor overwrites
        ''' both _AtributoPrincipal and _Tipo, so these defaults never survive construction.
        ''' </summary>
        Public _AtributoPrincipal As Atributo = Atributo.Agilidad
        Public Sub New(ByVal _N As String, ByVal _A As Atributo, ByVal _T As Tipo)
            _Nombre = _N
            _AtributoPrincipal = _A
            _Tipo = _T
        End Sub
        Public _Tipo As Tipo = Tipo.Nada
    End Class
    ''' <summary>
    ''' Keys are the capitalized names, so lookups are case-sensitive with the default comparer;
    ''' Cazador, Hechicero, Nigromante and Alquimista get no entry.
    ''' </summary>
    Public Shared _Tipos As New Dictionary(Of String, Clase)
    Public Shared Sub Construir()
        Try

            ' Clearing first means a repeated call replaces the contents rather than adding to
            ' them.
            _Tipos.Clear()

            _Tipos("Guerrero") = New Clase("Guerrero", Atributo.Fuerza, Tipo.Guerrero)
            _Tipos("Paladin") = New Clase("Paladin", Atributo.Fuerza, Tipo.Paladin)
            _Tipos("Arquero") = New Clase("Arquero", Atributo.Agilidad, Tipo.Arquero)
            _Tipos("Asesino") = New Clase("Asesino", Atributo.Agilidad, Tipo.Asesino)
            _Tipos("Mago") = New Clase("Mago", Atributo.Inteligencia, Tipo.Mago)
            _Tipos("Sacerdote") = New Clase("Sacerdote", Atributo.Inteligencia, Tipo.Sacerdote)
            _Tipos("Brujo") = New Clase("Brujo", Atributo.Inteligencia, Tipo.Brujo)

        Catch ex As Exception

        End Try

    End Sub
    Public Shared Function ObtenerTipo(ByVal _NombreClase As String) As Tipo
        Dim Ret As Tipo = Tipo.Nada
        Try
            ' Lowercasing makes matching case-insensitive, so "MAGO" gives Tipo.Mago; an unmatched
            ' name, or Nothing (which throws here), returns Nada.
            _NombreClase = _NombreClase.ToLower

            If _NombreClase = "guerrero" Then
                Ret = Tipo.Guerrero
            ElseIf _NombreClase = "paladin" Then
                Ret = Tipo.Paladin
            ElseIf _NombreClase = "arquero" Then
                Ret = Tipo.Arquero
            ElseIf _NombreClase = "asesino" Then
                Ret = Tipo.Asesino
            ElseIf _NombreClase = "mago" Then
                Ret = Tipo.Mago
            ElseIf _NombreClase = "sacerdote" Then
                Ret = Tipo.Sacerdote
            ElseIf _NombreClase = "brujo" Then
                Ret = Tipo.Brujo
            End If
        Catch ex As Exception

        End Try
        Return Ret
    End Function
End Class
