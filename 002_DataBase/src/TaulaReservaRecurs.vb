' Stores and looks up resource bookings in ReservaRecurs, each row holding a resource, a client, a
' date and a time. recursDisponible counts the bookings in one resource slot, and addReservaRecurs
' inserts without looking at that count. The slot lookup and the single delete compare date and
' time as text, with CONVERT on the server and a formatted string on the client, while the insert
' sends typed Date and Time values. The two bulk deletes remove all bookings of a client or of a
' resource. Every writer runs in its own transaction and gives True only if rows were affected.
Imports System.Data.Common
Imports LogManager

Public Class TaulaReservaRecurs
    Inherits Taula

    Protected Overrides Function getNomTaula() As String
        Return "ReservaRecurs"
    End Function

    ' retorna totes les reserves de recursos ordenades per Data i Hora
    Public Function getTotesReservesRecursPerDataHora() As DataTable
        Try
            Dim con As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            ' Fill opens and closes the connection itself; rows are sorted by Data, then by Hora
            ' within the same date.
            cmd.CommandText = "SELECT * FROM " + getNomTaula() + " ORDER BY Data, Hora"
            cmd.Connection = con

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

    ' retorna quantes reserves té un determinat recurs a una data i hora
    Public Function recursDisponible(ByVal Recurs As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As DataTable
        Try
            Dim con As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            ' Both sides are compared as text: the column values are converted on the server and
            ' the parameters are built as strings below, so the two must yield identical text for
            ' a booking to count. COUNT with no GROUP BY gives exactly one row, in a column named
            ' quants.
            cmd.CommandText = "SELECT COUNT(Recurs) quants FROM " + getNomTaula() + " WHERE Recurs=@Recurs AND CONVERT(CHAR(10),Data,3)=@Data AND CONVERT(CHAR(5),Hora)=@Hora"
            cmd.Connection = con

            Dim pRecurs As DbParameter = getDbParameter()
            pRecurs.ParameterName = "Recurs"
            pRecurs.Value = Recurs
            pRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pRecurs)

            Dim pData As DbParameter = getDbParameter()
            pData.ParameterName = "Data"
            ' Must match style 3, with two digits each for day, month and year. The "/" is
            ' quoted, as a bare "/" in a .NET format is the current culture's date separator.
            pData.Value = Format(Data, "dd'/'MM'/'yy")
            pData.DbType = DbType.String
            pData.Size = 10
            cmd.Parameters.Add(pData)

            Dim pHora As DbParameter = getDbParameter()
            pHora.ParameterName = "Hora"
            ' For a span under one day, TimeSpan.ToString gives hh:mm:ss, so 9 h 30 min becomes
            ' 09:30:00 and Mid keeps 09:30; a span of a day or more starts with the day count, and
            ' the first five characters are then different text.
            pHora.Value = Mid(Convert.ToString(Hora), 1, 5)
            pHora.DbType = DbType.String
            pHora.Size = 5
            cmd.Parameters.Add(pHora)

            Dim res As New DataTable(getNomTaula())
            Dim da As DbDataAdapter = getDbDataAdapter()
            da.SelectCommand = cmd
            da.Fill(res)
            da.Dispose()
            cmd.Dispose()
            con.Dispose()
            ' A free slot yields one row with quants equal to 0, not an empty table; Nothing means
            ' the query failed.
            Return res
        Catch ex As Exception
            LogManager.LogManager.escriuLogException(ex)
            Return Nothing
        End Try
    End Function

    ' afgeix una nova reserva de recurs
    Public Function addReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "INSERT INTO " + getNomTaula() + " (Recurs, Client, Data, Hora) VALUES (@Recurs, @Client, @Data, @Hora)"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pRecurs As DbParameter = getDbParameter()
            pRecurs.ParameterName = "Recurs"
            pRecurs.Value = Recurs
            pRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pRecurs)

            Dim pClient As DbParameter = getDbParameter()
            pClient.ParameterName = "Client"
            pClient.Value = Client
            pClient.DbType = DbType.String
            pClient.Size = 10
            cmd.Parameters.Add(pClient)

            Dim pData As DbParameter = getDbParameter()
            pData.ParameterName = "Data"
            ' Sent as a typed Date, unlike the text form used by the lookup and the single delete.
            pData.Value = Data
            pData.DbType = DbType.Date
            cmd.Parameters.Add(pData)

            Dim pHora As DbParameter = getDbParameter()
            pHora.ParameterName = "Hora"
            ' The span goes through text: 09:30:00 is parsed by Convert.ToDateTime as that time of
            ' day on the current date, then sent as DbType.Time.
            pHora.Value = Convert.ToDateTime(Convert.ToString(Hora))
            pHora.DbType = DbType.Time
            cmd.Parameters.Add(pHora)

            cmd.Prepare()
            ' True when the row was written; a rejected value or a failed parse of the time ends
            ' in the Catch and gives False.
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()

            Return r
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " + ex.Message + Environment.NewLine + ex.StackTrace)
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function


    ' elimina una reserva de recurs
    Public Function deleteReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' Matches the slot the same way recursDisponible counts it, so it removes every
            ' booking of this client on this resource whose date and time text match, which can be
            ' more than one row.
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE Recurs=@Recurs AND Client=@Client AND CONVERT(CHAR(10),Data,3)=@Data AND CONVERT(CHAR(5),Hora)=@Hora"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pRecurs As DbParameter = getDbParameter()
            pRecurs.ParameterName = "Recurs"
            pRecurs.Value = Recurs
            pRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pRecurs)

            Dim pClient As DbParameter = getDbParameter()
            pClient.ParameterName = "Client"
            pClient.Value = Client
            pClient.DbType = DbType.String
            pClient.Size = 10
            cmd.Parameters.Add(pClient)

            Dim pData As DbParameter = getDbParameter()
            pData.ParameterName = "Data"
            ' Built exactly as in recursDisponible, so a booking that the count finds is also
            ' matched here.
            pData.Value = Format(Data, "dd'/'MM'/'yy")
            pData.DbType = DbType.String
            pData.Size = 10
            cmd.Parameters.Add(pData)

            Dim pHora As DbParameter = getDbParameter()
            pHora.ParameterName = "Hora"
            pHora.Value = Mid(Convert.ToString(Hora), 1, 5)
            pHora.DbType = DbType.String
            pHora.Size = 5
            cmd.Parameters.Add(pHora)

            cmd.Prepare()
            ' False when nothing matched, for example when the time differs from the stored one in
            ' its hours or minutes.
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()

            Return r
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " + ex.Message + Environment.NewLine + ex.StackTrace)
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function

    ' elimina totes les reserves d'un determinat client
    Public Function deleteResRecursosClient(ByVal Client As String) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' Removes every booking of the client on all resources.
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE Client=@Client"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pClient As DbParameter = getDbParameter()
            pClient.ParameterName = "Client"
            pClient.Value = Client
            pClient.DbType = DbType.String
            pClient.Size = 10
            cmd.Parameters.Add(pClient)

            cmd.Prepare()
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()

            Return r
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " + ex.Message + Environment.NewLine + ex.StackTrace)
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function

    ' elimina totes les reserves d'un determinat recurs
    Public Function deleteReservesRecurs(ByVal Recurs As Integer) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' Removes every booking of the resource for all clients and dates; a resource with no
            ' bookings gives False.
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE Recurs=@Recurs"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pRecurs As DbParameter = getDbParameter()
            pRecurs.ParameterName = "Recurs"
            pRecurs.Value = Recurs
            pRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pRecurs)

            cmd.Prepare()
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()

            Return r
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " + ex.Message + Environment.NewLine + ex.StackTrace)
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function

End Class
