' Holds shared game constants and stateless helpers for display formatting of times and numbers,
' filtering forbidden characters, tagging text with color markers, random values and e-mail
' checks, followed by shared enums and a string-constant structure used elsewhere. Each helper
' wraps its work in Try and falls back to a default (empty string, zero, False, the input or the
' lower bound) instead of throwing. GenRand and PorcentajeAleatorio draw from one shared Random,
' and RandomEntre builds on GenRand. The Integer overload of NumeroConPuntoK widens to Long and
' delegates.
Imports System.Runtime.Serialization

Public Class Tools

    ''' <summary>
    ''' CadenaCorrecta rejects and LimpiarCadena strips exactly these characters, so editing the
    ''' list changes both.
    ''' </summary>
    Public Shared _CaracteresProhibidos As New List(Of Char) From {"|"c, "}"c, "/"c, "#"c, "*"c, "@"c, "<"c, ">"c}
    Public Shared _CostoOroDuelos As Integer = 10000
    Public Shared _PorcentajeExtraDañoParty As Single = 0.15
    Public Shared _CostoReseteoRecompensas As Integer = 100000
    ''' <summary>
    ''' These text costs are written by hand and not derived from the integer costs beside them, so
    ''' each pair must be edited together.
    ''' </summary>
    Public Shared _CostoReseteoRecompensasS As String = "100.000"
    Public Shared _CostoFusionJoyas As Integer = 50000
    Public Shared _CostoFusionJoyasS As String = "50.000"
    Public Shared _MultPrecioCompra As Single = 0.1
    Public Shared _HechisDeUnStack As String() = {"Disparo Compuesto", "Aura protectora", "Grito malefico", "Invisibilidad"}
    Public Shared _PuntosDefensaMaxima As Integer = 1500
    ''' <summary>
    ''' One shared instance gives consecutive calls values from a single sequence instead of
    ''' reseeding every time.
    ''' </summary>
    Private Shared _Random As New System.Random

#Region "Funciones"
    ''' <summary>
    ''' Under one minute returns seconds rounded to one decimal, so 12340 gives "12.3s" (separator
    ''' per culture). Otherwise Now plus the span minus Now is the same span, split into days,
    ''' hours, minutes and seconds. Zero parts are skipped, and at most _CantDatos, capped at three,
    ''' are joined. For example, 3723000 ms is 1h 2m 3s, so _CantDatos 2 gives "1h 2m" and 3603000
    ''' ms gives "1h 3s".
    ''' </summary>
    Public Shared Function TiempoCorregido(ByVal _Milisegundos As Long, _CantDatos As Integer) As String
        Dim Ret As String = ""
        Try
            If _Milisegundos < 60000 Then
                Ret = Math.Round(_Milisegundos / 1000, 1).ToString & "s"
            Else
                Dim _Ahora As DateTime = DateTime.Now
                Dim VerTiempoMax As DateTime = _Ahora.AddMilliseconds(_Milisegundos)
                Dim _s = (VerTiempoMax - _Ahora).Seconds
                Dim _m = (VerTiempoMax - _Ahora).Minutes
                Dim _h = (VerTiempoMax - _Ahora).Hours
                Dim _d = (VerTiempoMax - _Ahora).Days
                Dim _Pos As New List(Of String)
                If _d > 0 Then _Pos.Add(_d & "d")
                If _h > 0 Then _Pos.Add(_h & "h")
                If _m > 0 Then _Pos.Add(_m & "m")
                If _s > 0 Then _Pos.Add(_s & "s")

                Dim Datos As Integer = 1
                ' Datos is the position of the next part; a part is appended only if it exists and
                ' _CantDatos allows that many.
                If _Pos.Count > 0 And _CantDatos >= Datos Then Ret &= _Pos(0)

                Datos += 1
                If _Pos.Count > 1 And _CantDatos >= Datos Then Ret &= " " & _Pos(1)

                Datos += 1
                If _Pos.Count > 2 And _CantDatos >= Datos Then Ret &= " " & _Pos(2)

            End If
        Catch ex As Exception

        End Try
        Return Ret
    End Function
    ''' <summary>
    ''' Units go from largest to smallest, so names sort chronologically as text. Milliseconds are
    ''' padded to four digits, so that part always starts with 0 and the result is 20 characters
    ''' long. Two calls in the same millisecond return the same name.
    ''' </summary>
    Public Shared Function NombreArchivoSegunHora() As String
        Dim Ret As String = ""
        Try
            Dim _Ahora As DateTime = DateTime.Now
            Ret &= _Ahora.Year.ToString.PadLeft(4, "0"c)

            Ret &= _Ahora.Month.ToString.PadLeft(2, "0"c)

            Ret &= _Ahora.Day.ToString.PadLeft(2, "0"c)

            Ret &= _Ahora.Hour.ToString.PadLeft(2, "0"c)

            Ret &= _Ahora.Minute.ToString.PadLeft(2, "0"c)

            Ret &= _Ahora.Second.ToString.PadLeft(2, "0"c)

            Ret &= _Ahora.Millisecond.ToString.PadLeft(4, "0"c)
        Catch ex As Exception
            Ret = ""
        End Try
        Return Ret
    End Function
    ''' <summary>
    ''' Removes every occurrence of each forbidden character; if Nothing is passed, the exception
    ''' yields an empty string.
    ''' </summary>
    Public Shared Function LimpiarCadena(ByVal Cadena As String) As String
        Dim Ret As String = Cadena
        Try

            For Each _C As Char In _CaracteresProhibidos
                Ret = Ret.Replace(_C, "")
            Next

        Catch ex As Exception
            Ret = ""
        End Try
        Return Ret
    End Function
    ''' <summary>
    ''' Returns True only when no forbidden character appears, stopping at the first hit; Nothing
    ''' yields False through the catch.
    ''' </summary>
    Public Shared Function CadenaCorrecta(ByVal Cadena As String) As Boolean
        Dim Ret As Boolean = True
        Try
            For Each _C As Char In _CaracteresProhibidos
                If Cadena.Contains(_C) Then
                    Ret = False
                    Exit For
                End If
            Next

        Catch ex As Exception
            Ret = False
        End Try
        Return Ret
    End Function
    ''' <summary>
    ''' Strips any brackets from the color, then puts the tag before the text and after each space,
    ''' so ("a b", "rojo") gives "&lt;rojo&gt;a &lt;rojo&gt;b". Since &lt; and &gt; are forbidden
    ''' characters, text passed through LimpiarCadena contains no such tags.
    ''' </summary>
    Public Shared Function CadenaConColor(ByVal _Cadena As String, ByVal _Color As String) As String
        Dim Ret As String = _Cadena
        Try
            _Color = _Color.Replace("<", "").Replace(">", "")
            _Color = "<" & _Color & ">"
            Ret = _Color & _Cadena.Replace(" ", " " & _Color)

        Catch ex As Exception

        End Try
        Return Ret
    End Function
    Public Shared Function GenRand() As Double
        Dim NumeroRND As Double = 0
        Try
            Randomize()

            ' Next(10000) returns 0 to 9999, so the result ranges from 0 to 0.9999 in steps of
            ' 0.0001 and never reaches 1.
            NumeroRND = _Random.Next(10000) / 10000

        Catch ex As Exception

        End Try
        Return NumeroRND
    End Function
    ''' <summary>
    ''' Both bounds are inclusive: the count of values times a fraction below 1 is truncated. For 1
    ''' to 6, 0.9999 gives 5 + 1 = 6 and 0 gives 1. If _Hasta is not above _Desde, or the width
    ''' overflows, _Desde is returned.
    ''' </summary>
    Public Shared Function RandomEntre(ByVal _Desde As Integer, ByVal _Hasta As Integer) As Integer
        Dim _RandomEntre As Integer = _Desde
        Try
            If _Hasta > _Desde Then
                _RandomEntre = Math.Truncate(GenRand() * (_Hasta - _Desde + 1)) + _Desde
            End If
        Catch ex As Exception

        End Try
        Return _RandomEntre
    End Function
    Public Shared Function PorcentajeAleatorio() As Single
        Dim _Porcen As Single = 0
        Try
            Randomize()
            ' Next(1000001) returns 0 to 1000000, so the percentage runs from 0 to 100 inclusive
            ' in steps of 0.0001, stored with Single precision.
            _Porcen = _Random.Next(1000001) / 10000
        Catch ex As Exception

        End Try
        Return _Porcen
    End Function
    ''' <summary>
    ''' "#,#" groups digits with the current culture's separator, so 1234567 becomes "1.234.567" or
    ''' "1,234,567". It renders zero as an empty string, which is why zero keeps the plain "0".
    ''' </summary>
    Public Shared Function NumeroConPunto(ByVal _Numero As Integer) As String
        Dim _NumeroC As String = _Numero
        Try
            If Not _Numero = 0 Then
                _NumeroC = Format(_Numero, "#,#")
            End If
        Catch ex As Exception
            _NumeroC = _Numero
        End Try
        Return _NumeroC
    End Function
    Public Shared Function NumeroConPunto(ByVal _Numero As Long) As String
        Dim _NumeroC As String = _Numero
        Try
            If Not _Numero = 0 Then
                _NumeroC = Format(_Numero, "#,#")
            End If
        Catch ex As Exception
            _NumeroC = _Numero
        End Try
        Return _NumeroC
    End Function
    ''' <summary>
    ''' Widens to Long and reuses that overload's thresholds.
    ''' </summary>
    Public Shared Function NumeroConPuntoK(ByVal _Numero As Integer) As String
        Dim _NumeroC As String = _Numero
        Try
            _NumeroC = NumeroConPuntoK(CLng(_Numero))
        Catch ex As Exception
            _NumeroC = _Numero
        End Try
        Return _NumeroC
    End Function
    ''' <summary>
    ''' Magnitudes above 999999 are shown in millions and above 999 in thousands, each rounded to
    ''' two decimals with a comma decimal mark; smaller values are grouped. For example 1234567
    ''' gives "1,23kk", 1500 gives "1,5k", 999 gives "999" and -5000000 gives "-5kk".
    ''' </summary>
    Public Shared Function NumeroConPuntoK(ByVal _Numero As Long) As String
        Dim _NumeroC As String = _Numero
        Try
            If Not _Numero = 0 Then
                If _Numero > 999999 Or _Numero < -999999 Then
                    Dim Num As Double = Math.Round(_Numero / 1000000, 2)
                    _NumeroC = Num.ToString.Replace(".", ",") & "kk"
                ElseIf _Numero > 999 Or _Numero < -999 Then
                    Dim Num As Double = Math.Round(_Numero / 1000, 2)
                    _NumeroC = Num.ToString.Replace(".", ",") & "k"
                Else
                    _NumeroC = Format(_Numero, "#,#")
                End If
            End If
        Catch ex As Exception
            _NumeroC = _Numero
        End Try
        Return _NumeroC
    End Function
    ''' <summary>
    ''' Uses the same thresholds as the Long overload; below 1000, "#,#" rounds away the fraction,
    ''' so 12.7 gives "13".
    ''' </summary>
    Public Shared Function NumeroConPuntoK(ByVal _Numero As Decimal) As String
        Dim _NumeroC As String = _Numero
        Try
            If Not _Numero = 0 Then
                If _Numero > 999999 Or _Numero < -999999 Then
                    Dim Num As Double = Math.Round(_Numero / 1000000, 2)
                    _NumeroC = Num.ToString.Replace(".", ",") & "kk"
                ElseIf _Numero > 999 Or _Numero < -999 Then
                    Dim Num As Double = Math.Round(_Numero / 1000, 2)
                    _NumeroC = Num.ToString.Replace(".", ",") & "k"
                Else
                    _NumeroC = Format(_Numero, "#,#")
                End If
            End If
        Catch ex As Exception
            _NumeroC = _Numero
        End Try
        Return _NumeroC
    End Function
    Public Shared Function CorreoValido(ByVal _Correo As String) As Boolean
        Dim Ret As Boolean = False
        Try
            Dim regexCorreo As String = "^([0-9a-zA-Z]([-\.\w]*[0-9a-zA-Z])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$"
            If System.Text.RegularExpressions.Regex.IsMatch(_Correo, regexCorreo) Then Ret = True
        Catch ex As Exception

        End Try
        Return Ret
    End Function

#End Region

End Class

    ''' <summary>
    ''' Numbered 1 to 4, clockwise from up.
    ''' </summary>
    Public Enum Sentido
        Arriba = 1
        Derecha = 2
        Abajo = 3
        Izquierda = 4
    End Enum
    ''' <summary>
    ''' Members of a Structure default to Public, so these constants are read as TipoRecurso.Madera
    ''' and so on; the values are display names.
    ''' </summary>
    Public Structure TipoRecurso
        Const Nada As String = ""
        Const PezCarpa As String = "Pez Carpa"
        Const Salmon As String = "Salmon"
        Const FlorTintura As String = "Flor de Bach"
        Const Madera As String = "Madera"
        Const Piedra As String = "Piedra"
        Const Oro As String = "Oro"
        Const Diamante As String = "Diamante"
    End Structure
    Public Enum ObjetoPrecioso
        Nada = 0
        RunaElemental = 1
    End Enum
    ''' <summary>
    ''' DataContract with EnumMember serializes members by name, so renaming a member changes the
    ''' serialized form, as for TipoItem and TipoNPC.
    ''' </summary>
    <DataContract()> _
    Public Enum TipoClima
        <EnumMember()> Despejado = 0
        <EnumMember()> Nublado = 1
        <EnumMember()> Lluvia = 2
    End Enum
    ''' <summary>
    ''' Nada is 99 rather than 0, so an uninitialized Matiz holds Original.
    ''' </summary>
    Public Enum Matiz
        [Nada] = 99
        [Original] = 0
        [Rojo] = 1
        [Verde] = 2
        [Azul] = 3
        [Amarillo] = 4
        [Rosa] = 5
        [Celeste] = 6
        [Violeta] = 7
        [Naranja] = 8
        [VerdePrimavera] = 9
        [Blanco] = 10
        [Negro] = 11
    End Enum
    ''' <summary>
    ''' Values match calendar month numbers 1 to 12, with Nada as 0.
    ''' </summary>
    Public Enum Temporada
        Nada = 0
        Enero = 1
        Febrero = 2
        Marzo = 3
        Abril = 4
        Mayo = 5
        Junio = 6
        Julio = 7
        Agosto = 8
        Septiembre = 9
        Octubre = 10
        Noviembre = 11
        Diciembre = 12
    End Enum
    ''' <summary>
    ''' Implicit numbering gives I = 1, II = 2, III = 3.
    ''' </summary>
    Public Enum Nivel
        Nada = 0
        I
        II
        III
    End Enum
    ''' <summary>
    ''' Implicit numbering runs from Lider = 1 to Forastero = 4.
    ''' </summary>
    Public Enum JerarquiaClan
        Nada = 0
        Lider
        Jefe
        Maestro
        Forastero
    End Enum
    Public Enum RolUsuario
        Nada = 0
        GameMaster
    End Enum
    <DataContractAttribute()> _
    Public Enum TipoItem
        <EnumMember()> Nada = 0
        <EnumMember()> Items = 1
        <EnumMember()> Hechizos = 2
        <EnumMember()> Consumibles = 3
        <EnumMember()> Recursos = 4
        <EnumMember()> Pasaje = 5
        <EnumMember()> Joya = 6
        <EnumMember()> Elemento = 7
        <EnumMember()> Sorpresa = 8
        <EnumMember()> Skin = 9
        <EnumMember()> Tinte = 10
        <EnumMember()> Alas = 11
        <EnumMember()> ObjetoPrecioso = 12
    End Enum
    Public Enum TipoObjeto
        Nada = 0
        [User] = 1
        [Criatura] = 2
        [NPC] = 3
        [Estatua] = 4
        [Misiones] = 5
        [Transporte] = 6
        [Crafting] = 7
        [Arbol] = 8
        NPCVario = 9
    End Enum
    <DataContractAttribute()> _
    Public Enum TipoNPC
        <EnumMember()> Nada = 0
        <EnumMember()> Venta = 1
        <EnumMember()> Deposito = 2
        <EnumMember()> Misiones = 3
        <EnumMember()> Pasajes = 4
        <EnumMember()> Duelos = 5
        <EnumMember()> Mercader = 6
    End Enum
    ''' <summary>
    ''' There is no member for 0, so an unset Atributo holds an unnamed value; Clase initializes its
    ''' field to Agilidad.
    ''' </summary>
    Public Enum Atributo
        Agilidad = 1
        Fuerza = 2
        Inteligencia = 3
    End Enum
    Public Enum TipoElemento
        Nada = 0
        Hielo = 1
        Fuego = 2
        Aire = 3
        Tierra = 4
    End Enum
    Public Enum TipoJoya
        Nada = 0
        Roja = 1
        Verde = 2
        Azul = 3
        Divina = 4
    End Enum
