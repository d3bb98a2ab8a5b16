' Employee month calendar of the activities returned by getActivitats. carregaAgenda rebuilds the
' appointment list from the server and SetAppointments hands the displayed month's part to the
' calendar, so each change calls them in that order. Double-clicking an appointment deletes that
' activity at once, with no prompt, and double-clicking a day opens ALtaActivitat for that date.
Imports Calendari
Partial Public Class Empleat_Activitats
    Private _myAppointmentsList As New List(Of Appointment)
    Private _codiAgenda As New List(Of Agenda)
    Private selectedDay As Date

    Private Sub Calendari_AppointmentDblClicked(ByVal Appointment_Id As Integer) Handles Calendari.AppointmentDblClicked
        Dim xs As New XPAServerProxy.XPAServerClient
        xs.Open()
        ' Reservations tied to the activity are removed before the activity itself.
        xs.deleteResActRelacionades(Appointment_Id)
        xs.deleteActivitat(Appointment_Id)
        xs.Close()
        carregaAgenda()
        SetAppointments()
    End Sub

    Private Sub Calendari_DayBoxDoubleClicked(ByVal e As Calendari.NewAppointmentEventArgs) Handles Calendari.DayBoxDoubleClicked
        Dim dt As Date
        dt = e.StartDate
        Dim f As New ALtaActivitat(dt)
        ' ShowDialog blocks, so the reload below runs once the dialog closes, whether or not
        ' anything was saved.
        f.ShowDialog()
        carregaAgenda()
        SetAppointments()
    End Sub

    Private Sub DisplayMonthChanged(ByVal e As Calendari.MonthChangedEventArgs) Handles Calendari.DisplayMonthChanged
        SetAppointments()
    End Sub
 

    Private Sub carregaAgenda()
        Dim xps As New XPAServerProxy.XPAServerClient
        Dim dt As DataTable

        xps.Open()
        dt = xps.getActivitats()
        xps.Close()
        _myAppointmentsList = New List(Of Appointment)
        _codiAgenda = New List(Of Agenda)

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
                ' Start and end are the same date; the time of day appears only in Subject.
                .EndTime = ag.Data
                ' Hora becomes a DateTime of that many ticks for HH:mm formatting, so 14:05 with
                ' 20 places and "Ioga" gives "14:05 - 20: Ioga".
                .Subject = New DateTime(ag.Hora.Ticks).ToString("HH:mm") + " - " + row("NumPlaces").ToString + ": " + row("Descripcio").ToString
            End With
            _myAppointmentsList.Add(ap)
        Next
    End Sub

    Private Sub SetAppointments()
        ' Keeps appointments whose start matches both the month and the year of the displayed
        ' start date, so a March activity of another year is dropped.
        Calendari.MonthAppointments = _myAppointmentsList.FindAll( _
          Function(apt) apt.StartTime.HasValue() AndAlso _
            ((apt.StartTime.Value.Month = Calendari.DisplayStartDate.Month) AndAlso _
             (apt.StartTime.Value.Year = Calendari.DisplayStartDate.Year)))
    End Sub

    Private Sub Empleat_Activitats_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        carregaAgenda()
        SetAppointments()
    End Sub


    Public Class Agenda
        Public Desc As String
        Public Codi As Integer
        Public Data As Date
        Public Hora As TimeSpan
    End Class
End Class
