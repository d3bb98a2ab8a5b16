''' <summary>
''' Shows one reservation described by the caller-set App string and deletes it on the server when
''' Eliminar is pressed; dni and App must be set before the window loads. App holds the time in its
''' first five characters and, from character 8 on, a colon-separated id, type and description, so
''' "09:15, 42:Recurs:Sala" yields time 09:15, id 42, type Recurs and description Sala. The Eliminar
''' handler picks one of three server deletions by that type.
''' </summary>
Public Class DeleteReserves
    Public dni, App As String
    Dim data As Date

    Public Sub New(ByVal data As Date)
        InitializeComponent()
        Me.data = data
    End Sub
    Private Sub DeleteReserves_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Me.LHora.Content = Mid(App, 1, 5)

        Me.tbData.Text = data.ToString("d")
        Me.tbData.IsEnabled = False
        ' Index 2 needs at least two colons after character 8, or this throws.
        Me.LDesc.Content = Split(Mid(App, 8), ":")(2)
    End Sub

   
    Private Sub BCancelar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancelar.Click
        Me.Close()
    End Sub

    Private Sub BEliminar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BEliminar.Click
        Dim tipus As String = Trim(Split(Mid(App, 8), ":")(1))
        If tipus = "Peticio" Then
            Dim xps As New XPAServerProxy.XPAServerClient
            xps.Open()
            ' TimeSpan.Parse turns the "09:15" prefix into 9 h 15 min; petitions and resource
            ' bookings are matched by id, dni, date and that time.
            xps.deletePeticio(Split(Mid(App, 8), ":")(0), dni, data, TimeSpan.Parse(Mid(App, 1, 5)))
            xps.Close()
            Me.Close()
        Else
            If tipus = "Recurs" Then
                Dim xps As New XPAServerProxy.XPAServerClient
                xps.Open()
                xps.deleteReservaRecurs(Split(Mid(App, 8), ":")(0), dni, data, TimeSpan.Parse(Mid(App, 1, 5)))
                xps.Close()
                Me.Close()
            Else
                ' Activities are deleted by id and dni alone; any other type leaves the window
                ' open with nothing deleted.
                If tipus = "Activitat" Then
                    Dim xps As New XPAServerProxy.XPAServerClient
                    xps.Open()
                    xps.deleteReservaActivitat(Split(Mid(App, 8), ":")(0), dni)
                    xps.Close()
                    Me.Close()
                End If
            End If
        End If

    End Sub

End Class
