' Serializable tally of dropped jewels by color, with one counter each, filled through SumarJoya
' and checked with TieneRegistros.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class JsonJoyasDropeadas

#Region "Variables Datamember"

    <DataMember()> Public _Verdes As Integer = 0
    <DataMember()> Public _Azules As Integer = 0
    <DataMember()> Public _Rojas As Integer = 0
    <DataMember()> Public _Divinas As Integer = 0

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' True when any counter is above zero. Counters at zero or below count as empty, so negative
    ''' totals read as no record.
    ''' </summary>
    Public Function TieneRegistros() As Boolean
        Dim tiene As Boolean = False
        Try
            If _Verdes > 0 Or _Azules > 0 Or _Rojas > 0 Or _Divinas > 0 Then
                tiene = True
            End If
        Catch ex As Exception

        End Try
        Return tiene
    End Function

    ''' <summary>
    ''' Adds the amount to the counter for the jewel type. A negative amount subtracts, and any
    ''' TipoJoya value outside the four cases changes nothing.
    ''' </summary>
    Public Sub SumarJoya(_Tipo As TipoJoya, _Cantidad As Integer)
        Try
            Select Case _Tipo
                Case TipoJoya.Verde
                    _Verdes += _Cantidad
                Case TipoJoya.Azul
                    _Azules += _Cantidad
                Case TipoJoya.Roja
                    _Rojas += _Cantidad
                Case TipoJoya.Divina
                    _Divinas += _Cantidad
            End Select
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
