' Dialog that books a resource for one fixed day at a chosen hour. On load it fills the combo box
' with resources from the service and shows the day read-only. On confirm it asks the service
' whether the resource is taken at that day and hour, and books it only if the answer is zero. The
' caller must set dni before showing the dialog, because the booking is made for that client.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data

Public Class ReservaRecurs

    Public dni As String
    Dim data As Date
    
        Public Sub New(ByVal data As Date)

            ' This call is required by the designer.
            InitializeComponent()

            Me.data = data
            ' Add any initialization after the InitializeComponent() call.

        End Sub

    Private Sub ReservaRecurs_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Afegeixi el codi per a la gestió d'esdeveniments del formulari aquí.

        Dim myclient As XPAServerProxy.XPAServerClient = New XPAServerProxy.XPAServerClient
        myclient.Open()
        CB_Recurs.ItemsSource = New DataView(myclient.getTotsRecursosOrdenatsPerDescripcio)
        myclient.Close()

        If CB_Recurs.Items.Count > 0 Then CB_Recurs.SelectedIndex = 0

        ' Uses the current culture's short date pattern. The box is disabled so the day given to
        ' the constructor cannot change.
        tbData.Text = data.ToString("d")

        tbData.IsEnabled = False
    End Sub

    Private Sub BCancelar_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancelar.Click
        Me.Close()
    End Sub

    Private Sub BResRecurs_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BResRecurs.Click
        If CB_Recurs.SelectedItem Is Nothing Then
            MsgBox("Cal triar un recurs", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim dades As DataTable
        Dim quants As Integer
        Dim r As DataRow
        Dim myclient As XPAServerProxy.XPAServerClient = New XPAServerProxy.XPAServerClient
        myclient.Open()
        ' SelectedItem(0) is the first column of the chosen resource row. The hour passes through
        ' text, so hour 9 becomes "9:00", which parses to 09:00:00.
        dades = myclient.recursDisponible(CB_Recurs.SelectedItem(0), data, TimeSpan.Parse(_timePicker.SelectedHour.ToString() + ":00"))
        quants = 0
        ' Each row overwrites quants, so only the last row's value decides availability. With no
        ' rows quants stays 0 and the booking goes ahead.
        For Each r In dades.Rows
            quants = r("quants")
        Next
        ' When the resource is taken, the dialog closes without booking, and the proxy is closed
        ' first.
        If quants > 0 Then
            MsgBox("Recurs no disponible")
            myclient.Close()
            Me.Close()
            Return
        End If
        myclient.addReservaRecurs(CB_Recurs.SelectedItem(0), dni, data, TimeSpan.Parse(_timePicker.SelectedHour.ToString() + ":00"))

        myclient.Close()
        Me.Close()
    End Sub
  
End Class
