' Tracks and checks mission progress. Creep kill state is reset from the required counts, written
' to and read from text shaped like id/count pairs joined by commas, and raised by one per kill up
' to its target. MisionCompleta picks the check by _Caso and stores the result in the _Completa
' field. Each method swallows exceptions, which leaves a partial state or a false result.
Imports ISC = ClasesWeb.ISC

Partial Public Class Mision

    Public Sub SetearEstadoCreeps()
        Try
            ' Clearing first drops ids that are no longer required. Each required id then starts
            ' at zero, which SumarCreep needs because it only increments ids already present.
            _CreepsCantidadEstado.Clear()
            For Each _IdCantidadCreep As KeyValuePair(Of Integer, Integer) In _CreepsIdCantidad
                _CreepsCantidadEstado.Item(_IdCantidadCreep.Key) = 0
            Next

        Catch ex As Exception

        End Try
    End Sub

    Public Function CadenaEstadoCreeps() As String
        Dim _String As String = ""
        Try

            For Each _IdCantidadCreep As KeyValuePair(Of Integer, Integer) In _CreepsCantidadEstado
                If _String <> "" Then
                    _String = _String & ","
                End If
                ' Example: state 3→2 and 7→0 gives "3/2,7/0". An empty dictionary gives an empty
                ' string.
                _String = _String & _IdCantidadCreep.Key & "/" & _IdCantidadCreep.Value
            Next

        Catch ex As Exception

        End Try

        Return _String
    End Function

    Public Sub SetearEstadoCreepsDesdeCadena(ByVal _Cadena As String)
        Try
            _CreepsCantidadEstado.Clear()
            If _Cadena.Trim <> "" Then

                ' Pipes count as separators too, so "3/2|7/0" parses like "3/2,7/0".
                _Cadena = _Cadena.Replace("|", ",")

                For Each _Creep As String In _Cadena.Split(",")
                    Dim _IdCantidad() As String = _Creep.Split("/")
                    ' Pieces without a slash are skipped. The strings convert implicitly to an
                    ' integer key and value, and text that won't convert throws, so entries parsed
                    ' before it are kept and the rest are lost.
                    If _IdCantidad.Length > 1 Then
                        _CreepsCantidadEstado(_IdCantidad(0)) = _IdCantidad(1)
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Function MisionCompleta() As Boolean
        Dim _Completa As Boolean = False
        Try


            Select Case _Caso
                Case CasoMision.MatarCreeps
                    _Completa = True
                    ' Each required id must be present with a count at least its target, and a
                    ' missing id fails the check. An empty requirement dictionary counts as
                    ' complete.
                    For Each _Creep As KeyValuePair(Of Integer, Integer) In _CreepsIdCantidad
                        If _CreepsCantidadEstado.ContainsKey(_Creep.Key) Then
                            If _CreepsCantidadEstado(_Creep.Key) < _Creep.Value Then
                                _Completa = False
                                Exit For
                            End If
                        Else
                            _Completa = False
                            Exit For
                        End If
                    Next


                Case CasoMision.DescubrirLugar
                    _Completa = _LugarDescubierto

                Case CasoMision.MatarMiniBosses
                    ' These counter checks use >=, so a target of zero is met at once.
                    If _MiniBossesMatados >= _MiniBossesPorMatar Then
                        _Completa = True
                    End If

                Case CasoMision.FusionarJoya
                    If _JoyasFusionadas >= _JoyasPorFusionar Then
                        _Completa = True
                    End If

                Case CasoMision.FusionarElemento
                    If _ElementosFusionados >= _ElementosPorFusionar Then
                        _Completa = True
                    End If

                Case CasoMision.MooMooGanados
                    If _MooMooGanados >= _MooMooPorGanar Then
                        _Completa = True
                    End If

                Case CasoMision.CraftearTinte
                    If _CraftTinteRealizados >= _CraftTinte Then _Completa = True

            End Select

            ' Only a pass without an exception stores the result in the field. Kinds with no case
            ' here, such as Nada, store False.
            Me._Completa = _Completa


        Catch ex As Exception
            _Completa = False
        End Try

        Return _Completa
    End Function

    Public Function SumarCreep(_IdCreep As Integer) As Boolean

        Dim _Sumada As Boolean = False

        Try

            If _CreepsIdCantidad.ContainsKey(_IdCreep) Then
                If _CreepsCantidadEstado.ContainsKey(_IdCreep) Then
                    ' Counts stop at the target, so extra kills return False. An id missing from
                    ' the state dictionary is also refused until the state is reset or loaded.
                    If _CreepsCantidadEstado(_IdCreep) < _CreepsIdCantidad(_IdCreep) Then
                        _CreepsCantidadEstado(_IdCreep) += 1 : _Sumada = True
                    End If
                End If
            End If

        Catch ex As Exception
            _Sumada = False
        End Try

        Return _Sumada

    End Function

End Class
