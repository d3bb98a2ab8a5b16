Imports System.Windows

''' <summary>
''' ReservaActivitat
''' </summary>
Partial Public Class ReservaActivitat
    Inherits Window


    Public dni As String, Activitat As Integer

    Public Sub New(ByVal Activ As Integer, ByVal _dni As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Activitat = Activ
        dni = _dni
    End Sub

    Private Sub BCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancel.Click
        Me.Close()
    End Sub

    Private Sub ReservaActivitat_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim records As DataTable
        Dim proxy As New XPAServerProxy.XPAServerClient
        proxy.Open()
        records = proxy.getActivitat(Activitat)
        proxy.Close()
        ' Each row overwrites the labels, so only the last row stays shown.
        For Each registre As DataRow In records.Rows
            LData.Content = registre("Data")
            LDescripcio.Content = registre("Descripcio")
            LHora.Content = registre("Hora")
            LPlacDisp.Content = registre("NumPlaces")
        Next
    End Sub

    Private Sub BResAct_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BResAct.Click
        'insertem la reserva en la base de dades
        Dim resultat As Boolean
        Dim places As Integer
        Dim numero As Boolean = Integer.TryParse(TB_Places.Text, places)
        Dim proxy As New XPAServerProxy.XPAServerClient
        proxy.Open()
        ' Free places after this booking, from the count the server holds now, so that bookings
        ' made since this window opened count too. For example, 5 free and 2 requested give 3,
        ' which is stored with updateActPlaces.
        Dim disp As Integer = CInt(proxy.getActivitat(Activitat).Rows(0)("NumPlaces")) - places

        If Not numero Then
            MsgBox("El nombre de places ha de ser un número", MsgBoxStyle.Exclamation)
        ElseIf places < 0 Then
            MsgBox("El nombre de places no pot ser negatiu", MsgBoxStyle.Exclamation)
        ElseIf disp < 0 Then
            MsgBox("Ha superat el nombre de places disponibles", MsgBoxStyle.Exclamation)
        Else
            ' The place count is lowered only once the booking has been added.
            resultat = proxy.addReservaActivitat(Activitat, dni, places)
            If resultat Then resultat = proxy.updateActPlaces(Activitat, disp)
        End If
        proxy.Close()
        ' The window closes after a warning as well as after booking.
        Me.Close()
    End Sub


End Class
