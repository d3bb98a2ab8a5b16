''' <summary>
''' Data access for Client: the guests among the users, with their room and the date they were
''' registered.
''' </summary>
Public Class TaulaClient
    Inherits Taula

    Protected Overrides Function getNomTaula() As String
        Return "Client"
    End Function

    ' afegeix un client
    Public Function addClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer, ByVal Data As Date) As Boolean
        Return executa("INSERT INTO " + getNomTaula() + " (idUsuari, NumHabitacio, Data) VALUES (@idUsuari, @NumHabitacio, @Data)", _
                       parametre("idUsuari", idUsuari, DbType.String, 10), _
                       parametre("NumHabitacio", NumHabitacio, DbType.Int32), _
                       parametre("Data", Data, DbType.Date))
    End Function

    ' canvia l'habitació d'un client
    Public Function updateClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer) As Boolean
        Return executa("UPDATE " + getNomTaula() + " SET NumHabitacio=@NumHabitacio WHERE idUsuari=@idUsuari", _
                       parametre("NumHabitacio", NumHabitacio, DbType.Int32), _
                       parametre("idUsuari", idUsuari, DbType.String, 10))
    End Function

    ' elimina un client; l'usuari l'elimina TaulaUsuaris.deleteUsuari
    Public Function deleteClient(ByVal idUsuari As String) As Boolean
        Return executa("DELETE FROM " + getNomTaula() + " WHERE idUsuari=@idUsuari", _
                       parametre("idUsuari", idUsuari, DbType.String, 10))
    End Function

End Class
