''' <summary>
''' Each button opens its window modally, blocking the menu until that window closes.
''' </summary>
Class Empleat_MenuPrincipal

    Private Sub BUsuaris_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BUsuaris.Click
        ' A new window is built on every click, so values entered during an earlier opening do not
        ' carry over to the next one.
        Dim bUsuari As New Empleat_BuscaUsuari
        ' The result returned by ShowDialog is discarded, so the menu behaves the same however the
        ' window was closed.
        bUsuari.ShowDialog()

    End Sub

    Private Sub BGServeis_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BGServeis.Click
        Dim gestSer As New AltaServeis
        gestSer.ShowDialog()
    End Sub

    Private Sub BGRecursos_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BGRecursos.Click
        Dim gestRec As New AltaRecurs
        gestRec.ShowDialog()
    End Sub

    Private Sub BGActivitats_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BGActivitats.Click
        Dim gestAct As New Empleat_Activitats
        gestAct.ShowDialog()
    End Sub

    Private Sub BCalendari_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCalendari.Click
        ' Like the other handlers, this one creates a fresh instance per click and ignores the
        ' dialog result.
        Dim Cal As New Empleat_Calendari
        Cal.ShowDialog()
    End Sub
End Class
