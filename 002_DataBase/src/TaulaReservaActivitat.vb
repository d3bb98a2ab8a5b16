' Keeps the bookings of activities in ReservaActivitat and, on two of its delete paths, gives the
' booked places back to Activitat.NumPlaces. Each method gets its own connection; the writers run
' their statements inside one transaction per call, so a refund and its delete commit together at
' a single Commit. Both refunding deletes read the booked Places before running the DELETE that
' removes those rows, and that order is what makes the refund possible. addReservaActivitat and
' deleteResActRelacionades touch only the booking table and leave Activitat.NumPlaces unchanged.
' Every writer reports True only when its final statement affected rows.
Imports System.Data.Common
Imports LogManager

Public Class TaulaReservaActivitat
    Inherits Taula

    Protected Overrides Function getNomTaula() As String
        Return "ReservaActivitat"
    End Function

    ' retorna totes les reserves d'activitats ordenades per activitats
    Public Function getTotesReservesActivitats() As DataTable
        ' Fill opens and closes the connection itself; rows are sorted by the Activitat value
        ' alone.
        Try
            Dim con As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "SELECT * FROM " + getNomTaula() + " ORDER BY Activitat"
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
            ' Nothing signals a failure here, while an empty table means there are no bookings.
            Return Nothing
        End Try
    End Function

    ' afgeix una nova reserva d'activitat
    Public Function addReservaActivitat(ByVal Activitat As Integer, ByVal Client As String, ByVal Places As Integer) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' Inserting does not lower Activitat.NumPlaces, while deleteReservaActivitat and
            ' deleteReservesActClient both raise it by the booked Places.
            cmd.CommandText = "INSERT INTO " + getNomTaula() + " (Activitat, Client,Places) VALUES (@Activitat, @Client, @Places)"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pActivitat As DbParameter = getDbParameter()
            pActivitat.ParameterName = "Activitat"
            pActivitat.Value = Activitat
            pActivitat.DbType = DbType.Int32
            cmd.Parameters.Add(pActivitat)

            Dim pPlaces As DbParameter = getDbParameter()
            pPlaces.ParameterName = "Places"
            pPlaces.Value = Places
            pPlaces.DbType = DbType.Int32
            cmd.Parameters.Add(pPlaces)

            Dim pClient As DbParameter = getDbParameter()
            pClient.ParameterName = "Client"
            pClient.Value = Client
            pClient.DbType = DbType.String
            pClient.Size = 10
            cmd.Parameters.Add(pClient)

            cmd.Prepare()
            ' True when the booking row was written; a database error such as a rejected value
            ' lands in the Catch and gives False.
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

    ' elimina una reserva d'activitat i incrementa el número de places disponibles
    Public Function deleteReservaActivitat(ByVal Activitat As Integer, ByVal Client As String) As Boolean
        ' Declared before the Try so that the Catch can roll back a transaction that had already
        ' begun when the failure happened.
        Dim tran As DbTransaction = Nothing
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            tran = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            Dim cmd2 As DbCommand = getDbCommand()
            ' Runs before the DELETE because the subquery reads Places from the very booking
            ' rows that the DELETE removes: the client's bookings on this activity alone, added
            ' up, and 0 when there are none.
            cmd2.CommandText = "UPDATE Activitat SET NumPlaces=NumPlaces+(SELECT COALESCE(SUM(Places), 0) FROM ReservaActivitat WHERE Activitat=@Activitat AND Client=@Client) WHERE idActivitat=@Activitat"
            cmd2.Connection = con
            cmd2.Transaction = tran

            Dim pActivitat2 As DbParameter = getDbParameter()
            pActivitat2.ParameterName = "Activitat"
            pActivitat2.Value = Activitat
            pActivitat2.DbType = DbType.Int32
            cmd2.Parameters.Add(pActivitat2)

            Dim pClient2 As DbParameter = getDbParameter()
            pClient2.ParameterName = "Client"
            pClient2.Value = Client
            pClient2.DbType = DbType.String
            pClient2.Size = 10
            cmd2.Parameters.Add(pClient2)

            cmd2.Prepare()
            ' The row count is not checked: if no Activitat row has this id, nothing is refunded
            ' and the method goes on to the DELETE.
            cmd2.ExecuteNonQuery()
            cmd2.Dispose()

            ' Removes every booking of this client on this activity, the same rows the refund just
            ' added up. Example: bookings of 2 and 3 places raise NumPlaces by 5, then both rows
            ' go and the method returns True.
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE Activitat=@Activitat AND Client=@Client"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pActivitat As DbParameter = getDbParameter()
            pActivitat.ParameterName = "Activitat"
            pActivitat.Value = Activitat
            pActivitat.DbType = DbType.Int32
            cmd.Parameters.Add(pActivitat)

            Dim pClient As DbParameter = getDbParameter()
            pClient.ParameterName = "Client"
            pClient.Value = Client
            pClient.DbType = DbType.String
            pClient.Size = 10
            cmd.Parameters.Add(pClient)

            cmd.Prepare()
            ' With no matching bookings the refund added 0 and this deletes nothing, so the method
            ' commits and returns False.
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()

            Return r
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " + ex.Message + Environment.NewLine + ex.StackTrace)
            ' The rollback undoes the refund when the DELETE or the Commit fails after it; an
            ' error from Rollback itself is swallowed so the method still ends in False.
            If Not tran Is Nothing Then
                Try
                    tran.Rollback()
                Catch ex2 As Exception
                End Try
            End If
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function

    ' elimina les reserves d'activitats relacionades amb una determinada activitat
    Public Function deleteResActRelacionades(ByVal Activitat As Integer) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' Deletes every booking of the activity without adding any places back to Activitat.
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE Activitat=@Activitat"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pActivitat As DbParameter = getDbParameter()
            pActivitat.ParameterName = "Activitat"
            pActivitat.Value = Activitat
            pActivitat.DbType = DbType.Int32
            cmd.Parameters.Add(pActivitat)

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

    ' elimina les reserves d'activitat d'un determinat client incrementant els places disponibles de les activitats
    Public Function deleteReservesActClient(ByVal Client As String) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' Built first but executed last: the SELECT below must read the client's bookings
            ' before this DELETE removes them.
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE Client=@Client"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim cmd2 As DbCommand = getDbCommand()
            ' Shares the connection and transaction with the refunds and the DELETE, so they all
            ' commit together at tran.Commit.
            cmd2.CommandText = "SELECT Activitat, Places FROM ReservaActivitat WHERE Client=@Client"
            cmd2.Connection = con
            cmd2.Transaction = tran

            Dim pClient2 As DbParameter = getDbParameter()
            pClient2.ParameterName = "Client"
            pClient2.Value = Client
            pClient2.DbType = DbType.String
            pClient2.Size = 10
            cmd2.Parameters.Add(pClient2)

            Dim taula As New DataTable(getNomTaula())
            Dim da As DbDataAdapter = getDbDataAdapter()
            da.SelectCommand = cmd2
            da.Fill(taula)
            da.Dispose()
            cmd2.Dispose()

            ' One UPDATE per booking row, not per activity: bookings of 2 and 3 places on the same
            ' activity run two updates, +2 then +3, for +5 in all. A client with no bookings skips
            ' the loop. fila is typed Object, so fila("...") is a late-bound call to the DataRow
            ' indexer.
            For Each fila As Object In taula.Rows
                ' A NULL in Activitat or Places makes CInt throw, which ends in the Catch and
                ' gives False.
                Dim act As Integer = CInt(fila("Activitat"))
                Dim places As Integer = CInt(fila("Places"))

                Dim cmd3 As DbCommand = getDbCommand()
                ' Places here is one booking's own count, taken from the row just read, not a sum.
                cmd3.CommandText = "UPDATE Activitat SET NumPlaces=NumPlaces+@Places WHERE idActivitat=@idActivitat"

                cmd3.Connection = con
                cmd3.Transaction = tran

                Dim pIdActivitat As DbParameter = getDbParameter()
                pIdActivitat.ParameterName = "idActivitat"
                pIdActivitat.Value = act
                pIdActivitat.DbType = DbType.Int32
                cmd3.Parameters.Add(pIdActivitat)

                Dim pPlaces As DbParameter = getDbParameter()
                pPlaces.ParameterName = "Places"
                pPlaces.Value = places
                pPlaces.DbType = DbType.Int32
                cmd3.Parameters.Add(pPlaces)

                cmd3.Prepare()
                cmd3.ExecuteNonQuery()
                cmd3.Dispose()
            Next

            Dim pClient As DbParameter = getDbParameter()
            pClient.ParameterName = "Client"
            pClient.Value = Client
            pClient.DbType = DbType.String
            pClient.Size = 10
            cmd.Parameters.Add(pClient)

            cmd.Prepare()
            ' False when the client had no bookings, in which case no refund ran either.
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
