Imports System.Windows


Imports AC.AvalonControlsLibrary
Imports System


Public Class ALtaActivitat

    ''' <summary>
    ''' Activity date given by the caller, sent to the server unchanged.
    ''' </summary>
    Dim data As Date
    ''' <summary>
    ''' Afageix una activitat a la base de dades
    ''' </summary>
    ''' 
    Public Sub New(ByVal data As Date)

        ' Aquesta crida es requerida per al disseny del dissenyador.
        InitializeComponent()

        ' Afegiu qualsevol inicialització després de la crida a InitializeComponent().
        Me.data = data


    End Sub

    Private Sub BCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BCancel.Click
        Me.Close()
    End Sub

    Private Sub BAlta_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BAlta.Click
        Dim Proxy As New XPAServerProxy.XPAServerClient

        ' A blank or whitespace-only places field is sent as 0, never as an empty string; other text
        ' that is not a number is refused.
        If Trim(TB_Places.Text) = "" Then
            TB_Places.Text = 0
        End If
        If Not IsNumeric(TB_Places.Text) Then
            MsgBox("El nombre de places ha de ser un número", MsgBoxStyle.Exclamation)
            Return
        End If

        ' Only the hour is kept: hour 9 becomes "9:00", which parses to a TimeSpan of 09:00, so
        ' minutes are always zero. A failed call releases the proxy and leaves the window open.
        Try
            Proxy.Open()
            Proxy.addActivitat(Trim(TBDesc.Text), TB_Places.Text, data, TimeSpan.Parse(_timePicker.SelectedHour.ToString() + ":00"))
            Proxy.Close()
        Catch ex As Exception
            Proxy.Abort()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return
        End Try
        Me.Close()

    End Sub

    Private Sub ALtaActivitat_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        TB_Places.Text = 0
    End Sub
End Class
