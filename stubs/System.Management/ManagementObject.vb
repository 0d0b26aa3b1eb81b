' Stand-in for Windows' WMI (System.Management), used off Windows: one object of a query's answer,
' whose properties are read by name.

Public Class ManagementObject
    Implements IDisposable

    Friend _Propiedades As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Property names match ignoring case. An unknown name throws, as WMI does.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal _Nombre As String) As Object
        Get
            Return _Propiedades(_Nombre)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            _Propiedades.Clear()
        Catch ex As Exception

        End Try
    End Sub

End Class
