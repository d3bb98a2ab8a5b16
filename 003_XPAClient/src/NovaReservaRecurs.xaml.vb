' Opens a window for reserving a resource on a date fixed by the caller. On load it fills
' _cbRecursos from the server's activity list and shows the date in the current culture's short
' date format. The cancel handler closes the window.
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' NovaReservaRecurs
''' </summary>
Partial Public Class NovaReservaRecurs
    Inherits Window

    Dim data As DateTime

    Public Sub New(ByVal data As DateTime)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.data = data
    End Sub

    Private Sub _reservar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub

    Private Sub _cancelar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub NovaReservaRecurs_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim proxy As New XPAServerProxy.XPAServerClient
        proxy.Open()
        _cbRecursos.ItemsSource = New DataView(proxy.getActivitats())
        proxy.Close()
        ' Index 0 is set only for a non-empty list, since an empty server result has no first
        ' item.
        If (_cbRecursos.Items.Count > 0) Then
            _cbRecursos.SelectedIndex = 0
        End If
        _tbData.Text = data.ToString("d")
    End Sub

End Class
