' Describes one passive reward by id and class, taking its text from a shared table of
' descriptions keyed 1 to 14. Construir fills the table, and the constructor runs it on demand
' when the requested id is missing, so no setup call is needed before creating rewards. The table
' is shared by every instance and is not a data member. Only the copied _Descripcion travels with
' serialization.
#Region "Imports"

Imports System.Runtime.Serialization

#End Region

<DataContract()> _
Public Class RecompensaPasiva

#Region "Variables Datamember"

    <DataMember()> Public _Id As Integer = 0
    <DataMember()> Public _Descripcion As String = ""
    <DataMember()> Public _TipoClase As Clases.Tipo = Clases.Tipo.Guerrero
    <DataMember()> Public _Aprendida As Boolean = False

#End Region

#Region "Variables"

    ''' <summary>
    ''' Shared lookup from reward id to description text, which stays empty until Construir runs.
    ''' </summary>
    Public Shared _Descripciones As New Dictionary(Of Integer, String)

#End Region

#Region "Constructores"

    ''' <summary>
    ''' Assigning by index rather than with Add means a second run overwrites the same fourteen
    ''' entries instead of throwing on duplicates.
    ''' </summary>
    Public Shared Sub Construir()
        Try
            _Descripciones(1) = "Aumenta +15 la Fuerza con cada daño recibido. Cada stack dura 30 segundos y se permiten hasta 60 stacks."
            _Descripciones(2) = "Cada 1 segundo, provoca un Daño Físico (7% de la Fuerza Total) a los enemigos comprendidos en un radio de hasta 3 tiles."
            _Descripciones(3) = "Adiciona permanentemente 15% de chances de stunear al enemigo, durante 2 segundos, en cada golpe dado."
            _Descripciones(4) = "Brinda permanentemente un plus de 10% de Robo de Vida, basado en el daño provocado. También brinda un 20% de chances de que al atacar, provoque un mega golpe a todos los enemigos que están a su alrededor."
            _Descripciones(5) = "Adiciona un plus del 75% del Daño Físico cuando ataca por atrás."
            _Descripciones(6) = "Aumenta +10 el Daño Físico en cada golpe dado. Cada stack dura 60 segundos y se permiten hasta 30 stacks."
            _Descripciones(7) = "Aumenta +10 la Agilidad en cada golpe dado. Cada stack dura 30 segundos y se permiten hasta 60 stacks."
            _Descripciones(8) = "Cada 5 ataques, provoca un disparo múltiple que impacta en todos los enemigos dentro de su rango."
            _Descripciones(9) = "En cada hechizo lanzado, existe un 5% de chances de hacerse Invisible durante 3 segundos."
            _Descripciones(10) = "Brinda un 15% de chances que el hechizo lanzado impacte a todos los enemigos dentro de su rango, aumentando también 100 puntos la Inteligencia durante 20 segundos. Se permiten hasta 10 stacks."
            _Descripciones(11) = "Al lanzar un hechizo de daño, existe un 10% de chances de invocar una tropilla de esqueletos, los cuales lucharán con el brujo durante 30 segundos."
            _Descripciones(12) = "En cada ataque realizado, reduce 20 puntos la Defensa Física y Mágica del oponente. Cada stack dura 20 segundos y se permiten hasta 10 stacks."
            _Descripciones(13) = "Brinda un 20% (del daño provocado) de Robo de Vida, tanto a él como a todos los aliados comprendidos en un radio de hasta 6 tiles."
            _Descripciones(14) = "Luego de atacar físicamente a un enemigo, le deja sangrando provocándole daños (50% del daño inicial) cada 1 segundo, durante 10 segundos."
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An id of zero or below leaves every field at its default (id 0, Guerrero, empty text), and
    ''' RecompensasPasivas uses this as a placeholder. For an id the table still lacks after
    ''' Construir, such as 15, the lookup throws after _Id and _TipoClase are set, so the reward
    ''' keeps its id but has an empty description.
    ''' </summary>
    Public Sub New(Id As Integer, TipoClase As Clases.Tipo)
        Try
            If Id > 0 Then
                If Not _Descripciones.ContainsKey(Id) Then
                    Construir()
                End If
                _Id = Id
                _TipoClase = TipoClase
                _Descripcion = _Descripciones(Id)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
