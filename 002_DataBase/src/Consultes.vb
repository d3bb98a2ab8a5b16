' Runs read-only lookups on the database. Each public method builds a command from the provider
' objects that Taula supplies, binds any id or search text as a parameter, and lets a data adapter
' fill a new DataTable, which it returns. The connection is handed over unopened, so Fill opens it
' for the query and closes it again. On success the adapter, command and connection are disposed
' before the method returns. Any exception is logged and the caller gets Nothing instead of a
' table, so callers must test for Nothing before reading rows.
Imports LogManager.LogManager
Public Class Consultes
    Inherits DataBase.Taula

    ''' <summary>
    ''' Returns a table with one row and one column holding the number of Empleat rows for idUsuari,
    ''' not a Boolean, so callers test that count for greater than zero. Any exception is logged
    ''' and yields Nothing.
    ''' </summary>
    Public Function EsEmpleat(ByVal idUsuari As String) As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            ' COUNT without GROUP BY always yields exactly one row, so an unknown id gives a
            ' single 0 rather than an empty table.
            fDbCommand.CommandText = "SELECT count(idUsuari) FROM Empleat WHERE idUsuari=@idUsuari"
            fDbCommand.Connection = fDbConnection
            Dim pParameter As System.Data.Common.DbParameter
            pParameter = Me.getDbParameter()
            pParameter.ParameterName = "idUsuari"
            pParameter.Value = idUsuari
            pParameter.DbType = DbType.String
            ' The variable-length string parameter is declared with width 10, the same width every
            ' single-id lookup in this class uses for idUsuari.
            pParameter.Size = 10
            fDbCommand.Parameters.Add(pParameter)
            ' The returned table is named after getNomTaula (ConsultesAgenda), not after the
            ' Empleat table that the query reads.
            Dim fDataTable As New DataTable(Me.getNomTaula)
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            ' Fill opens the closed connection for the query and closes it afterwards, which is
            ' why the connection is never opened here.
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLogException(ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' All rows of ConsultesAgenda ordered by date, then surnames, then name. Any exception is
    ''' logged and yields Nothing.
    ''' </summary>
    Public Function getTotsAgenda() As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            ' The FROM target is the fixed name from getNomTaula. Ordering by Data first groups
            ' entries of the same date together, each group sorted by surnames and then by name.
            fDbCommand.CommandText = "SELECT * FROM " & Me.getNomTaula() & " ORDER BY Data, Cognom1, Cognom2, Nom"
            fDbCommand.Connection = fDbConnection
            Dim fDataTable As New DataTable(Me.getNomTaula())
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLogException(ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the ConsultesAgenda rows for one idUsuari, earliest Data first. An id with no
    ''' entries gives an empty table, and an exception is logged and gives Nothing.
    ''' </summary>
    Public Function getAgendaClient(ByVal idUsuari As String) As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            fDbCommand.CommandText = "SELECT * FROM " & Me.getNomTaula() & " WHERE idUsuari=@idUsuari ORDER BY Data"
            fDbCommand.Connection = fDbConnection
            Dim pParameter As System.Data.Common.DbParameter
            pParameter = Me.getDbParameter()
            pParameter.ParameterName = "idUsuari"
            pParameter.Value = idUsuari
            pParameter.DbType = DbType.String
            pParameter.Size = 10
            fDbCommand.Parameters.Add(pParameter)
            Dim fDataTable As New DataTable(Me.getNomTaula)
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLogException(ex)
        End Try
        Return Nothing
    End Function
    Public Function cercaClients(ByVal nom As String, ByVal cognom1 As String, ByVal cognom2 As String, ByVal idclient As String) As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            fDbCommand.CommandText = "SELECT * FROM vClients "
            fDbCommand.Connection = fDbConnection

            ' In VB a Nothing string compares equal to "", so a Nothing argument counts as an
            ' omitted criterion. WHERE is added only when at least one condition will follow it.
            If nom <> "" Or cognom1 <> "" Or cognom2 <> "" Or idclient <> "" Then
                fDbCommand.CommandText &= " WHERE "
            End If
            ' hiHaCondicio records whether a condition has already been appended, so AND goes only
            ' between conditions and never directly after WHERE.
            Dim hiHaCondicio As Boolean = False
            If nom <> "" Then
                Dim pParameter0 As System.Data.Common.DbParameter
                pParameter0 = Me.getDbParameter()
                pParameter0.ParameterName = "Nom"
                pParameter0.Value = nom
                pParameter0.DbType = DbType.String
                fDbCommand.CommandText &= "Nom like @Nom"
                hiHaCondicio = True
                fDbCommand.Parameters.Add(pParameter0)
            End If
            If cognom1 <> "" Then
                Dim pParameter As System.Data.Common.DbParameter
                pParameter = Me.getDbParameter()
                pParameter.ParameterName = "Cognom1"
                pParameter.Value = cognom1
                pParameter.DbType = DbType.String
                If hiHaCondicio Then
                    fDbCommand.CommandText &= " AND "
                End If
                fDbCommand.CommandText &= "Cognom1 like @Cognom1"
                hiHaCondicio = True
                fDbCommand.Parameters.Add(pParameter)
            End If
            If cognom2 <> "" Then
                Dim pParameter2 As System.Data.Common.DbParameter
                pParameter2 = Me.getDbParameter()
                pParameter2.ParameterName = "Cognom2"
                pParameter2.Value = cognom2
                pParameter2.DbType = DbType.String
                If hiHaCondicio Then
                    fDbCommand.CommandText &= " AND "
                End If
                fDbCommand.CommandText &= "Cognom2 like @Cognom2"
                hiHaCondicio = True
                fDbCommand.Parameters.Add(pParameter2)
            End If
            ' The client id is matched with LIKE as well, so a pattern can select several clients.
            ' It is bound to the view's idUsuari column.
            If idclient <> "" Then
                Dim pParameter3 As System.Data.Common.DbParameter
                pParameter3 = Me.getDbParameter()
                pParameter3.ParameterName = "idUsuari"
                pParameter3.Value = idclient
                pParameter3.DbType = DbType.String
                If hiHaCondicio Then
                    fDbCommand.CommandText &= " AND "
                End If
                fDbCommand.CommandText &= "idUsuari like @idUsuari"
                hiHaCondicio = True
                fDbCommand.Parameters.Add(pParameter3)
            End If
            ' ORDER BY is appended after all the conditions, so it always ends the statement
            ' whether or not a WHERE clause was added.
            fDbCommand.CommandText &= " ORDER BY Cognom1, Cognom2, Nom"
            Dim fDataTable As New DataTable("vClients")
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLogException(ex)
            ' Unlike the other methods, this one returns Nothing from inside the Catch; the caller
            ' sees the same result.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the Usuaris rows for one id as a table named Usuaris, and an unknown id gives an
    ''' empty table. An exception is written with its message and stack trace through escriuLog and
    ''' gives Nothing.
    ''' </summary>
    Public Function CercaUsuari(ByVal idUsuari As String) As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            fDbCommand.CommandText = "SELECT * FROM Usuaris WHERE idUsuari=@idUsuari"
            fDbCommand.Connection = fDbConnection
            Dim pParameter As System.Data.Common.DbParameter
            pParameter = Me.getDbParameter()
            pParameter.ParameterName = "idUsuari"
            pParameter.Value = idUsuari
            pParameter.DbType = DbType.String
            pParameter.Size = 10
            fDbCommand.Parameters.Add(pParameter)
            Dim fDataTable As New DataTable("Usuaris")
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLog("Excepció: " & ex.Message & Environment.NewLine & ex.StackTrace)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Joins Client with Usuaris on idUsuari and keeps only the given id, so a user without a
    ''' Client row yields an empty table. SELECT * returns both idUsuari columns, and the adapter
    ''' gives the second one a numbered name.
    ''' </summary>
    Public Function CercaClient(ByVal idUsuari As String) As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            fDbCommand.CommandText = "SELECT * FROM Client E,Usuaris U WHERE E.idUsuari=U.idUsuari AND E.idUsuari=@idUsuari"
            fDbCommand.Connection = fDbConnection
            Dim pParameter As System.Data.Common.DbParameter
            pParameter = Me.getDbParameter()
            pParameter.ParameterName = "idUsuari"
            pParameter.Value = idUsuari
            pParameter.DbType = DbType.String
            pParameter.Size = 10
            fDbCommand.Parameters.Add(pParameter)
            Dim fDataTable As New DataTable("Client")
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLog("Excepció: " & ex.Message & Environment.NewLine & ex.StackTrace)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses the same join as CercaClient but against Empleat, so only users with an Empleat row are
    ''' returned. The result table is also named Client.
    ''' </summary>
    Public Function CercaEmpl(ByVal idUsuari As String) As DataTable
        Try
            Dim fDbConnection As System.Data.Common.DbConnection = Me.getDbConnection()
            Dim fDbCommand As System.Data.Common.DbCommand = Me.getDbCommand()
            fDbCommand.CommandText = "SELECT * FROM Empleat E,Usuaris U WHERE E.idUsuari=U.idUsuari AND E.idUsuari=@idUsuari"
            fDbCommand.Connection = fDbConnection
            Dim pParameter As System.Data.Common.DbParameter
            pParameter = Me.getDbParameter()
            pParameter.ParameterName = "idUsuari"
            pParameter.Value = idUsuari
            pParameter.DbType = DbType.String
            pParameter.Size = 10
            fDbCommand.Parameters.Add(pParameter)
            Dim fDataTable As New DataTable("Client")
            Dim fDbDataAdapter As System.Data.Common.DbDataAdapter = Me.getDbDataAdapter
            fDbDataAdapter.SelectCommand = fDbCommand
            fDbDataAdapter.Fill(fDataTable)
            fDbDataAdapter.Dispose()
            fDbCommand.Dispose()
            fDbConnection.Dispose()
            Return fDataTable
        Catch ex As Exception
            escriuLog("Excepció: " & ex.Message & Environment.NewLine & ex.StackTrace)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Supplies the table name that Taula requires. It is the FROM target of getTotsAgenda and
    ''' getAgendaClient, and the name given to their result tables and to the table EsEmpleat
    ''' returns.
    ''' </summary>
    Protected Overrides Function getNomTaula() As String
        Return "ConsultesAgenda"
    End Function

End Class
