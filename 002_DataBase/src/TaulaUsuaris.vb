Imports System.Data.Common

Public Class TaulaUsuaris
    Inherits Taula

    Public Function getTotsUsuarisOrdenatsPerCognom() As DataTable
        Dim dt As DataTable
        Try
            'Creem el DataTable que contindrà el resultat de la consulta
            dt = New DataTable(getNomTaula())

            'Creem i inicialitzem els objectes necessaris per la consulta
            Dim cn As DbConnection = getDbConnection()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "SELECT * FROM " & getNomTaula() & " ORDER BY Cognom1, Cognom2, Nom"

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

    Public Function addUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, ByVal Cognom2 As String, ByVal Password As String) As Boolean
        Dim cn As DbConnection = Nothing
        Try
            'Creem i inicialitzem els objectes necessaris per la consulta
            cn = getDbConnection()
            cn.Open()
            Dim tr As DbTransaction = cn.BeginTransaction()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "INSERT INTO " & getNomTaula() & " (idUsuari, Password, Nom, Cognom1, Cognom2) VALUES (@idUsuari, @Password, @Nom, @Cognom1, @Cognom2 )"
            cmd.Connection = cn
            cmd.Transaction = tr

            'Creem paràmetres
            Dim param As DbParameter = getDbParameter()
            param.ParameterName = "idUsuari"
            param.Value = idUsuari
            param.DbType = DbType.String
            param.Size = 10
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Password"
            param.Value = resumPassword(Password)
            param.DbType = DbType.String
            param.Size = 69
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Nom"
            param.Value = Nom
            param.DbType = DbType.String
            param.Size = 45
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Cognom1"
            param.Value = Cognom1
            param.DbType = DbType.String
            param.Size = 45
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Cognom2"
            param.Value = Cognom2
            param.DbType = DbType.String
            param.Size = 45
            cmd.Parameters.Add(param)

            cmd.Prepare()

            'executem el command
            addUsuari = cmd.ExecuteNonQuery() > 0

            'fem el commit de l'insert
            tr.Commit()

            'Alliberem els recursos
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " & ex.Message & System.Environment.NewLine & ex.StackTrace)
            If cn IsNot Nothing Then cn.Dispose()
            addUsuari = False
        End Try

    End Function

    Public Function deleteUsuari(ByVal idUsuari As String) As Boolean
        Dim cn As DbConnection = Nothing
        Try
            'Creem i inicialitzem els objectes necessaris per la consulta
            cn = getDbConnection()
            cn.Open()
            Dim tr As DbTransaction = cn.BeginTransaction()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "DELETE FROM " & getNomTaula() & " WHERE idUsuari=@idUsuari"
            cmd.Connection = cn
            cmd.Transaction = tr

            'Creem paràmetres
            Dim param As DbParameter = getDbParameter()
            param.ParameterName = "idUsuari"
            param.Value = idUsuari
            param.DbType = DbType.String
            param.Size = 10
            cmd.Parameters.Add(param)

            cmd.Prepare()

            'executem el command
            deleteUsuari = cmd.ExecuteNonQuery() > 0

            'fem el commit de l'esborrat
            tr.Commit()

            'Alliberem els recursos
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " & ex.Message & System.Environment.NewLine & ex.StackTrace)
            If cn IsNot Nothing Then cn.Dispose()
            deleteUsuari = False
        End Try
    End Function

    Public Function updateUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, _
                        ByVal Cognom2 As String, ByVal Password As String) As Boolean
        Dim cn As DbConnection = Nothing
        Try
            'Creem i inicialitzem els objectes necessaris per la consulta
            cn = getDbConnection()
            cn.Open()
            Dim tr As DbTransaction = cn.BeginTransaction()
            Dim cmd As DbCommand = getDbCommand()
            cmd.CommandText = "UPDATE " & getNomTaula() & " SET Nom=@Nom, Cognom1=@Cognom1," &
                                " Cognom2=@Cognom2, Password=@Password WHERE idUsuari=@idUsuari"

            cmd.Connection = cn
            cmd.Transaction = tr

            'Creem paràmetres
            Dim param As DbParameter = getDbParameter()
            param.ParameterName = "idUsuari"
            param.Value = idUsuari
            param.DbType = DbType.String
            param.Size = 10
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Nom"
            param.Value = Nom
            param.DbType = DbType.String
            param.Size = 45
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Password"
            param.Value = resumPassword(Password)
            param.DbType = DbType.String
            param.Size = 69
            cmd.Parameters.Add(param)

            param = getDbParameter()
            param.ParameterName = "Cognom1"
            param.Value = Cognom1
            param.DbType = DbType.String
            param.Size = 45
            cmd.Parameters.Add(param)


            param = getDbParameter()
            param.ParameterName = "Cognom2"
            param.Value = Cognom2
            param.DbType = DbType.String
            param.Size = 45
            cmd.Parameters.Add(param)

            cmd.Prepare()

            'executem el command
            updateUsuari = cmd.ExecuteNonQuery() > 0

            'fem el commit de l'actualització
            tr.Commit()

            'Alliberem els recursos
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            LogManager.LogManager.escriuLog("Excepció: " & ex.Message & System.Environment.NewLine & ex.StackTrace)
            If cn IsNot Nothing Then cn.Dispose()
            updateUsuari = False
        End Try
    End Function

    ''' <summary>
    ''' The form in which a password is kept: a salt and the PBKDF2 key that the password gives with
    ''' it, both in Base64, joined by ":". Without a salt, a new random one is drawn.
    ''' </summary>
    Public Shared Function resumPassword(ByVal Password As String, Optional ByVal sal() As Byte = Nothing) As String
        Dim clau As System.Security.Cryptography.Rfc2898DeriveBytes
        If sal Is Nothing Then
            clau = New System.Security.Cryptography.Rfc2898DeriveBytes(Password, 16, 10000, System.Security.Cryptography.HashAlgorithmName.SHA256)
        Else
            clau = New System.Security.Cryptography.Rfc2898DeriveBytes(Password, sal, 10000, System.Security.Cryptography.HashAlgorithmName.SHA256)
        End If
        Using clau
            Return Convert.ToBase64String(clau.Salt) & ":" & Convert.ToBase64String(clau.GetBytes(32))
        End Using
    End Function

    ''' <summary>
    ''' True when Password gives the kept form desat again, with desat's own salt.
    ''' </summary>
    Public Shared Function passwordCorrecte(ByVal Password As String, ByVal desat As String) As Boolean
        Dim parts() As String = Split(desat, ":")
        Return parts.Length = 2 AndAlso resumPassword(Password, Convert.FromBase64String(parts(0))) = desat
    End Function

    Protected Overrides Function getNomTaula() As String
        Return "Usuaris"
    End Function

End Class
