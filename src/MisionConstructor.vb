' Builds a mission of a given kind and copies it. ObtenerInstancia shallow-copies every field,
' then replaces the return location and the kill-progress dictionary, so the lists and other
' dictionaries stay shared with the original.
Imports ClasesWeb.ISC
Partial Public Class Mision

    Public Sub New(ByVal Caso As CasoMision)

        Try
            _Caso = Caso

        Catch ex As Exception

        End Try

    End Sub

    Public Function ObtenerInstancia() As Mision
        Dim _Instancia As New Mision(_Caso)
        Try

            _Instancia = CType(Me.MemberwiseClone(), Mision)

            _Instancia._UbicacionRetorno = _UbicacionRetorno.ObtenerInstancia

            _Instancia._CreepsCantidadEstado = _CreepsCantidadEstado.ToDictionary(Function(p) p.Key, Function(p) p.Value)


        Catch ex As Exception
            _Instancia = New Mision(_Caso)
        End Try

        Return _Instancia
    End Function

End Class
