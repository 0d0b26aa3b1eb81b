' Tracks which passive rewards a character has learned. The list is filled lazily with the two
' rewards of the character's class, and ids are marked learned from a slash-separated string.
' Aprendidas writes the learned ids back in that same format, so the string round-trips, and the
' query methods scan _Items for the _Aprendida flag.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class RecompensasPasivas

#Region "Variables Datamember"

    <DataMember()> Public _Items As List(Of RecompensaPasiva)

#End Region

#Region "Variables"

    ''' <summary>
    ''' Shared by every instance, so changing this list affects them all.
    ''' </summary>
    Public Shared _NivelesAparicion As New List(Of Integer) From {30, 55}

#End Region

#Region "Constructor"

    Public Sub New()
        _Items = New List(Of RecompensaPasiva)
    End Sub

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' The list is built only when it is empty, so a list already filled for one class is kept even
    ''' if another class is passed. Matching compares each id's text exactly with the split pieces:
    ''' '1/2/' splits into '1', '2' and '', which marks ids 1 and 2, while ' 1' would not match.
    ''' Marking only sets flags to True and never clears one.
    ''' </summary>
    Public Sub MarcarPasivasAprendidas(_PasivasElegidas As String, _TipoClase As Clases.Tipo)
        Try
            If _Items.Count <= 0 Then
                _Items = Recompensas(_TipoClase)
            End If
            Dim _ListaPasivasElegidas As List(Of String) = _PasivasElegidas.Split("/").ToList
            For Each _Pasiva As RecompensaPasiva In _Items
                If _ListaPasivasElegidas.Contains(_Pasiva._Id.ToString.Trim) Then
                    _Pasiva._Aprendida = True
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Function CantidadAprendidas() As Integer
        Dim cantidad As Integer = 0
        Try
            For Each recompensa As RecompensaPasiva In _Items
                If recompensa._Aprendida Then
                    cantidad += 1
                End If
            Next
        Catch ex As Exception

        End Try
        Return cantidad
    End Function

    ''' <summary>
    ''' The returned list is new, but its items are the same objects held in _Items, so changing one
    ''' changes the stored reward.
    ''' </summary>
    Public Function PasivasAprendidas() As List(Of RecompensaPasiva)
        Dim _Lista As New List(Of RecompensaPasiva)
        Try
            For Each recompensa As RecompensaPasiva In _Items
                If recompensa._Aprendida Then
                    _Lista.Add(recompensa)
                End If
            Next
        Catch ex As Exception

        End Try
        Return _Lista
    End Function

    ''' <summary>
    ''' Needs both a matching id and the learned flag, so an unlearned reward with that id gives
    ''' False.
    ''' </summary>
    Public Function PasivaAprendida(_Id As Integer) As Boolean
        Dim aprendida As Boolean = False
        Try
            For Each recompensa As RecompensaPasiva In _Items
                If recompensa._Aprendida And recompensa._Id = _Id Then
                    aprendida = True
                End If
            Next
        Catch ex As Exception

        End Try
        Return aprendida
    End Function

    ''' <summary>
    ''' Each learned id is followed by '/', so ids 3 and 4 give '3/4/', and no learned ids give an
    ''' empty string.
    ''' </summary>
    Public Function Aprendidas() As String
        Dim listap As String = ""
        Try
            For Each recompensa As RecompensaPasiva In _Items
                If recompensa._Aprendida Then
                    listap &= recompensa._Id & "/"
                End If
            Next
        Catch ex As Exception

        End Try
        Return listap
    End Function

#End Region

#Region "Shared"

    ''' <summary>
    ''' Each class gets two consecutive ids, from Guerrero with 1 and 2 up to Alquimista with 13 and
    ''' 14. A class with no case returns two separate placeholder rewards, each with id 0 and no
    ''' description.
    ''' </summary>
    Public Shared Function Recompensas(_TipoClase As Clases.Tipo) As List(Of RecompensaPasiva)
        Dim lista As New List(Of RecompensaPasiva)
        Try
            Dim pasiva, pasiva2 As New RecompensaPasiva(0, Clases.Tipo.Guerrero)
            Select Case _TipoClase
                Case Clases.Tipo.Guerrero
                    pasiva = New RecompensaPasiva(1, _TipoClase)
                    pasiva2 = New RecompensaPasiva(2, _TipoClase)
                Case Clases.Tipo.Brujo
                    pasiva = New RecompensaPasiva(3, _TipoClase)
                    pasiva2 = New RecompensaPasiva(4, _TipoClase)
                Case Clases.Tipo.Mago
                    pasiva = New RecompensaPasiva(5, _TipoClase)
                    pasiva2 = New RecompensaPasiva(6, _TipoClase)
                Case Clases.Tipo.Cazador
                    pasiva = New RecompensaPasiva(7, _TipoClase)
                    pasiva2 = New RecompensaPasiva(8, _TipoClase)
                Case Clases.Tipo.Hechicero
                    pasiva = New RecompensaPasiva(9, _TipoClase)
                    pasiva2 = New RecompensaPasiva(10, _TipoClase)
                Case Clases.Tipo.Nigromante
                    pasiva = New RecompensaPasiva(11, _TipoClase)
                    pasiva2 = New RecompensaPasiva(12, _TipoClase)
                Case Clases.Tipo.Alquimista
                    pasiva = New RecompensaPasiva(13, _TipoClase)
                    pasiva2 = New RecompensaPasiva(14, _TipoClase)
            End Select
            lista.Add(pasiva)
            lista.Add(pasiva2)
        Catch ex As Exception

        End Try
        Return lista
    End Function

#End Region

End Class
