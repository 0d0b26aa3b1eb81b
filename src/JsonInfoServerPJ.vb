' Serializable per-character log holding a name, an IP, the received and sent packets, and a
' counter per command.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class JsonInfoServerPJ

#Region "Variables Datamember"

    <DataMember()> Public _Nombre As String = ""
    <DataMember()> Public _IP As String = ""
    <DataMember()> Public _PaquetesRecibidos As New List(Of String)
    <DataMember()> Public _PaquetesEnviados As New List(Of String)
    <DataMember()> Public _ComandosRecibidos As New Dictionary(Of String, Integer)

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' Only the two packet lists are checked, so entries in _ComandosRecibidos alone still give
    ''' False.
    ''' </summary>
    Public Function TieneRegistros() As Boolean
        Dim tiene As Boolean = False
        Try
            If _PaquetesRecibidos.Count > 0 Or _PaquetesEnviados.Count > 0 Then
                tiene = True
            End If
        Catch ex As Exception

        End Try
        Return tiene
    End Function

    ''' <summary>
    ''' Clears the packet lists but keeps _ComandosRecibidos, the name and the IP.
    ''' </summary>
    Public Sub Limpiar()
        Try
            _PaquetesRecibidos.Clear()
            _PaquetesEnviados.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' MemberwiseClone is shallow, so the copy shares the same lists and dictionary, and a later
    ''' Limpiar on either object empties both.
    ''' </summary>
    Public Function ObtenerInstancia() As JsonInfoServerPJ
        Dim _Instancia As New JsonInfoServerPJ
        Try
            _Instancia = CType(Me.MemberwiseClone(), JsonInfoServerPJ)
        Catch ex As Exception
            _Instancia = New JsonInfoServerPJ
        End Try
        Return _Instancia
    End Function

#End Region

End Class
