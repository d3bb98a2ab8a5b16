' Lets an employee type a user id in TB_dni and then add, remove or edit that user. Each button
' first calls Existeix. Removing and editing then call Empleat to choose between the employee path
' and the client path. Each query opens its own proxy and closes it before its rows are read.
' Adding and editing pass the work to Empleat_AltaUsuari, with Alta set and fields filled in.
' Removing deletes the dependent records before the user record.
Imports System.Windows
Imports System.Windows.Controls
Imports Calendari

Public Class Empleat_BuscaUsuari

    ''' <summary>
    ''' Gives True when CercaUsuari returns at least one row, and False for an empty table; the row
    ''' contents are never read.
    ''' </summary>
    Function Existeix() As Boolean
        Dim trobat As Boolean = False
        Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
        client2.Open()

        Dim TaulaCodis As DataTable = client2.CercaUsuari(TB_dni.Text)

        client2.Close()

        For Each TRow As DataRow In TaulaCodis.Rows
            trobat = True
        Next

        Return trobat
    End Function

    ''' <summary>
    ''' Reads the first column of each EsEmpleat row, and the last row decides. For example, 1 gives
    ''' True and 0 gives False. With no rows the function keeps its default of False, so the user is
    ''' treated as a client.
    ''' </summary>
    Function Empleat() As Boolean
        Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
        client2.Open()

        Dim TaulaCodis As DataTable = client2.EsEmpleat(TB_dni.Text)

        client2.Close()

        For Each TRow As DataRow In TaulaCodis.Rows
            If TRow(0) > 0 Then
                Empleat = True
            Else
                Empleat = False
            End If
        Next

    End Function
    Private Sub BCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancel.Click
        Me.Close()
    End Sub
    Private Sub BAlta_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BAlta.Click
        If Existeix() Then
            MsgBox("L'usuari ja existeix", MsgBoxStyle.Exclamation)
        Else
            Dim newcod As New Empleat_AltaUsuari
            ' A blank id leaves the field empty, and a filled one is passed untrimmed, since the
            ' dialog trims it when saving.
            If Trim(TB_dni.Text) <> "" Then newcod.TB_idUsuari.Text = TB_dni.Text
            ' True makes the dialog call the add methods rather than the update ones.
            newcod.Alta = True
            newcod.ShowDialog()
        End If
    End Sub

    Private Sub BBaixa_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BBaixa.Click
        If Existeix() Then
            If Empleat() Then
                Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
                Dim resposta As Boolean
                client2.Open()

                ' The user record goes only once the employee record has gone.
                resposta = client2.deleteEmpleat(Trim(TB_dni.Text)) AndAlso client2.deleteUsuari(Trim(TB_dni.Text))

                client2.Close()
                MsgBox(If(resposta, "S'ha eliminat l'usuari del sistema", "No s'ha pogut eliminar l'usuari"))
            Else
                Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
                Dim resposta As Boolean
                client2.Open()

                ' Bookings, requests and resource reservations are cleared first, then the client
                ' record, and the user record last, once the client record has gone. The first three
                ' give False too when the client had none, so their results can't stop the rest.
                resposta = client2.deleteReservesActClient(Trim(TB_dni.Text))
                resposta = client2.deletePeticionsClient(Trim(TB_dni.Text))
                resposta = client2.deleteResRecursosClient(Trim(TB_dni.Text))
                ' resposta is overwritten here, so the message reports only the client and user
                ' deletions.
                resposta = client2.deleteClient(Trim(TB_dni.Text)) AndAlso client2.deleteUsuari(Trim(TB_dni.Text))

                client2.Close()
                MsgBox(If(resposta, "S'ha eliminat l'usuari del sistema", "No s'ha pogut eliminar l'usuari"))
            End If
        Else
            MsgBox("L'usuari no existeix", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub BMod_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BMod.Click
        If Existeix() Then
            Dim EditUsr As New Empleat_AltaUsuari
            ' The id is copied and later disabled, so the edit updates the same user.
            EditUsr.TB_idUsuari.Text = TB_dni.Text

            If Empleat() Then

                Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
                client2.Open()

                Dim TaulaCodis As DataTable = client2.CercaEmpl(TB_dni.Text)

                client2.Close()

                ' If several rows come back, the last row's names stay in the form.
                For Each TRow As DataRow In TaulaCodis.Rows
                    EditUsr.TBNom.Text = TRow.Item("Nom")
                    EditUsr.TBCognom1.Text = TRow.Item("Cognom1")
                    EditUsr.TBCognom2.Text = TRow.Item("Cognom2")
                Next
                ' Ticking and locking the box makes the dialog skip its room check and
                ' updateClient, and the room field is disabled to match.
                EditUsr.CheckBox1.IsChecked = True
                EditUsr.CheckBox1.IsEnabled = False
                EditUsr.TBHab.IsEnabled = False
                EditUsr.TB_idUsuari.IsEnabled = False
            Else

                Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
                client2.Open()

                Dim TaulaCodis As DataTable = client2.CercaClient(TB_dni.Text)

                client2.Close()

                For Each TRow As DataRow In TaulaCodis.Rows
                    EditUsr.TBNom.Text = TRow.Item("Nom")
                    EditUsr.TBCognom1.Text = TRow.Item("Cognom1")
                    EditUsr.TBCognom2.Text = TRow.Item("Cognom2")
                    ' Loading the room means the dialog's number check passes if the room is left
                    ' unchanged.
                    EditUsr.TBHab.Text = TRow.Item("NumHabitacio")
                Next
                ' The box stays unticked, so the dialog treats the user as a client, and locking
                ' it stops an edit from changing the user type.
                EditUsr.CheckBox1.IsEnabled = False
                EditUsr.TB_idUsuari.IsEnabled = False
            End If


            ' False sends the dialog down the update path. TBPass is not filled in here, so
            ' updateUsuari gets whatever is typed, or an empty string if nothing is.
            EditUsr.Alta = False
            EditUsr.ShowDialog()
        Else
            MsgBox("L'usuari no existeix", MsgBoxStyle.Exclamation)
        End If
    End Sub
End Class
