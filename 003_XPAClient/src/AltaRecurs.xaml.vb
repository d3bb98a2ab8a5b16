' Window that adds, deletes and edits resources (a description plus a number of places) through
' the XPAServer client, listing them in CB_Recurs. Each handler that talks to the server builds
' its own client and reloads the combo from the list ordered by description. The reload flag links
' the buttons to the selection handler: a button that replaces the list sets it False, so the
' selection change that follows skips the server lookup, and the selection handler always sets it
' back to True.
Imports System.Windows

Class AltaRecurs
    ''' <summary>
    ''' Read and reset at the end of CB_Recurs_SelectionChanged; it starts True so the first choice
    ''' the user makes loads its data.
    ''' </summary>
    Protected reload As Boolean = True
    Private Sub BCancel_Click(sender As Object, e As RoutedEventArgs) Handles BCancel.Click
        Me.Close()
    End Sub

    Private Sub AltaRecurs_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim proxy = New XPAServerProxy.XPAServerClient()
        proxy.Open()

        If (TB_Places.Text = "") Then
            TB_Places.Text = 0
        End If
        ' Each item is a row view, and column 0 of the selected row is the key that the other
        ' handlers pass to the server.
        Me.CB_Recurs.ItemsSource = New DataView(proxy.getTotsRecursosOrdenatsPerDescripcio())
        proxy.Close()
    End Sub

    Private Sub BAlta_Click(sender As Object, e As RoutedEventArgs) Handles BAlta.Click
        Dim proxy = New XPAServerProxy.XPAServerClient()

        If (TB_Places.Text = "") Then
            TB_Places.Text = 0
        End If
        ' Runs after the blank-to-0 step, so an empty box is sent as 0, while text such as abc
        ' stops here before the client is opened.
        If Not IsNumeric(TB_Places.Text) Then
            MsgBox("El nombre de places ha de ser un número", MsgBoxStyle.Exclamation)
            Return
        End If
        proxy.Open()
        proxy.addRecurs(Trim(Me.TBDesc.Text), TB_Places.Text)
        ' Replacing ItemsSource below clears a selection, and this stops that change from looking up
        ' an entry. With nothing selected no change comes, so the flag stays True.
        If CB_Recurs.SelectedItem IsNot Nothing Then Me.reload = False

        Me.CB_Recurs.ItemsSource = New DataView(proxy.getTotsRecursosOrdenatsPerDescripcio())
        proxy.Close()
        Me.TBDesc.Text = ""
    End Sub

    Private Sub BBaixa_Click(sender As Object, e As RoutedEventArgs) Handles BBaixa.Click
        If CB_Recurs.SelectedItem Is Nothing Then
            MsgBox("Cal triar un recurs", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim proxy = New XPAServerProxy.XPAServerClient()

        proxy.Open()
        ' The resource's reservations are deleted first, then the resource itself, both using the
        ' same key.
        proxy.deleteReservesRecurs(CB_Recurs.SelectedItem(0).ToString)
        proxy.deleteRecurs(CB_Recurs.SelectedItem(0).ToString)
        Me.reload = False
        Me.TBDesc.Text = ""
        Me.CB_Recurs.ItemsSource = New DataView(proxy.getTotsRecursosOrdenatsPerDescripcio())
        proxy.Close()
    End Sub

    Private Sub BMod_Click(sender As Object, e As RoutedEventArgs) Handles BMod.Click
        If CB_Recurs.SelectedItem Is Nothing Then
            MsgBox("Cal triar un recurs", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim proxy = New XPAServerProxy.XPAServerClient()

        If (TB_Places.Text = "") Then
            TB_Places.Text = 0
        End If
        If Not IsNumeric(TB_Places.Text) Then
            MsgBox("El nombre de places ha de ser un número", MsgBoxStyle.Exclamation)
            Return
        End If
        proxy.Open()

        proxy.updateRecurs(CB_Recurs.SelectedItem(0).ToString, Me.TBDesc.Text, Me.TB_Places.Text)
        Me.reload = False
        Me.CB_Recurs.ItemsSource = New DataView(proxy.getTotsRecursosOrdenatsPerDescripcio())
        proxy.Close()
        Me.TBDesc.Text = ""
    End Sub

    Private Sub CB_Recurs_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles CB_Recurs.SelectionChanged
        ' Cleared first, so a skipped lookup, or one that returns no rows, leaves 0 and an empty
        ' description.
        Me.TB_Places.Text = 0
        Me.TBDesc.Text = ""
        If (Me.reload) Then
            Dim proxy = New XPAServerProxy.XPAServerClient()
            Dim result As DataTable

            proxy.Open()
            result = proxy.getRecurs(CB_Recurs.SelectedItem(0).ToString)
            proxy.Close()
            ' If several rows come back, the boxes keep the values from the last one.
            For Each row As DataRow In result.Rows
                Me.TB_Places.Text = row.Item("NumPlaces")
                Me.TBDesc.Text = row.Item("Descripcio")
            Next
        End If
        Me.reload = True
    End Sub
End Class
