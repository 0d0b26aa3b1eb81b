' Serializable registry of Inscripto records keyed by string, each carrying a state, a code,
' whether a gift was given and the date it was given.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class InscriptosApertura2020

#Region "Variables Datamember"

    <DataMember()> Public _Correos As New Dictionary(Of String, Inscripto)

#End Region

#Region "Enumeraciones"
    ''' <summary>
    ''' EnumMember marks each value for the data contract serializer, which fails on an enum value
    ''' that lacks the mark.
    ''' </summary>
    <DataContract()> _
    Public Enum Estado
        <EnumMember()> Nada = 0
        <EnumMember()> Esperando = 1
        <EnumMember()> Inscripto = 2
    End Enum
#End Region

#Region "Clases Embebidas"

    <DataContract()> _
    Public Class Inscripto
        <DataMember()> Public _Correo As String = ""
        <DataMember()> Public _Estado As InscriptosApertura2020.Estado = InscriptosApertura2020.Estado.Nada
        <DataMember()> Public _Codigo As String = ""
        <DataMember()> Public _RegaloDado As Boolean = False
        <DataMember()> Public _FechaRegalado As Fecha = New Fecha
    End Class

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

#End Region

End Class
