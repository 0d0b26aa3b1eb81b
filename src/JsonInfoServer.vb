' Serializable bundle that groups the jewel drop tally and the element drop tally.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class JsonInfoServer

#Region "Variables Datamember"

    <DataMember()> Public _JoyasDropeadas As New JsonJoyasDropeadas
    <DataMember()> Public _ElementosDropeados As New JsonElementosDropeados

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' True when either tally reports a positive counter. Both are checked, and an exception from
    ''' either leaves the result as it was set so far.
    ''' </summary>
    Public Function TieneRegistros() As Boolean
        Dim tiene As Boolean = False
        Try
            If _JoyasDropeadas.TieneRegistros Then
                tiene = True
            End If
            If _ElementosDropeados.TieneRegistros Then
                tiene = True
            End If
        Catch ex As Exception

        End Try
        Return tiene
    End Function

#End Region

End Class
