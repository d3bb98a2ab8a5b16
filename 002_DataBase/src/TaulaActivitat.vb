Imports System.Data.Common

''' <summary>
''' Data access for the Activitat table: one row per activity, with the places still free on it.
''' </summary>
Public Class TaulaActivitat
    Inherits Taula

    Protected Overrides Function getNomTaula() As String
        Return "Activitat"
    End Function

    ' retorna totes les activitats ordenades per descripcio
    Public Function getTotesActivitatsOrdenadesPerDescripcio() As DataTable
        Return consulta("SELECT * FROM " + getNomTaula() + " ORDER BY Descripcio")
    End Function

    ' retorna les activitats ordenades de més a menys places disponibles
    Public Function getActivitatsOrdenadesDisponibles() As DataTable
        Return consulta("SELECT * FROM " + getNomTaula() + " ORDER BY NumPlaces DESC")
    End Function

    ' retorna una activitat en funció de la seva id
    Public Function getActivitat(ByVal idActivitat As Integer) As DataTable
        Return consulta("SELECT * FROM " + getNomTaula() + " WHERE idActivitat=@idActivitat", _
                        parametre("idActivitat", idActivitat, DbType.Int32))
    End Function

    ' Fills a DataTable named after the table; an error is logged and gives Nothing, as in TaulaRecurs.
    Private Function consulta(ByVal sql As String, ByVal ParamArray parametres() As DbParameter) As DataTable
        Try
            Dim con As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = sql
            cmd.Connection = con
            cmd.Parameters.AddRange(parametres)

            Dim res As New DataTable(getNomTaula())
            Dim da As DbDataAdapter = getDbDataAdapter()
            da.SelectCommand = cmd
            da.Fill(res)
            da.Dispose()
            cmd.Dispose()
            con.Dispose()
            Return res
        Catch ex As Exception
            LogManager.LogManager.escriuLogException(ex)
            Return Nothing
        End Try
    End Function

    ' afegeix una nova activitat
    Public Function addActivitat(ByVal Descripcio As String, ByVal NumPlaces As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean
        Return executa("INSERT INTO " + getNomTaula() + " (Descripcio, NumPlaces, Data, Hora) VALUES (@Descripcio, @NumPlaces, @Data, @Hora)", _
                       parametre("Descripcio", Descripcio, DbType.String, 150), _
                       parametre("NumPlaces", NumPlaces, DbType.Int32), _
                       parametre("Data", Data, DbType.Date), _
                       parametre("Hora", Convert.ToDateTime(Convert.ToString(Hora)), DbType.Time))
    End Function

    ' actualitza les dades d'una activitat
    Public Function updateActivitat(ByVal idActivitat As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean
        Return executa("UPDATE " + getNomTaula() + " SET Descripcio=@Descripcio, NumPlaces=@NumPlaces, Data=@Data, Hora=@Hora WHERE idActivitat=@idActivitat", _
                       parametre("Descripcio", Descripcio, DbType.String, 150), _
                       parametre("NumPlaces", NumPlaces, DbType.Int32), _
                       parametre("Data", Data, DbType.Date), _
                       parametre("Hora", Convert.ToDateTime(Convert.ToString(Hora)), DbType.Time), _
                       parametre("idActivitat", idActivitat, DbType.Int32))
    End Function

    ' elimina una activitat; les seves reserves les elimina TaulaReservaActivitat.deleteResActRelacionades
    Public Function deleteActivitat(ByVal idActivitat As Integer) As Boolean
        Return executa("DELETE FROM " + getNomTaula() + " WHERE idActivitat=@idActivitat", _
                       parametre("idActivitat", idActivitat, DbType.Int32))
    End Function

    ' posa les places disponibles d'una activitat, les que queden després d'una reserva
    Public Function updateActPlaces(ByVal idActivitat As Integer, ByVal NumPlaces As Integer) As Boolean
        Return executa("UPDATE " + getNomTaula() + " SET NumPlaces=@NumPlaces WHERE idActivitat=@idActivitat", _
                       parametre("NumPlaces", NumPlaces, DbType.Int32), _
                       parametre("idActivitat", idActivitat, DbType.Int32))
    End Function

End Class
