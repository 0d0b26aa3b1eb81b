''' <summary>
''' Data contract container for a list of bug reports. Each report carries the reporter's name and
''' email, title, description, report and fix dates as text, fix and bug flags, an admin reply and
''' an integer id. JsonBug can return a copy of itself.
''' </summary>
<System.Runtime.Serialization.DataContract()> Public Class JsonBugs
   <System.Runtime.Serialization.DataMember()> Public _Items As New List(Of JsonBug)
End Class
<System.Runtime.Serialization.DataContract()> Public Class JsonBug
   <System.Runtime.Serialization.DataMember()> Public _NombrePJ As String
   <System.Runtime.Serialization.DataMember()> Public _EmailPJ As String
   <System.Runtime.Serialization.DataMember()> Public _Titulo As String
   <System.Runtime.Serialization.DataMember()> Public _Descripcion As String
   <System.Runtime.Serialization.DataMember()> Public _FechaReporte As String
   <System.Runtime.Serialization.DataMember()> Public _Corregido As Boolean
   <System.Runtime.Serialization.DataMember()> Public _FechaCorregido As String
   <System.Runtime.Serialization.DataMember()> Public _EsBug As Boolean
   <System.Runtime.Serialization.DataMember()> Public _RespuestaAdmin As String
   <System.Runtime.Serialization.DataMember()> Public _Id As Integer
   Public Function ObtenerInstancia() As JsonBug
       Dim _Sal As JsonBug = New JsonBug
       Try
           ' Every field is a string, Boolean or Integer, so the member-wise copy shares nothing
           ' mutable with the original.
           _Sal = Me.MemberwiseClone
       Catch ex As Exception
           ' On failure a blank report is returned instead of Nothing.
           _Sal = New JsonBug
       End Try
       Return _Sal
   End Function
End Class
