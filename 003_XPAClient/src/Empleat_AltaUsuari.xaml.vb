' Shows a form that either adds a new user or edits an existing one through the XPAServer proxy,
' with the caller's setting of Alta deciding which. A ticked CheckBox1 makes the user an employee.
' Otherwise the user is a client with a room number and the date shown in LData. Saving opens one
' proxy, makes its calls in order, closes it, then closes the window.
Imports System.Windows
Imports System.Windows.Controls

Public Class Empleat_AltaUsuari
    ''' <summary>
    ''' Set by the caller before ShowDialog: True adds, and the default False updates.
    ''' </summary>
    Public Alta As Boolean
    Private Sub Empleat_AltaUsuari_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Today's date in the culture's short form. Registering a client parses this label back
        ' as its date.
        LData.Content = Now.ToString("d")
    End Sub

    Private Sub BCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancel.Click
        Me.Close()
    End Sub

    Private Sub BActual_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BActual.Click
        ' A client's room is sent as a number.
        If Not CheckBox1.IsChecked AndAlso Not IsNumeric(TBHab.Text) Then
            MsgBox("El número d'habitació ha de ser un número", MsgBoxStyle.Exclamation)
            Return
        End If

        If Alta Then
            Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
            client2.Open()

            ' The user record is added first, because the employee or client record that follows
            ' uses the same trimmed id.
            client2.addUsuari(Trim(TB_idUsuari.Text), Trim(TBNom.Text), Trim(TBCognom1.Text), Trim(TBCognom2.Text), Trim(TBPass.Text))
            If CheckBox1.IsChecked Then
                client2.addEmpleat(Trim(TB_idUsuari.Text))
            Else
                ' The room text goes untrimmed, and the date comes from the label that Loaded
                ' filled.
                client2.addClient(Trim(TB_idUsuari.Text), TBHab.Text, DateTime.Parse(LData.Content))
            End If

            client2.Close()

            Me.Close()

        Else
            Dim client2 As New XPAClient.XPAServerProxy.XPAServerClient
            client2.Open()

            client2.updateUsuari(Trim(TB_idUsuari.Text), Trim(TBNom.Text), Trim(TBCognom1.Text), Trim(TBCognom2.Text), Trim(TBPass.Text))
            ' An employee has no record of its own to update, so only a client's room is sent.
            If Not CheckBox1.IsChecked Then
                client2.updateClient(Trim(TB_idUsuari.Text), TBHab.Text)
            End If

            client2.Close()

            Me.Close()
        End If

    End Sub

End Class
