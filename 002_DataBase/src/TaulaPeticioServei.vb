''' <summary>
''' Data access for PeticioServei: one row per request of a service by a client, for a Data at an
''' Hora. A request is known by all four values.
''' </summary>
Public Class TaulaPeticioServei
    Inherits Taula

    Protected Overrides Function getNomTaula() As String
        Return "PeticioServei"
    End Function

    ' afegeix una nova petició de servei
    Public Function addPeticio(ByVal Servei As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean
        Return executa("INSERT INTO " + getNomTaula() + " (Servei, Client, Data, Hora) VALUES (@Servei, @Client, @Data, @Hora)", _
                       parametre("Servei", Servei, DbType.Int32), _
                       parametre("Client", Client, DbType.String, 10), _
                       parametre("Data", Data, DbType.Date), _
                       parametre("Hora", Convert.ToDateTime(Convert.ToString(Hora)), DbType.Time))
    End Function

    ' elimina la petició d'un servei i un client a una data i hora
    Public Function deletePeticio(ByVal Servei As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean
        Return executa("DELETE FROM " + getNomTaula() + " WHERE Servei=@Servei AND Client=@Client AND Data=@Data AND Hora=@Hora", _
                       parametre("Servei", Servei, DbType.Int32), _
                       parametre("Client", Client, DbType.String, 10), _
                       parametre("Data", Data, DbType.Date), _
                       parametre("Hora", Convert.ToDateTime(Convert.ToString(Hora)), DbType.Time))
    End Function

    ' elimina totes les peticions d'un client
    Public Function deletePeticionsClient(ByVal Client As String) As Boolean
        Return executa("DELETE FROM " + getNomTaula() + " WHERE Client=@Client", _
                       parametre("Client", Client, DbType.String, 10))
    End Function

    ' elimina totes les peticions d'un servei
    Public Function deletePeticionsServei(ByVal Servei As Integer) As Boolean
        Return executa("DELETE FROM " + getNomTaula() + " WHERE Servei=@Servei", _
                       parametre("Servei", Servei, DbType.Int32))
    End Function

End Class
