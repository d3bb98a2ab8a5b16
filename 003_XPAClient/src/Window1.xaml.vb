' Main calendar window that shows one user's bookings month by month. carregaAgenda turns the
' user's agenda rows from the service into appointments, and SetAppointments gives the calendar
' only those in the displayed month. Double-clicking an appointment opens the deletion dialog for
' it, and the right-click menu opens the resource or request dialog for the day that
' DayBoxRightButtonUp saved in selectedDay. After each dialog closes, both methods run again so
' the calendar shows the server's current state. dni must be set before the window loads, because
' Loaded uses it to fetch the agenda.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input
Imports Calendari
Imports Calendari.MonthView
Imports System.Data
Public Class Window1
    Public dni As String
    Private _myAppointmentsList As New List(Of Appointment)
    Private _codiAgenda As New List(Of Agenda)
    ''' <summary>
    ''' Holds the day chosen by a click until the dialog opened afterwards needs it.
    ''' </summary>
    Private selectedDay As DateTime


    Public Class Agenda
        Public Tipus As String
        Public Codi As Integer
        Public Data As Date
        Public Hora As TimeSpan
    End Class

    Private Sub Window1_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        carregaAgenda()
        SetAppointments()
    End Sub

    Private Sub Calendari_AppointmentDblClicked(ByVal Appointment_Id As Integer) Handles Calendari.AppointmentDblClicked
        ' Appointment IDs are only positions in the latest load and are renumbered from 1 on every
        ' carregaAgenda. They are therefore valid only against the current MonthAppointments.
        selectedDay = Calendari.MonthAppointments.Find(Function(apt As Appointment) apt.AppointmentID = Appointment_Id).StartTime
        Dim p As DeleteReserves = New DeleteReserves(selectedDay)
        p.dni = dni
        p.App = Calendari.MonthAppointments.Find(Function(apt As Appointment) apt.AppointmentID = Appointment_Id).Subject

        p.ShowDialog()
        carregaAgenda()
        SetAppointments()
    End Sub

    Private Sub Calendari_DayBoxDoubleClicked(ByVal e As Calendari.NewAppointmentEventArgs) Handles Calendari.DayBoxDoubleClicked
        MsgBox("DayBox")
    End Sub

    Private Sub DisplayMonthChanged(ByVal e As Calendari.MonthChangedEventArgs) Handles Calendari.DisplayMonthChanged
        SetAppointments()
    End Sub

    Private Sub carregaAgenda()
        Dim myclient As XPAServerProxy.XPAServerClient = New XPAServerProxy.XPAServerClient
        Dim dt As DataTable
        myclient.Open()
        dt = myclient.getAgendaClient(dni)
        myclient.Close()
        _myAppointmentsList = New List(Of Calendari.Appointment)
        _codiAgenda = New List(Of Agenda)
        ' Numbering restarts at 1 on every reload, so the third row of the table gets ID 3.
        Dim contador As Integer = 1

        Dim dr As DataRow
        For Each dr In dt.Rows
            Dim a As Agenda = New Agenda
            Dim cita As Appointment = New Appointment
            a.Codi = dr("Codi")
            a.Tipus = dr("Tipus")
            a.Data = dr("Data")
            a.Hora = (CType(dr("Hora"), TimeSpan))

            cita.AppointmentID = contador
            ' StartTime and EndTime both hold only the day. The hour appears only in the Subject
            ' text.
            cita.StartTime = a.Data
            cita.EndTime = a.Data

            ' The TimeSpan's ticks become a DateTime on the first day of the calendar so it can be
            ' formatted. For example, 9:30 gives "09:30", and Subject reads "09:30 - Codi: Tipus:
            ' Descripcio" with the row's values.
            Dim Hora As New DateTime(a.Hora.Ticks)
            cita.Subject = Hora.ToString("HH:mm") & " - " & dr("Codi") & ": " & a.Tipus & ": " & dr("Descripcio").ToString()
            _myAppointmentsList.Add(cita)
            contador = contador + 1
        Next

    End Sub

    Private Sub SetAppointments()
        ' Both month and year must match, so the same month of another year is hidden.
        ' Appointments without a StartTime are left out.
        Calendari.MonthAppointments = _myAppointmentsList.FindAll(Function(apt As Appointment) _
                                                                      If(apt.StartTime IsNot Nothing, apt.StartTime.Value.Month = Calendari.DisplayStartDate.Month AndAlso _
                                                                         apt.StartTime.Value.Year = Calendari.DisplayStartDate.Year, False))

    End Sub

    Private Sub DayBoxDoubleClicked_event(ByVal e As NewAppointmentEventArgs)


        MessageBox.Show("You double-clicked on day " + e.StartDate.Value.ToShortDateString(), "Calendar Event", MessageBoxButton.OK)

    End Sub

    Private Sub AppointmentDblClicked(ByVal Appointment_Id As Integer)
        MessageBox.Show("You double-clicked on appointment with ID = " & Appointment_Id, "Calendar Event", MessageBoxButton.OK)

    End Sub


    ' This event is fired when you release the right button of the mouse over a Daybox
    Private Sub DayBoxRightButtonUp(ByVal e As NewAppointmentEventArgs) Handles Calendari.DayBoxRightButtonUp

        ' The day is saved here because the menu item handlers run later and read selectedDay, not
        ' these event args.
        selectedDay = e.StartDate

        ' Show the context menu
        Calendari.ContextMenu.IsOpen = True
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)


        ' The new dialog gets selectedDay as its fixed booking day and dni as the client.
        Dim p As ReservaRecurs = New ReservaRecurs(selectedDay)
        p.dni = dni

        p.ShowDialog()
        carregaAgenda()
        SetAppointments()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim p As NovaPeticio = New NovaPeticio(selectedDay)
        p.dni = dni
        p.ShowDialog()

        carregaAgenda()
        SetAppointments()
    End Sub

End Class
