' Shows the server's agenda in a month calendar and deletes an entry when it is double-clicked.
' Loading fetches all agenda rows, builds one appointment per row whose subject packs time, code,
' type, description and user id, and caches the full list. Only appointments in the displayed
' month are given to the calendar. The double-click handler parses that subject back to choose the
' server delete call, so the subject format and the parsing must change together.
Imports Calendari
Partial Public Class Empleat_Calendari

    Dim App As String = ""
    Dim _myAppointmentsList As New List(Of Appointment)
    Dim _codiAgenda As New List(Of Agenda)
    Dim selectedDay As DateTime
    Public AppProp As Array

    Private Sub Calendari_AppointmentDblClicked(ByVal Appointment_Id As Integer) Handles Calendari.AppointmentDblClicked
        ' The id is looked up in MonthAppointments, which holds only the displayed month's
        ' entries, numbered by carregaAgenda.
        selectedDay = Calendari.MonthAppointments.Find(Function(apt) apt.AppointmentID = Appointment_Id).StartTime
        App = Calendari.MonthAppointments.Find(Function(apt) apt.AppointmentID = Appointment_Id).Subject

        ' Skips the "HH:mm - " prefix; the split gives Codi, Tipus, Descripcio, idUsuari. A colon in
        ' Descripcio splits it further, so idUsuari is taken as the last part.
        AppProp = Split(Trim(Mid(App, 8)), ":")
        Dim idUsuari As String = Trim(AppProp(UBound(AppProp)).ToString)

        ' Any type other than these three deletes nothing, but the agenda is still reloaded.
        Select Case Trim(AppProp(1))
            Case "Peticio"
                Dim client As New XPAServerProxy.XPAServerClient
                client.Open()
                ' Mid(App, 1, 5) is the "HH:mm" prefix, so "09:30" parses to 9 hours 30 minutes.
                client.deletePeticio(AppProp(0).ToString, idUsuari, selectedDay, TimeSpan.Parse(Mid(App, 1, 5)))
                client.Close()

            Case "Recurs"
                Dim client As New XPAServerProxy.XPAServerClient
                client.Open()
                client.deleteReservaRecurs(AppProp(0).ToString, idUsuari, selectedDay, TimeSpan.Parse(Mid(App, 1, 5)))
                client.Close()

            Case "Activitat"
                Dim client As New XPAServerProxy.XPAServerClient
                client.Open()
                ' Activity bookings are deleted by code and user only, without date or time.
                client.deleteReservaActivitat(AppProp(0).ToString, idUsuari)
                client.Close()
        End Select

        ' Reloading renumbers every appointment from 1 before the view is filtered again.
        carregaAgenda()
        SetAppointments()

    End Sub

    Private Sub DisplayMonthChanged(ByVal e As MonthChangedEventArgs) Handles Calendari.DisplayMonthChanged
        ' Only refilters the cached list; the server is not called.
        SetAppointments()
    End Sub

    Private Sub carregaAgenda()
        Dim resultat As DataTable

        Dim client As New XPAServerProxy.XPAServerClient
        client.Open()
        resultat = client.getTotsAgenda()
        client.Close()

        ' Fresh lists keep a reload from adding duplicates.
        _myAppointmentsList = New List(Of Appointment)
        _codiAgenda = New List(Of Agenda)


        'recorro el resultat i afegeixo les files a la llista de apointments
        Dim Id As Integer = 1

        For Each arow As DataRow In resultat.Rows
            Dim Agenda As New Agenda
            Dim cita As New Appointment

            Agenda.Codi = arow("Codi")
            Agenda.Tipus = arow("Tipus")
            Agenda.Data = arow("Data")
            Agenda.Hora = arow("Hora")

            cita.AppointmentID = Id
            cita.StartTime = Agenda.Data
            cita.EndTime = Agenda.Data

            ' Wraps the time-of-day ticks in a DateTime so "HH:mm" formatting works, e.g. 14:05:00
            ' gives "14:05".
            Dim Hora As Date = New DateTime(Agenda.Hora.Ticks)

            ' Gives e.g. "14:05 - 12: Peticio: Reunio: 7"; the first eight characters are the time
            ' plus " - ".
            cita.Subject = Hora.ToString("HH:mm") & " - " & arow("Codi") & ": " & Agenda.Tipus & ": " & arow("Descripcio").ToString & ": " & arow("idUsuari").ToString
            _myAppointmentsList.Add(cita)
            Id = Id + 1

        Next

    End Sub

    Private Sub SetAppointments()
        ' Appointments without a StartTime are left out.
        Calendari.MonthAppointments = _myAppointmentsList.FindAll(Function(apt) _
                                      apt.StartTime.HasValue _
                                      AndAlso apt.StartTime.Value.Month = Calendari.DisplayStartDate.Month _
                                      AndAlso apt.StartTime.Value.Year = Calendari.DisplayStartDate.Year)
    End Sub

    Public Class Agenda
        Public Tipus As String
        Public Codi As Integer
        Public Data As Date
        Public Hora As TimeSpan
    End Class





    ''' <summary>
    ''' Loads and filters in the same order as after a deletion.
    ''' </summary>
    Private Sub Empleat_Calendari_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        carregaAgenda()
        SetAppointments()


    End Sub
End Class
