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
    Public Shared Sub a()
        provider = System.Data.Common.DbProviderFactories.GetFactory(ConfigurationManager.AppSettings("DATABASE_DRIVER"))
        connectionString = ConfigurationManager.AppSettings("DATABASE_CONNECTION_STRING")
    End Sub
    ''' <summary>
    ''' Returns an unopened connection that the caller must dispose.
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
End Class
