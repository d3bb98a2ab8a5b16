' Client month calendar of the activities from getActivitatsOrdenadesDisponibles, where
' double-clicking an activity opens ReservaActivitat for it and the caller-set dni. Appointments
' are built and filtered as in the employee calendar: carregaAgenda reloads the list from the
' server, then SetAppointments shows the displayed month's part, and both rerun in that order
' after the reservation dialog closes. Double-clicking a day only shows its date.
Imports Calendari
Imports System.Windows
Imports System.Windows.MessageBox

Partial Public Class calActivitats

    Public dni As String
    Private _myAppointmentsList As New List(Of Appointment)
    Private _codiAgenda As New List(Of Agenda)
    Private selectedDay As Date

    Private Sub Calendari_AppointmentDblClicked(ByVal Appointment_Id As Integer) Handles Calendari.AppointmentDblClicked

        ' dni must be set before this runs; the dialog is modal, so the reload follows its
        ' closing.
        Dim ra As New ReservaActivitat(Appointment_Id, dni)
        ra.ShowDialog()
        carregaAgenda()
        SetAppointments()


    End Sub

    Private Sub Calendari_DayBoxDoubleClicked(ByVal e As Calendari.NewAppointmentEventArgs) Handles Calendari.DayBoxDoubleClicked
        Dim dt As Date
        dt = e.StartDate
        MsgBox(dt.ToShortDateString)
    End Sub


    Private Sub DisplayMonthChanged(ByVal e As Calendari.MonthChangedEventArgs) Handles Calendari.DisplayMonthChanged

        ' Month changes only refilter the cached list; no server call is made.
        SetAppointments()

    End Sub
   
    Private Sub calActivitats_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        carregaAgenda()
        SetAppointments()
    End Sub

    Private Sub carregaAgenda()
        Dim xps As New XPAServerProxy.XPAServerClient
        Dim dt As DataTable

        xps.Open()
        dt = xps.getActivitatsOrdenadesDisponibles()
        xps.Close()
        _myAppointmentsList = New List(Of Appointment)
        _codiAgenda = New List(Of Agenda)

        ' Descripcio, idActivitat, Data and Hora must be non-null here, as CType of DBNull throws
        ' InvalidCastException; a null NumPlaces just prints as empty.
        For Each row As DataRow In dt.Rows
            Dim ag As New Agenda
            Dim ap As New Appointment
            ag.Desc = CType(row("Descripcio"), String)
            ag.Codi = CType(row("idActivitat"), Integer)
            ag.Data = CType(row("Data"), DateTime)
            ag.Hora = CType(row("Hora"), TimeSpan)

            With ap
                .AppointmentID = CType(row("idActivitat"), Integer)
                .StartTime = ag.Data
                .EndTime = ag.Data
                .Subject = New DateTime(ag.Hora.Ticks).ToString("HH:mm") + " - " + row("NumPlaces").ToString + ": " + row("Descripcio").ToString
            End With
            _myAppointmentsList.Add(ap)
        Next
    End Sub

    Private Sub SetAppointments()
        ' An appointment with no start value never appears, whatever the month.
        Calendari.MonthAppointments = _myAppointmentsList.FindAll( _
          Function(apt) apt.StartTime.HasValue() AndAlso _
            ((apt.StartTime.Value.Month = Calendari.DisplayStartDate.Month) AndAlso _
             (apt.StartTime.Value.Year = Calendari.DisplayStartDate.Year)))
    End Sub

    Private Sub DayBoxDoubleClicked_event(ByVal e As NewAppointmentEventArgs)
        MessageBox.Show("You double-clicked on day " & (CType(e.StartDate, Date)).ToShortDateString(), "Calendar Event", MessageBoxButton.OK)
    End Sub

    Private Sub AppointmentDblClicked(ByVal Appointment_Id As Integer)
        MessageBox.Show("You double-clicked on appointment with ID = " & Appointment_Id, "Calendar Event", MessageBoxButton.OK)
    End Sub


    ''' <summary>
    ''' Per-row holder filled in carregaAgenda; only its Data and Hora feed the appointment.
    ''' </summary>
    Public Class Agenda

        Public Desc As String
        Public Codi As Integer
        Public Data As Date
        Public Hora As TimeSpan
    End Class

End Class
