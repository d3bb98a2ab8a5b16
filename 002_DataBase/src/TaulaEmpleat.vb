''' <summary>
''' Data access for Empleat: the users who are staff.
''' </summary>
Public Class TaulaEmpleat
    Inherits Taula

    Protected Overrides Function getNomTaula() As String
        Return "Empleat"
    End Function

    ' afegeix un empleat
    Public Function addEmpleat(ByVal idUsuari As String) As Boolean
        Return executa("INSERT INTO " + getNomTaula() + " (idUsuari) VALUES (@idUsuari)", _
                       parametre("idUsuari", idUsuari, DbType.String, 10))
    End Function

    ' elimina un empleat; l'usuari l'elimina TaulaUsuaris.deleteUsuari
    Public Function deleteEmpleat(ByVal idUsuari As String) As Boolean
        Return executa("DELETE FROM " + getNomTaula() + " WHERE idUsuari=@idUsuari", _
                       parametre("idUsuari", idUsuari, DbType.String, 10))
    End Function

End Class
