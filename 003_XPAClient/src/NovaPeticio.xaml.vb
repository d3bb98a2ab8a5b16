' Lets the user file a request for a service on a date fixed by the caller. Loading fills
' CB_Peticio with the server's services sorted by description, preselects the first and shows the
' date read-only. BPeticio sends the chosen service, dni, date and hour to the server, then closes
' the window. Each server call opens its own proxy and closes it at once.
Imports System.Windows

''' <summary>
''' NovaPeticio
''' </summary>
Partial Public Class NovaPeticio
    Inherits Window

    Dim data As DateTime
    Public dni As String

    Public Sub New(ByVal data As DateTime)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.data = data
    End Sub

    Private Sub NovaPeticio_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim proxy As New XPAServerProxy.XPAServerClient
        proxy.Open()
        CB_Peticio.ItemsSource = New DataView(proxy.getTotsServeisOrdenatsPerDescripcio())
        proxy.Close()
        If (CB_Peticio.Items.Count > 0) Then
            CB_Peticio.SelectedIndex = 0
        End If

        tbData.Text = data.ToString("d")
        tbData.IsEnabled = False
    End Sub

    Private Sub BCancelar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancelar.Click
        Me.Close()
    End Sub

    Private Sub BPeticio_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BPeticio.Click
        'insertem la peticio en la base de dades
        If CB_Peticio.SelectedItem Is Nothing Then
            MsgBox("Cal triar un servei", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim proxy As New XPAServerProxy.XPAServerClient
        proxy.Open()
        ' SelectedItem(0) is the first column of the chosen row. The hour becomes an "H:00"
        ' string, so hour 9 gives "9:00", which parses to nine hours.
        proxy.addPeticio(CB_Peticio.SelectedItem(0), dni, data, TimeSpan.Parse(Me._timePicker.SelectedHour.ToString() + ":00"))
        proxy.Close()
        Me.Close()
    End Sub


End Class
