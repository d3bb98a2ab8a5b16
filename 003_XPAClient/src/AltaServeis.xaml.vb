' Window that adds, deletes and edits services, each with only a description, through the
' XPAServer client, listing them in CB_Servei. Each server call reloads the combo from the list
' ordered by description. After a delete or an edit, the reload flag stops the selection change
' caused by that reload from filling the description box. Picking a service copies its description
' from column 1 of the row, with no server call.
Imports System.Windows

Class AltaServeis
    Protected reload As Boolean = True

    Private Sub AltaServeis_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim proxy = New XPAServerProxy.XPAServerClient()
        proxy.Open()

        Me.CB_Servei.ItemsSource = New DataView(proxy.getTotsServeisOrdenatsPerDescripcio())
        proxy.Close()
    End Sub

    Private Sub BCancel_Click(sender As Object, e As RoutedEventArgs) Handles BCancel.Click
        Me.Close()
    End Sub

    Private Sub BAlta_Click(sender As Object, e As RoutedEventArgs) Handles BAlta.Click
        Dim proxy = New XPAServerProxy.XPAServerClient()
        proxy.Open()

        ' The description is trimmed before it is sent. The add leaves reload True, and when the
        ' list is replaced and the selection clears, the Nothing check in
        ' CB_Servei_SelectionChanged skips the copy.
        proxy.addServei(Trim(Me.TBDesc.Text))
        Me.CB_Servei.ItemsSource = New DataView(proxy.getTotsServeisOrdenatsPerDescripcio())
        proxy.Close()
        Me.TBDesc.Text = ""
    End Sub

    Private Sub BBaixa_Click(sender As Object, e As RoutedEventArgs) Handles BBaixa.Click
        If CB_Servei.SelectedItem Is Nothing Then
            MsgBox("Cal triar un servei", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim proxy = New XPAServerProxy.XPAServerClient()
        proxy.Open()

        ' The service's requests are deleted before the service itself, both keyed by column 0 of
        ' the selected row.
        proxy.deletePeticionsServei(CB_Servei.SelectedItem(0).ToString)
        proxy.deleteServei(CB_Servei.SelectedItem(0).ToString)
        Me.reload = False
        Me.TBDesc.Text = ""
        Me.CB_Servei.ItemsSource = New DataView(proxy.getTotsServeisOrdenatsPerDescripcio())
        proxy.Close()
    End Sub

    Private Sub BMod_Click(sender As Object, e As RoutedEventArgs) Handles BMod.Click
        If CB_Servei.SelectedItem Is Nothing Then
            MsgBox("Cal triar un servei", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim proxy = New XPAServerProxy.XPAServerClient()
        proxy.Open()

        proxy.updateServei(CB_Servei.SelectedItem(0).ToString, Me.TBDesc.Text)
        Me.reload = False
        Me.CB_Servei.ItemsSource = New DataView(proxy.getTotsServeisOrdenatsPerDescripcio())
        proxy.Close()
        Me.TBDesc.Text = ""
    End Sub

    Private Sub CB_Servei_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles CB_Servei.SelectionChanged
        If (Me.reload) AndAlso CB_Servei.SelectedItem IsNot Nothing Then
            Me.TBDesc.Text = CB_Servei.SelectedItem(1).ToString
        End If
        Me.reload = True
    End Sub
End Class
