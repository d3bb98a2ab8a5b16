Imports System.Data.Common

Public Class TaulaServei
    Inherits Taula

    Public Function getTotsServeisOrdenatsPerDescripcio() As DataTable
        Dim dt As DataTable
        Try
            'Creem el DataTable que contindrà el resultat de la consulta
            dt = New DataTable(getNomTaula())

            'Creem i inicialitzem els objectes necessaris per la consulta
            Dim cn As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "SELECT * FROM " & getNomTaula() & " ORDER BY Descripcio"

            cmd.Connection = cn

            'Creem el Data adapter
            Dim da As DbDataAdapter = getDbDataAdapter()
            da.SelectCommand = cmd

            'Emplenem el DataTable amb el resultat de la consulta
            da.Fill(dt)

            'Alliberem els recursos de les variables necessàries per la consulta
            da.Dispose()
            cmd.Dispose()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLogException(ex)
            dt = Nothing
        End Try
        Return dt
    End Function

    Public Function addServei(ByVal Descripcio As String) As Boolean
        Dim cn As DbConnection = Nothing
        Try
            'Creem i inicialitzem els objectes necessaris per la consulta
            cn = getDbConnection()
            cn.Open()
            Dim tr As DbTransaction = cn.BeginTransaction()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "INSERT INTO " & getNomTaula() & " (Descripcio) VALUES (@Descripcio)"
            cmd.Connection = cn
            cmd.Transaction = tr

            'Creem paràmetres
            Dim param As DbParameter = getDbParameter()
            param.ParameterName = "Descripcio"
            param.Value = Descripcio
            param.DbType = DbType.String
            param.Size = 150
            cmd.Parameters.Add(param)

            cmd.Prepare()

            'executem el command
            addServei = cmd.ExecuteNonQuery() > 0

            'fem el commit de l'insert
            tr.Commit()

            'Alliberem els recursos
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " & ex.Message & System.Environment.NewLine & ex.StackTrace)
            If cn IsNot Nothing Then cn.Dispose()
            addServei = False
        End Try

    End Function

    Public Function deleteServei(ByVal idServei As Integer) As Boolean
        Dim cn As DbConnection = Nothing
        Try
            'Creem i inicialitzem els objectes necessaris per la consulta
            cn = getDbConnection()
            cn.Open()
            Dim tr As DbTransaction = cn.BeginTransaction()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "DELETE FROM " & getNomTaula() & " WHERE idServei=@idServei"
            cmd.Connection = cn
            cmd.Transaction = tr

            'Creem paràmetres
            Dim param As DbParameter = getDbParameter()
            param.ParameterName = "idServei"
            param.Value = idServei
            param.DbType = DbType.Int32
            cmd.Parameters.Add(param)

            cmd.Prepare()

            'executem el command
            deleteServei = cmd.ExecuteNonQuery() > 0

            'fem el commit de l'esborrat
            tr.Commit()

            'Alliberem els recursos
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " & ex.Message & System.Environment.NewLine & ex.StackTrace)
            If cn IsNot Nothing Then cn.Dispose()
            deleteServei = False
        End Try
    End Function

    Public Function updateServei(ByVal idServei As Integer, ByVal Descripcio As String) As Boolean
        Dim cn As DbConnection = Nothing
        Try
            'Creem i inicialitzem els objectes necessaris per la consulta
            cn = getDbConnection()
            cn.Open()
            Dim tr As DbTransaction = cn.BeginTransaction()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "UPDATE " & getNomTaula() & " SET Descripcio=@Descripcio WHERE idServei=@idServei"
            cmd.Connection = cn
            cmd.Transaction = tr

            'Creem paràmetres
            Dim param As DbParameter = getDbParameter()
            param.ParameterName = "Descripcio"
            param.Value = Descripcio
            param.DbType = DbType.String
            param.Size = 150
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "idServei"
            param.Value = idServei
            param.DbType = DbType.Int32
            cmd.Parameters.Add(param)

            cmd.Prepare()

            'executem el command
            updateServei = cmd.ExecuteNonQuery() > 0

            'fem el commit de l'actualització
            tr.Commit()

            'Alliberem els recursos
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " & ex.Message & System.Environment.NewLine & ex.StackTrace)
            If cn IsNot Nothing Then cn.Dispose()
            updateServei = False
        End Try
    End Function


    Protected Overrides Function getNomTaula() As String
        Return "Servei"
    End Function

End Class
