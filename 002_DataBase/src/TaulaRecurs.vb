' Reads and changes rows of the Recurs table through the connection, command, parameter and
' adapter factories inherited from Taula. Each public method gets its own connection, builds one
' SQL statement whose table name comes from getNomTaula and whose values travel as parameters,
' runs it, and disposes what it created before returning. The two readers fill a DataTable and
' give Nothing after logging a failure. The three writers wrap their single statement in a
' transaction and give True only when at least one row was affected. The class adds no fields, so
' the calls need no particular order.
Imports System.Data.Common
Imports LogManager

Public Class TaulaRecurs
    Inherits Taula

    ''' <summary>
    ''' Table name that every query below concatenates into its SQL, so changing it retargets all
    ''' five methods at once.
    ''' </summary>
    Protected Overrides Function getNomTaula() As String
        Return "Recurs"
    End Function

    ' retorna tots els recursos ordenats per descripcio
    Public Function getTotsRecursosOrdenatsPerDescripcio() As DataTable
        ' The connection is never opened here: DbDataAdapter.Fill opens a closed connection itself
        ' and closes it again afterwards, so the table comes back detached from the database.
        Try
            Dim con As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            ' Ascending sort on Descripcio only, so rows with equal descriptions come back in
            ' whatever order the database chooses.
            cmd.CommandText = "SELECT * FROM " + getNomTaula() + " ORDER BY Descripcio"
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
            ' Nothing, not an empty table, marks a failure, so a caller must test for Nothing
            ' before reading Rows.
            Return Nothing
        End Try
    End Function

    ' afgeix un nou recurs
    Public Function addRecurs(ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            ' Opened explicitly, unlike the reader path, because BeginTransaction needs an open
            ' connection.
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' The values go in as parameters, so quotes or other SQL characters in Descripcio are
            ' stored as plain data.
            cmd.CommandText = "INSERT INTO " + getNomTaula() + " (Descripcio, NumPlaces) VALUES (@Descripcio, @NumPlaces)"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pDescripcio As DbParameter = getDbParameter()
            pDescripcio.ParameterName = "Descripcio"
            pDescripcio.Value = Descripcio
            pDescripcio.DbType = DbType.String
            pDescripcio.Size = 150
            cmd.Parameters.Add(pDescripcio)

            Dim pNumPlaces As DbParameter = getDbParameter()
            pNumPlaces.ParameterName = "NumPlaces"
            pNumPlaces.Value = NumPlaces
            pNumPlaces.DbType = DbType.Int32
            cmd.Parameters.Add(pNumPlaces)

            cmd.Prepare()
            ' ExecuteNonQuery returns the affected row count, so True means the insert wrote at
            ' least one row.
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()

            Return r
        Catch ex As Exception
            ' Any failure, from opening to committing, is logged with its message and stack trace
            ' and reported only as False.
            LogManager.LogManager.escriuLog("Excepció: " + ex.Message + Environment.NewLine + ex.StackTrace)
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function

    ' elimina un recurs
    Public Function deleteRecurs(ByVal idRecurs As Integer) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "DELETE FROM " + getNomTaula() + " WHERE idRecurs=@idRecurs"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pIdRecurs As DbParameter = getDbParameter()
            pIdRecurs.ParameterName = "idRecurs"
            pIdRecurs.Value = idRecurs
            pIdRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pIdRecurs)

            cmd.Prepare()
            ' An idRecurs that matches no row deletes nothing without raising an error, so an
            ' unknown id gives False rather than an exception.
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

    ' actualitza les dades d'un recurs
    Public Function updateRecurs(ByVal idRecurs As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean
        Dim con As DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As DbTransaction = con.BeginTransaction()

            Dim cmd As DbCommand = getDbCommand()
            ' All three parameters are needed, and the WHERE on idRecurs limits the change to the
            ' matching rows; an unknown id affects 0 rows and gives False.
            cmd.CommandText = "UPDATE " + getNomTaula() + " SET Descripcio=@Descripcio, NumPlaces=@NumPlaces WHERE idRecurs=@idRecurs"
            cmd.Connection = con
            cmd.Transaction = tran

            Dim pDescripcio As DbParameter = getDbParameter()
            pDescripcio.ParameterName = "Descripcio"
            pDescripcio.Value = Descripcio
            pDescripcio.DbType = DbType.String
            pDescripcio.Size = 150
            cmd.Parameters.Add(pDescripcio)

            Dim pNumPlaces As DbParameter = getDbParameter()
            pNumPlaces.ParameterName = "NumPlaces"
            pNumPlaces.Value = NumPlaces
            pNumPlaces.DbType = DbType.Int32
            cmd.Parameters.Add(pNumPlaces)

            Dim pIdRecurs As DbParameter = getDbParameter()
            pIdRecurs.ParameterName = "idRecurs"
            pIdRecurs.Value = idRecurs
            pIdRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pIdRecurs)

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

    ' retorna un recurs en funció de la seva id
    Public Function getRecurs(ByVal idRecurs As Integer) As DataTable
        ' Gives an empty DataTable when the id is unknown; an error is logged and gives Nothing.
        Try
            Dim con As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "SELECT * FROM " + getNomTaula() + " WHERE idRecurs=@idRecurs"
            cmd.Connection = con

            Dim pIdRecurs As DbParameter = getDbParameter()
            pIdRecurs.ParameterName = "idRecurs"
            pIdRecurs.Value = idRecurs
            pIdRecurs.DbType = DbType.Int32
            cmd.Parameters.Add(pIdRecurs)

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

End Class
