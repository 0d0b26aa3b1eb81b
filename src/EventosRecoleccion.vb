Imports System.Runtime.Serialization

<DataContractAttribute()>
Public Class EventoRecolectarGifts

    <DataMemberAttribute()>
    Public _Finalizado As Boolean = True
    <DataMemberAttribute()>
    Public _FechaFin As Fecha = New Fecha(New Date(2020, 1, 14, 0, 0, 0))
    <DataMemberAttribute()>
    Public Shared _CantidadTope As Integer = 3000
    <DataMemberAttribute()>
    Public Shared _CantidadTopeS As String = "3.000"
    <DataMemberAttribute()>
    Public _Premios As List(Of Premio)

    <DataMemberAttribute()>
    Public Shared _NombreSot As String = "Gift Evento"
    ''' <summary>
    ''' Keys are lower-cased character names, so names differing only in case share one entry.
    ''' </summary>
    <DataMemberAttribute()>
    Public _Recolecciones As Dictionary(Of String, PjRecolector)
    <DataMemberAttribute()>
    Public _Ganadores As List(Of PjRecolector)

    Public Sub New()
        _Premios = New List(Of Premio)
        _Recolecciones = New Dictionary(Of String, PjRecolector)
        _Ganadores = New List(Of PjRecolector)
    End Sub

    ''' <summary>
    ''' Drops all progress and winners and closes the event; prizes stay as they are.
    ''' </summary>
    Public Sub Finalizar()
        Try
            _Ganadores.Clear()
            _Recolecciones.Clear()
            _Finalizado = True
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Resetear(ByVal FechaFin As Date)

        Try
            ' A date not after now leaves every field untouched, so a finished event stays
            ' finished.
            If FechaFin > Date.Now Then
                _Ganadores.Clear()
                _Recolecciones.Clear()
                _Finalizado = False

                _FechaFin = New Fecha(FechaFin)

            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Replaces the prize list with three entries, largest first, to line up with the at most three
    ''' entries in _Ganadores.
    ''' </summary>
    Public Sub SetearRegalos()

        Try

            _Premios.Clear()
            _Premios.Add(New Premio(200000, 200))
            _Premios.Add(New Premio(100000, 140))
            _Premios.Add(New Premio(50000, 110))
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True only on the call that brings a character to the cap; calls while the event is
    ''' closed, for an already completed character, that stay below the cap, or that throw (such as
    ''' a Nothing name at ToLower) return False.
    ''' </summary>
    Public Function SumarGifts(ByVal _Cantidad As Integer, ByVal _NombrePJ As String) As Boolean
        Dim _Resultado As Boolean = False
        Try

            If _Finalizado = True Then Return _Resultado

            _NombrePJ = _NombrePJ.ToLower

            If _Recolecciones.ContainsKey(_NombrePJ) = False Then
                _Recolecciones(_NombrePJ) = New PjRecolector
                _Recolecciones(_NombrePJ)._Nombre = _NombrePJ
            End If

            ' Completed characters are skipped, so their total and completion time never change
            ' afterwards.
            If _Recolecciones(_NombrePJ)._Completo = False Then
                _Recolecciones(_NombrePJ)._CantidadRecolectada += _Cantidad
                ' Example: a character at 2900 adding 250 reaches 3150, is clamped to 3000,
                ' stamped with the current time and marked complete.
                If _Recolecciones(_NombrePJ)._CantidadRecolectada >= _CantidadTope Then
                    _Recolecciones(_NombrePJ)._CantidadRecolectada = _CantidadTope
                    _Recolecciones(_NombrePJ)._FechaCompletado = New Fecha(Date.Now)
                    _Recolecciones(_NombrePJ)._Completo = True
                    ' The fourth and later completers are still marked complete but get no winner
                    ' slot; in practice the event closes once the third is added.
                    If _Ganadores.Count < 3 Then _Ganadores.Add(_Recolecciones(_NombrePJ))
                    _Resultado = True
                End If

            End If

            ' Rebuilds the dictionary with the ranking as its insertion order: highest total
            ' first, ties broken by earlier completion, while incomplete entries keep the default
            ' completion Fecha from PjRecolector; this runs even when nothing changed.
            _Recolecciones = _Recolecciones.OrderByDescending(Function(x) x.Value._CantidadRecolectada).ThenBy(Function(x) x.Value._FechaCompletado.ObtenerFecha).ToDictionary(Function(p) p.Key, Function(p) p.Value)

            ' Closing here makes every later call return False at the first check.
            If _Ganadores.Count >= 3 Then _Finalizado = True

        Catch ex As Exception

        End Try
        Return _Resultado
    End Function

    <DataContractAttribute()>
    Public Class PjRecolector
        <DataMemberAttribute()>
        Public _Nombre As String = ""
        <DataMemberAttribute()>
        Public _CantidadRecolectada As Integer = 0
        <DataMemberAttribute()>
        Public _Completo As Boolean = False
        <DataMemberAttribute()>
        Public _FechaCompletado As Fecha = New Fecha(New Date(2030, 1, 1))

    End Class

    <DataContractAttribute()>
    Public Class Premio

        <DataMemberAttribute()>
        Public _MonedasDeOro As Integer = 0
        <DataMemberAttribute()>
        Public _Trofeos As Integer = 0

        Public Sub New(ByVal Monedas As Integer, ByVal Trofeos As Integer)
            _MonedasDeOro = Monedas
            _Trofeos = Trofeos
        End Sub

    End Class


End Class

<DataContractAttribute()>
Public Class EventoRecoleccionBachs

    <DataMemberAttribute()>
    Public _Finalizado As Boolean = True
    <DataMemberAttribute()>
    Public _FechaFin As Fecha = New Fecha(New Date(2020, 1, 14, 0, 0, 0))
    ''' <summary>
    ''' Shared and independent of EventoRecolectarGifts._CantidadTope, so each event's cap can
    ''' differ.
    ''' </summary>
    <DataMemberAttribute()>
    Public Shared _CantidadTope As Integer = 3000
    <DataMemberAttribute()>
    Public Shared _CantidadTopeS As String = "3.000"
    <DataMemberAttribute()>
    Public _Premios As List(Of EventoRecolectarGifts.Premio)

    <DataMemberAttribute()>
    Public Shared _NombreSot As String = "Flor de Bach"
    <DataMemberAttribute()>
    Public _Recolecciones As Dictionary(Of String, EventoRecolectarGifts.PjRecolector)
    <DataMemberAttribute()>
    Public _Ganadores As List(Of EventoRecolectarGifts.PjRecolector)

    Public Sub New()
        _Premios = New List(Of EventoRecolectarGifts.Premio)
        _Recolecciones = New Dictionary(Of String, EventoRecolectarGifts.PjRecolector)
        _Ganadores = New List(Of EventoRecolectarGifts.PjRecolector)
    End Sub


    Public Sub Finalizar()
        Try
            _Ganadores.Clear()
            _Recolecciones.Clear()
            _Finalizado = True
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Resetear(ByVal FechaFin As Date)

        Try
            If FechaFin > Date.Now Then
                _Ganadores.Clear()
                _Recolecciones.Clear()
                _Finalizado = False

                _FechaFin = New Fecha(FechaFin)

            End If
        Catch ex As Exception

        End Try


    End Sub

    Public Sub SetearRegalos()

        Try

            _Premios.Clear()
            _Premios.Add(New EventoRecolectarGifts.Premio(100000, 50))
            _Premios.Add(New EventoRecolectarGifts.Premio(50000, 30))
            _Premios.Add(New EventoRecolectarGifts.Premio(25000, 15))
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same rules as SumarGifts: True only on the call that completes a character, False when
    ''' closed or on any caught exception.
    ''' </summary>
    Public Function SumarRecoleccion(ByVal _Cantidad As Integer, ByVal _NombrePJ As String) As Boolean
        Dim _Resultado As Boolean = False
        Try

            If _Finalizado = True Then Return _Resultado

            _NombrePJ = _NombrePJ.ToLower

            If _Recolecciones.ContainsKey(_NombrePJ) = False Then
                _Recolecciones(_NombrePJ) = New EventoRecolectarGifts.PjRecolector
                _Recolecciones(_NombrePJ)._Nombre = _NombrePJ
            End If

            If _Recolecciones(_NombrePJ)._Completo = False Then
                _Recolecciones(_NombrePJ)._CantidadRecolectada += _Cantidad
                If _Recolecciones(_NombrePJ)._CantidadRecolectada >= _CantidadTope Then
                    _Recolecciones(_NombrePJ)._CantidadRecolectada = _CantidadTope
                    _Recolecciones(_NombrePJ)._FechaCompletado = New Fecha(Date.Now)
                    _Recolecciones(_NombrePJ)._Completo = True
                    ' At most three winners are kept, in completion order.
                    If _Ganadores.Count < 3 Then _Ganadores.Add(_Recolecciones(_NombrePJ))
                    _Resultado = True
                End If

            End If

            ' Reorders by total descending, then by completion time, rebuilding the dictionary as
            ' in SumarGifts.
            _Recolecciones = _Recolecciones.OrderByDescending(Function(x) x.Value._CantidadRecolectada).ThenBy(Function(x) x.Value._FechaCompletado.ObtenerFecha).ToDictionary(Function(p) p.Key, Function(p) p.Value)

            ' Third winner closes this event; only Resetear with a future date reopens it.
            If _Ganadores.Count >= 3 Then _Finalizado = True

        Catch ex As Exception

        End Try
        Return _Resultado
    End Function



End Class
