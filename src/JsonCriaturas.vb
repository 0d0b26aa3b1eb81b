' Serializable wrapper holding a list of JsonCriatura entries, which starts empty.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class JsonCriaturas

#Region "Variables Datamember"

    <DataMember()> Public _Tipos As New List(Of JsonCriatura)

#End Region

#Region "Constructores"

    Public Sub New()

    End Sub

#End Region

End Class
