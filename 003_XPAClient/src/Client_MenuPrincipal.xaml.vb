''' <summary>
''' The guest's menu. Each button opens its window modally, for the guest in dni.
''' </summary>
Class Client_MenuPrincipal

    Public dni As String

    Private Sub BAgenda_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BAgenda.Click
        Dim agenda As New Window1
        agenda.dni = dni
        agenda.ShowDialog()
    End Sub

    Private Sub BActivitats_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BActivitats.Click
        Dim activitats As New calActivitats
        activitats.dni = dni
        activitats.ShowDialog()
    End Sub

End Class
