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
        Dim places As Integer = CInt(TB_Places.Text)
        ' Free places after this booking, from the shown count. For example, 5 free and 2
        ' requested give 3, which is stored with updateActPlaces.
        Dim disp As Integer = CInt(LPlacDisp.Content) - places

        If places < 0 Then
            MsgBox("El nombre de places no pot ser negatiu", MsgBoxStyle.Exclamation)
        ElseIf disp < 0 Then
            MsgBox("Ha superat el nombre de places disponibles", MsgBoxStyle.Exclamation)
        Else
            Dim proxy As New XPAServerProxy.XPAServerClient
            proxy.Open()
            ' The booking is added before the place count is lowered.
            resultat = proxy.addReservaActivitat(Activitat, dni, places)
            resultat = proxy.updateActPlaces(Activitat, disp)
            proxy.Close()
        End If
        ' The window closes after a warning as well as after booking.
        Me.Close()
    End Sub


End Class
