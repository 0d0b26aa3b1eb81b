' Serializable tally of dropped elements, with one counter per element kind, added to through
' SumarElemento and checked with TieneRegistros.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class JsonElementosDropeados

#Region "Variables Datamember"

    <DataMember()> Public _Hielo As Integer = 0
    <DataMember()> Public _Fuego As Integer = 0
    <DataMember()> Public _Aire As Integer = 0
    <DataMember()> Public _Tierra As Integer = 0

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' True when any counter is positive. Counters at zero or below count as no record, so negative
    ''' totals read as empty.
    ''' </summary>
    Public Function TieneRegistros() As Boolean
        Dim tiene As Boolean = False
        Try
            If _Hielo > 0 Or _Fuego > 0 Or _Aire > 0 Or _Tierra > 0 Then
                tiene = True
            End If
        Catch ex As Exception

        End Try
        Return tiene
    End Function

    ''' <summary>
    ''' Adds the amount to the matching counter. A negative amount subtracts, and a TipoElemento
    ''' outside the four cases changes nothing.
    ''' </summary>
    Public Sub SumarElemento(_Tipo As TipoElemento, _Cantidad As Integer)
        Try
            Select Case _Tipo
                Case TipoElemento.Hielo
                    _Hielo += _Cantidad
                Case TipoElemento.Fuego
                    _Fuego += _Cantidad
                Case TipoElemento.Aire
                    _Aire += _Cantidad
                Case TipoElemento.Tierra
                    _Tierra += _Cantidad
            End Select
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
