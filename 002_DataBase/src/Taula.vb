Imports System.Configuration
Imports LogManager.LogManager
''' <summary>
''' Base for the data-access classes. Each subclass names its table through getNomTaula.
''' </summary>
Public MustInherit Class Taula
    Protected MustOverride Function getNomTaula() As String
    ''' <summary>
    ''' Read once and shared by all subclasses. A missing or unknown DATABASE_DRIVER makes
    ''' GetFactory throw, and the type then fails to initialise.
    ''' </summary>
    Private Shared provider As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(ConfigurationManager.AppSettings("DATABASE_DRIVER"))
    Private Shared connectionString As String = ConfigurationManager.AppSettings("DATABASE_CONNECTION_STRING")
    ''' <summary>
    ''' Rereads both settings after the configuration changes.
    ''' </summary>
    Public Shared Sub rellegeixConfiguracio()
        provider = System.Data.Common.DbProviderFactories.GetFactory(ConfigurationManager.AppSettings("DATABASE_DRIVER"))
        connectionString = ConfigurationManager.AppSettings("DATABASE_CONNECTION_STRING")
    End Sub
    ''' <summary>
    ''' Returns an unopened connection that the caller must dispose, after a failure too: closing it
    ''' rolls back the transaction that the failure left pending.
    ''' </summary>
    Protected Function getDbConnection() As System.Data.Common.DbConnection
        Dim DbConnection As System.Data.Common.DbConnection = provider.CreateConnection()
        DbConnection.ConnectionString = connectionString
        Return DbConnection
    End Function
    Protected Function getDbCommand() As System.Data.Common.DbCommand
        Return provider.CreateCommand()
    End Function
    Protected Function getDbDataAdapter() As System.Data.Common.DbDataAdapter
        Return provider.CreateDataAdapter
    End Function

    Protected Function getDbParameter() As System.Data.Common.DbParameter
        Return provider.CreateParameter
    End Function

    ''' <summary>
    ''' A parameter of the configured provider. Size is set only where it is given, as variable-length
    ''' parameters need it for Prepare.
    ''' </summary>
    Protected Function parametre(ByVal nom As String, ByVal valor As Object, ByVal tipus As DbType, Optional ByVal mida As Integer = 0) As System.Data.Common.DbParameter
        Dim p As System.Data.Common.DbParameter = getDbParameter()
        p.ParameterName = nom
        p.Value = valor
        p.DbType = tipus
        If mida > 0 Then p.Size = mida
        Return p
    End Function

    ''' <summary>
    ''' Runs one INSERT, UPDATE or DELETE, prepared, in a transaction of its own. True when it touches
    ''' at least one row; an exception is logged and gives False.
    ''' </summary>
    Protected Function executa(ByVal sql As String, ByVal ParamArray parametres() As System.Data.Common.DbParameter) As Boolean
        Dim con As System.Data.Common.DbConnection = Nothing
        Try
            con = getDbConnection()
            con.Open()
            Dim tran As System.Data.Common.DbTransaction = con.BeginTransaction()
            Dim cmd As System.Data.Common.DbCommand = getDbCommand()
            cmd.CommandText = sql
            cmd.Connection = con
            cmd.Transaction = tran
            cmd.Parameters.AddRange(parametres)
            cmd.Prepare()
            Dim r As Boolean = cmd.ExecuteNonQuery() > 0
            tran.Commit()
            cmd.Dispose()
            con.Close()
            con.Dispose()
            Return r
        Catch ex As Exception
            escriuLogException(ex)
            If con IsNot Nothing Then con.Dispose()
            Return False
        End Try
    End Function
End Class
