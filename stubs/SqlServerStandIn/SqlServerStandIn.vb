' Stand-in for SQL Server, which can't be had on these machines: a DbProviderFactory, named by the
' server's DATABASE_DRIVER setting, that hands connections, parameters and adapters on to
' MySqlConnector on MariaDB. Its command runs the data layer's SQL unchanged, but for the two T-SQL
' forms that the SQL uses, turned into MariaDB's own just before it runs.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports MySqlConnector

Public Class SqlServerStandInFactory
    Inherits DbProviderFactory

    ' DbProviderFactories looks the factory up through this field.
    Public Shared ReadOnly Instance As New SqlServerStandInFactory

    Public Overrides Function CreateConnection() As DbConnection
        Return New MySqlConnection
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New StandInCommand
    End Function

    Public Overrides Function CreateParameter() As DbParameter
        Return New MySqlParameter
    End Function

    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New StandInDataAdapter
    End Function

End Class

''' <summary>
''' Fill runs the command that it is given, so a plain adapter serves.
''' </summary>
Public Class StandInDataAdapter
    Inherits DbDataAdapter
End Class

''' <summary>
''' A MySqlCommand under another name (MySqlCommand is sealed), whose SQL is put into MariaDB's form
''' just before it runs.
''' </summary>
Public Class StandInCommand
    Inherits DbCommand

    Private ReadOnly ordre As New MySqlCommand
    Private text As String = ""

    ' CONVERT(CHAR(n), column) and CONVERT(CHAR(n), column, 3).
    Private Shared ReadOnly convertChar As New Regex("CONVERT\s*\(\s*CHAR\s*\(\s*(\d+)\s*\)\s*,\s*([\w.]+)\s*(,\s*3\s*)?\)", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' CONVERT(CHAR(n), column, 3) becomes the date as dd/mm/yy, and CONVERT(CHAR(n), column) the
    ''' first n characters of the column's text; all else stays as it is.
    ''' </summary>
    Public Shared Function ToMariaDb(ByVal sql As String) As String
        Return convertChar.Replace(sql, Function(m As Match)
                                            Dim text As String = If(m.Groups(3).Success, "DATE_FORMAT(" & m.Groups(2).Value & ", '%d/%m/%y')", "CAST(" & m.Groups(2).Value & " AS CHAR)")
                                            Return "LEFT(" & text & ", " & m.Groups(1).Value & ")"
                                        End Function)
    End Function

    Private Function Preparada() As MySqlCommand
        ordre.CommandText = ToMariaDb(text)
        Return ordre
    End Function

    Public Overrides Property CommandText As String
        Get
            Return text
        End Get
        Set(ByVal value As String)
            text = value
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return ordre.CommandTimeout
        End Get
        Set(ByVal value As Integer)
            ordre.CommandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return ordre.CommandType
        End Get
        Set(ByVal value As CommandType)
            ordre.CommandType = value
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean
        Get
            Return ordre.DesignTimeVisible
        End Get
        Set(ByVal value As Boolean)
            ordre.DesignTimeVisible = value
        End Set
    End Property

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Get
            Return ordre.UpdatedRowSource
        End Get
        Set(ByVal value As UpdateRowSource)
            ordre.UpdatedRowSource = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return ordre.Connection
        End Get
        Set(ByVal value As DbConnection)
            ordre.Connection = CType(value, MySqlConnection)
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return ordre.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return ordre.Transaction
        End Get
        Set(ByVal value As DbTransaction)
            ordre.Transaction = CType(value, MySqlTransaction)
        End Set
    End Property

    Public Overrides Sub Cancel()
        ordre.Cancel()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return ordre.CreateParameter()
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return Preparada().ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return Preparada().ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return Preparada().ExecuteScalar()
    End Function

    Public Overrides Sub Prepare()
        Preparada().Prepare()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then ordre.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
