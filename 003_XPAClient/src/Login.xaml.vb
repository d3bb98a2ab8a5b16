''' <summary>
''' The client's first window: checks the user id and password through the server, then opens the
''' staff menu or the guest menu.
''' </summary>
Class Login

    Private Sub BSortir_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSortir.Click
        Me.Close()
    End Sub

    Private Sub BEntrar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BEntrar.Click
        Dim idUsuari As String = Trim(TB_idUsuari.Text)
        Dim client As New XPAServerProxy.XPAServerClient
        client.Open()
        Dim usuari As DataTable = client.CercaUsuari(idUsuari)
        ' The server keeps each password only as the salted key that DataBase.TaulaUsuaris makes of it.
        If usuari.Rows.Count = 0 OrElse Not DataBase.TaulaUsuaris.passwordCorrecte(PB_Password.Password, usuari.Rows(0)("Password").ToString) Then
            client.Close()
            MsgBox("Usuari o contrasenya incorrectes", MsgBoxStyle.Exclamation)
            Return
        End If
        ' EsEmpleat gives the count of Empleat rows for the id.
        Dim empleat As DataTable = client.EsEmpleat(idUsuari)
        client.Close()

        If empleat.Rows(0)(0) > 0 Then
            Dim menu As New Empleat_MenuPrincipal
            menu.LUsuari.Content = usuari.Rows(0)("Nom") & " " & usuari.Rows(0)("Cognom1")
            menu.LDNI.Content = idUsuari
            menu.Show()
        Else
            Dim menu As New Client_MenuPrincipal
            menu.dni = idUsuari
            menu.Show()
        End If
        Me.Close()
    End Sub

End Class
