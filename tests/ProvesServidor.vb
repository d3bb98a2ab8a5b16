Imports System.Configuration
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports Xunit
Imports XPAClient.XPAServerProxy

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test calls the server that xpa.sh starts, through the client's own proxy, as the screens
''' do. Each test works on users, activities, resources and services of its own.
''' </summary>
Public Class ProvesServidor

    ''' <summary>
    ''' Nine o'clock, the hour given to every activity that NovaActivitat makes and to most
    ''' bookings. The checks expect an hour back from the server as text of the form "09:00:00".
    ''' </summary>
    Private Shared ReadOnly Nou As New TimeSpan(9, 0, 0)
    Private Shared ReadOnly Deu As New TimeSpan(10, 0, 0)

    ' The client's own endpoint from its App.config. Under Mono the proxy's parameterless constructor
    ' finds its contract by loading every type of every assembly, and the client's windows can't load
    ' without WPF, so the proxy gets that endpoint's binding and address here.
    Private Shared Function Servidor() As XPAServerClient
        ' This is the first endpoint of the client section. BasicHttpBinding(name) reads the
        ' binding settings from the basicHttpBinding element of that name, so the endpoint must
        ' use basicHttpBinding.
        Dim punt As ChannelEndpointElement = CType(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection).Endpoints(0)
        Dim s As New XPAServerClient(New BasicHttpBinding(punt.BindingConfiguration), New EndpointAddress(punt.Address))
        ' The proxy is opened here and closed by each test's Using block.
        s.Open()
        Return s
    End Function

    ''' <summary>
    ''' Every guest gets the password "clau", room 101 and today's date. A false result from either
    ''' call fails the test at once, before it reaches its own steps.
    ''' </summary>
    Private Shared Sub NouClient(ByVal s As XPAServerClient, ByVal id As String, Optional ByVal nom As String = "Anna", Optional ByVal cognom1 As String = "Puig")
        Assert.True(s.addUsuari(id, nom, cognom1, "Soler", "clau"))
        Assert.True(s.addClient(id, 101, Today))
    End Sub

    ' The id of the row with this description, as the screens read it from their lists.
    Private Shared Function IdDe(ByVal taula As DataTable, ByVal descripcio As String) As Integer
        ' This takes the first column of the first row that matches, which the callers treat as
        ' the id. If no row matches, (0) on the empty array throws. The prefixes that each test
        ' puts on its descriptions (A1, R2 …) keep the rows of one test apart from those of the
        ' others.
        Return CInt(taula.Select("Descripcio = '" & descripcio & "'")(0)(0))
    End Function

    Private Shared Function NovaActivitat(ByVal s As XPAServerClient, ByVal descripcio As String, ByVal places As Integer) As Integer
        ' The date literal reads month first, so every activity falls on the 2nd of March, at
        ' nine.
        Assert.True(s.addActivitat(descripcio, places, #3/2/2030#, Nou))
        Return IdDe(s.getActivitats(), descripcio)
    End Function

    Private Shared Function Places(ByVal s As XPAServerClient, ByVal activitat As Integer) As Integer
        ' Rows(0) throws if the activity no longer exists, so callers only ask about activities
        ' that they have kept.
        Return CInt(s.getActivitat(activitat).Rows(0)("NumPlaces"))
    End Function

    Private Shared Function NouRecurs(ByVal s As XPAServerClient, ByVal descripcio As String) As Integer
        ' Every resource starts with 4 places; StaffManageResources checks that value back as "4".
        Assert.True(s.addRecurs(descripcio, 4))
        Return IdDe(s.getTotsRecursosOrdenatsPerDescripcio(), descripcio)
    End Function

    Private Shared Function NouServei(ByVal s As XPAServerClient, ByVal descripcio As String) As Integer
        Assert.True(s.addServei(descripcio))
        Return IdDe(s.getTotsServeisOrdenatsPerDescripcio(), descripcio)
    End Function

    Private Shared Function Ocupat(ByVal s As XPAServerClient, ByVal recurs As Integer, ByVal data As Date, ByVal hora As TimeSpan) As Integer
        ' The tests read "quants" as the number of bookings of that resource at that date and
        ' hour: 0 while the slot is free, 1 after one booking.
        Return CInt(s.recursDisponible(recurs, data, hora).Rows(0)("quants"))
    End Function

    Private Shared Function Tipus(ByVal agenda As DataTable) As String()
        ' Each agenda row becomes "Tipus Codi", for example "Activitat 7" for activity 7. The
        ' server's row order is kept, so comparing these arrays checks the order as well as the
        ' contents.
        Return agenda.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Tipus") & " " & r("Codi"))).ToArray()
    End Function

    <Fact>
    Public Sub StaffManageActivities()
        Using s = Servidor()
            Dim ioga = NovaActivitat(s, "A1 Ioga", 12)
            NovaActivitat(s, "A1 Aquagym", 8)
            Dim descripcions = s.getActivitats().Rows.Cast(Of DataRow).Select(Function(r) r("Descripcio").ToString()).ToList()
            ' This holds only if getActivitats is sorted by description, because "A1 Aquagym"
            ' sorts before "A1 Ioga".
            Assert.True(descripcions.IndexOf("A1 Aquagym") < descripcions.IndexOf("A1 Ioga"))

            Assert.True(s.updateActivitat(ioga, "A1 Ioga suau", 10, #3/3/2030#, Deu))
            Dim fila = s.getActivitat(ioga).Rows(0)
            ' Data goes through CDate before it is formatted, so the check does not depend on the
            ' type of the column. #3/3/2030# must come back as "03/03/2030", and Deu as
            ' "10:00:00".
            Assert.Equal({"A1 Ioga suau", "10", "03/03/2030", "10:00:00"}, {fila("Descripcio"), fila("NumPlaces").ToString(), CDate(fila("Data")).ToString("dd/MM/yyyy"), fila("Hora").ToString()})

            NouClient(s, "A1CLIENT")
            Assert.True(s.addReservaActivitat(ioga, "A1CLIENT", 2))
            ' The bookings are removed before the activity, in that order. The empty agenda
            ' afterwards shows that no booking of the guest is left.
            Assert.True(s.deleteResActRelacionades(ioga))
            Assert.True(s.deleteActivitat(ioga))
            Assert.Equal(0, s.getActivitat(ioga).Rows.Count)
            Assert.Empty(Tipus(s.getAgendaClient("A1CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub GuestBooksAnActivity()
        Using s = Servidor()
            Dim id = NovaActivitat(s, "A2 Tennis", 5)
            NouClient(s, "A2CLIENT")
            Dim lliures = s.getActivitatsOrdenadesDisponibles().Rows.Cast(Of DataRow).Select(Function(r) CInt(r("NumPlaces"))).ToList()
            ' The list must already be in descending order, because it has to equal its own
            ' descending sort.
            Assert.Equal(lliures.OrderByDescending(Function(n) n), lliures)

            ' As ReservaActivitat does: book, then store the places left.
            Dim disp = Places(s, id) - 2
            Assert.True(s.addReservaActivitat(id, "A2CLIENT", 2))
            Assert.True(s.updateActPlaces(id, disp))
            Assert.Equal(3, Places(s, id))
            Assert.Equal({"Activitat " & id}, Tipus(s.getAgendaClient("A2CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub GuestCancelsAnActivityBooking()
        Using s = Servidor()
            Dim id = NovaActivitat(s, "A3 Golf", 5)
            NouClient(s, "A3CLIENT")
            s.addReservaActivitat(id, "A3CLIENT", 2)
            ' With bookings of 2 and 1 places, 5 − 2 − 1 leaves the 2 places stored on the next
            ' line.
            s.addReservaActivitat(id, "A3CLIENT", 1)   ' the same guest books once more
            s.updateActPlaces(id, 2)
            Assert.True(s.deleteReservaActivitat(id, "A3CLIENT"))
            ' A single cancellation must remove both bookings of this guest and give back all 3
            ' places: 2 + 3 = 5. The empty agenda confirms that no booking is left.
            Assert.Equal(5, Places(s, id))
            Assert.Empty(Tipus(s.getAgendaClient("A3CLIENT")))
            ' Cancelling a booking that is no longer there gives no places back.
            Assert.False(s.deleteReservaActivitat(id, "A3CLIENT"))
            Assert.Equal(5, Places(s, id))
        End Using
    End Sub

    <Fact>
    Public Sub CancellingOneOfTwoActivityBookingsGivesBackItsSeatsAlone()
        Using s = Servidor()
            Dim golf = NovaActivitat(s, "A4 Golf", 5)
            Dim vela = NovaActivitat(s, "A4 Vela", 6)
            NouClient(s, "A4CLIENT")
            s.addReservaActivitat(golf, "A4CLIENT", 2)
            ' Golf goes from 5 to 3 places and vela from 6 to 5, so after the cancellation both
            ' should read 5. Golf gets its own 2 places back, and vela stays as it was.
            s.updateActPlaces(golf, 3)
            s.addReservaActivitat(vela, "A4CLIENT", 1)
            s.updateActPlaces(vela, 5)
            Assert.True(s.deleteReservaActivitat(golf, "A4CLIENT"))
            Assert.Equal({5, 5}, {Places(s, golf), Places(s, vela)})
            Assert.Equal({"Activitat " & vela}, Tipus(s.getAgendaClient("A4CLIENT")))

            ' Removing the guest gives back the seats of every booking left.
            Assert.True(s.deleteReservesActClient("A4CLIENT"))
            Assert.Equal(6, Places(s, vela))
            Assert.False(s.deleteReservesActClient("A4CLIENT"))
        End Using
    End Sub

    <Fact>
    Public Sub StaffManageResources()
        Using s = Servidor()
            Dim id = NouRecurs(s, "R1 Pista")
            Assert.Equal("4", s.getRecurs(id).Rows(0)("NumPlaces").ToString())
            Assert.True(s.updateRecurs(id, "R1 Pista coberta", 2))
            Dim fila = s.getRecurs(id).Rows(0)
            Assert.Equal({"R1 Pista coberta", "2"}, {fila("Descripcio"), fila("NumPlaces").ToString()})

            NouClient(s, "R1CLIENT")
            ' As with activities, the resource's bookings are removed before the resource itself.
            Assert.True(s.addReservaRecurs(id, "R1CLIENT", #4/1/2030#, Nou))
            Assert.True(s.deleteReservesRecurs(id))
            Assert.True(s.deleteRecurs(id))
            Assert.Equal(0, s.getRecurs(id).Rows.Count)
            Assert.Empty(Tipus(s.getAgendaClient("R1CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub GuestBooksAResource()
        Using s = Servidor()
            Dim id = NouRecurs(s, "R2 Sauna")
            NouClient(s, "R2CLIENT")
            ' As ReservaRecurs does: book only a free slot.
            Assert.Equal(0, Ocupat(s, id, #4/2/2030#, Nou))
            Assert.True(s.addReservaRecurs(id, "R2CLIENT", #4/2/2030#, Nou))
            Assert.Equal(1, Ocupat(s, id, #4/2/2030#, Nou))
            Assert.Equal({"Recurs " & id}, Tipus(s.getAgendaClient("R2CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub ABusyResourceIsFreeAtAnotherHourAndDate()
        Using s = Servidor()
            Dim id = NouRecurs(s, "R3 Sauna")
            NouClient(s, "R3CLIENT")
            s.addReservaRecurs(id, "R3CLIENT", #4/3/2030#, Nou)
            ' A booking makes only its exact slot busy. The same day at ten, and the next day at
            ' nine, both stay free.
            Assert.Equal({1, 0, 0}, {Ocupat(s, id, #4/3/2030#, Nou), Ocupat(s, id, #4/3/2030#, Deu), Ocupat(s, id, #4/4/2030#, Nou)})
        End Using
    End Sub

    <Fact>
    Public Sub AResourceBookingIsCancelled()
        Using s = Servidor()
            Dim id = NouRecurs(s, "R4 Pista")
            NouClient(s, "R4CLIENT")
            s.addReservaRecurs(id, "R4CLIENT", #4/5/2030#, Nou)
            ' A resource booking is named by resource, guest, date and hour together.
            Assert.True(s.deleteReservaRecurs(id, "R4CLIENT", #4/5/2030#, Nou))
            Assert.Equal(0, Ocupat(s, id, #4/5/2030#, Nou))
            Assert.Empty(Tipus(s.getAgendaClient("R4CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub ABookingOrRequestIsCancelledByItsDateAndHourAlone()
        Using s = Servidor()
            Dim recurs = NouRecurs(s, "R5 Pista")
            Dim servei = NouServei(s, "R5 Taxi")
            NouClient(s, "R5CLIENT")
            ' The two bookings differ only in the hour, and the two requests only in the date.
            ' Each delete must therefore leave its twin untouched.
            s.addReservaRecurs(recurs, "R5CLIENT", #4/6/2030#, Nou)
            s.addReservaRecurs(recurs, "R5CLIENT", #4/6/2030#, Deu)
            s.addPeticio(servei, "R5CLIENT", #4/6/2030#, Nou)
            s.addPeticio(servei, "R5CLIENT", #4/7/2030#, Nou)
            Assert.True(s.deleteReservaRecurs(recurs, "R5CLIENT", #4/6/2030#, Deu))
            Assert.True(s.deletePeticio(servei, "R5CLIENT", #4/7/2030#, Nou))
            ' Each agenda row becomes "Tipus day hour" and the rows are sorted, so the check does
            ' not depend on the server's row order.
            Dim queden = s.getAgendaClient("R5CLIENT").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Tipus") & " " & CDate(r("Data")).Day & " " & r("Hora").ToString())).OrderBy(Function(t) t)
            Assert.Equal({"Peticio 6 09:00:00", "Recurs 6 09:00:00"}, queden)
        End Using
    End Sub

    <Fact>
    Public Sub StaffManageServices()
        Using s = Servidor()
            Dim id = NouServei(s, "S1 Bugaderia")
            Assert.True(s.updateServei(id, "S1 Planxa"))
            ' Renaming keeps the id: a lookup under the new name finds the same row.
            Assert.Equal(id, IdDe(s.getTotsServeisOrdenatsPerDescripcio(), "S1 Planxa"))

            NouClient(s, "S1CLIENT")
            s.addPeticio(id, "S1CLIENT", #5/1/2030#, Nou)
            ' The requests are removed before the service, in the same order as for activities and
            ' resources.
            Assert.True(s.deletePeticionsServei(id))
            Assert.True(s.deleteServei(id))
            Assert.Empty(s.getTotsServeisOrdenatsPerDescripcio().Select("Descripcio = 'S1 Planxa'"))
            Assert.Empty(Tipus(s.getAgendaClient("S1CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub GuestRequestsAService()
        Using s = Servidor()
            Dim id = NouServei(s, "S2 Despertador")
            NouClient(s, "S2CLIENT")
            Assert.True(s.addPeticio(id, "S2CLIENT", #5/2/2030#, Deu))
            Dim fila = s.getAgendaClient("S2CLIENT").Rows(0)
            ' A request's agenda row carries the service id as Codi and the service's description,
            ' together with the hour of the request.
            Assert.Equal({"Peticio", id.ToString(), "S2 Despertador", "10:00:00"}, {fila("Tipus"), fila("Codi").ToString(), fila("Descripcio"), fila("Hora").ToString()})
        End Using
    End Sub

    <Fact>
    Public Sub ARequestIsCancelled()
        Using s = Servidor()
            Dim id = NouServei(s, "S3 Taxi")
            NouClient(s, "S3CLIENT")
            s.addPeticio(id, "S3CLIENT", #5/3/2030#, Deu)
            Assert.True(s.deletePeticio(id, "S3CLIENT", #5/3/2030#, Deu))
            Assert.Empty(Tipus(s.getAgendaClient("S3CLIENT")))
        End Using
    End Sub

    <Fact>
    Public Sub AGuestsAgendaHoldsEveryKindOfBookingByDate()
        Using s = Servidor()
            NouClient(s, "G1CLIENT")
            Dim activitat = NovaActivitat(s, "G1 Ioga", 5)   ' on 2 March 2030 at nine
            Dim recurs = NouRecurs(s, "G1 Pista")
            Dim servei = NouServei(s, "G1 Taxi")
            ' The three entries are added out of date order: the request on the 4th, the resource
            ' booking on the 1st and the activity on the 2nd. The agenda is expected to list them
            ' as resource, activity, request.
            s.addPeticio(servei, "G1CLIENT", #3/4/2030#, Deu)
            s.addReservaRecurs(recurs, "G1CLIENT", #3/1/2030#, Deu)
            s.addReservaActivitat(activitat, "G1CLIENT", 1)
            Dim agenda = s.getAgendaClient("G1CLIENT")
            Assert.Equal({"Recurs " & recurs, "Activitat " & activitat, "Peticio " & servei}, Tipus(agenda))
            ' Row 1 is the activity. It shows the date and hour of the activity itself, from
            ' NovaActivitat, because addReservaActivitat is given none.
            Assert.Equal({"G1 Ioga", "02/03/2030", "09:00:00"}, {agenda.Rows(1)("Descripcio"), CDate(agenda.Rows(1)("Data")).ToString("dd/MM/yyyy"), agenda.Rows(1)("Hora").ToString()})
        End Using
    End Sub

    <Fact>
    Public Sub TheStaffCalendarHoldsEveryGuestsBookings()
        Using s = Servidor()
            NouClient(s, "G2CLIENTA")
            NouClient(s, "G2CLIENTB")
            Dim servei = NouServei(s, "G2 Taxi")
            s.addPeticio(servei, "G2CLIENTA", #6/1/2030#, Nou)
            s.addPeticio(servei, "G2CLIENTB", #6/1/2030#, Deu)
            ' DataTable.Select filters the calendar of every guest down to this service's
            ' requests. The LINQ Select then takes each row's idUsuari, sorted so that the order
            ' of the rows does not matter.
            Dim usuaris = s.getTotsAgenda().Select("Tipus = 'Peticio' AND Codi = " & servei).Select(Function(r) r("idUsuari").ToString()).OrderBy(Function(u) u)
            Assert.Equal({"G2CLIENTA", "G2CLIENTB"}, usuaris)
        End Using
    End Sub

    <Fact>
    Public Sub TheFirstEmployeeLogsIn()
        Using s = Servidor()
            ' As Login does: the user, the password against its kept form, then the staff menu.
            Dim desat = s.CercaUsuari("admin").Rows(0)("Password").ToString()
            Assert.True(DataBase.TaulaUsuaris.passwordCorrecte("admin", desat))
            Assert.False(DataBase.TaulaUsuaris.passwordCorrecte("Admin", desat))
            Assert.Equal(1, CInt(s.EsEmpleat("admin").Rows(0)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub StaffRegisterAGuestAndAnEmployee()
        Using s = Servidor()
            NouClient(s, "U1CLIENT")
            ' The employee is a user plus an Empleat row. EsEmpleat is expected to count 0 for the
            ' guest and 1 for the employee.
            Assert.True(s.addUsuari("U1EMPL", "Pere", "Vila", "Roca", "clau"))
            Assert.True(s.addEmpleat("U1EMPL"))
            Assert.Equal({0, 1}, {CInt(s.EsEmpleat("U1CLIENT").Rows(0)(0)), CInt(s.EsEmpleat("U1EMPL").Rows(0)(0))})
            Assert.Equal("101", s.CercaClient("U1CLIENT").Rows(0)("NumHabitacio").ToString())
            ' An id already taken is refused.
            Assert.False(s.addUsuari("U1EMPL", "Altre", "Nom", "", "clau"))
            ' The password is kept only in a form that it can be checked against.
            Dim desat = s.CercaUsuari("U1EMPL").Rows(0)("Password").ToString()
            Assert.NotEqual("clau", desat)
            Assert.True(DataBase.TaulaUsuaris.passwordCorrecte("clau", desat))
        End Using
    End Sub

    <Fact>
    Public Sub StaffEditAUser()
        Using s = Servidor()
            NouClient(s, "U2CLIENT")
            s.addUsuari("U2EMPL", "Pere", "Vila", "Roca", "clau")
            s.addEmpleat("U2EMPL")
            Assert.Equal(1, s.CercaUsuari("U2CLIENT").Rows.Count)
            ' CercaEmpl finds only users with an Empleat row, so it finds no guest.
            Assert.Equal(0, s.CercaEmpl("U2CLIENT").Rows.Count)
            Assert.Equal("Pere", s.CercaEmpl("U2EMPL").Rows(0)("Nom"))

            Assert.True(s.updateUsuari("U2CLIENT", "Anna Maria", "Puig", "Serra", "nova"))
            Assert.True(s.updateClient("U2CLIENT", 202))
            Dim fila = s.CercaClient("U2CLIENT").Rows(0)
            Assert.Equal({"Anna Maria", "Serra", "202"}, {fila("Nom"), fila("Cognom2"), fila("NumHabitacio").ToString()})
            Assert.True(DataBase.TaulaUsuaris.passwordCorrecte("nova", fila("Password").ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub StaffRemoveAGuestAndAnEmployee()
        Using s = Servidor()
            NouClient(s, "12345678A")
            s.addUsuari("87654321B", "Pere", "Vila", "Roca", "clau")
            s.addEmpleat("87654321B")
            Dim activitat = NovaActivitat(s, "U3 Ioga", 5)
            s.addReservaActivitat(activitat, "12345678A", 2)
            s.updateActPlaces(activitat, 3)
            s.addPeticio(NouServei(s, "U3 Taxi"), "12345678A", #7/1/2030#, Nou)
            s.addReservaRecurs(NouRecurs(s, "U3 Pista"), "12345678A", #7/1/2030#, Nou)

            ' As Empleat_BuscaUsuari does.
            Assert.True(s.deleteReservesActClient("12345678A"))
            Assert.True(s.deletePeticionsClient("12345678A"))
            Assert.True(s.deleteResRecursosClient("12345678A"))
            Assert.True(s.deleteClient("12345678A"))
            Assert.True(s.deleteUsuari("12345678A"))
            Assert.True(s.deleteEmpleat("87654321B"))
            Assert.True(s.deleteUsuari("87654321B"))

            Assert.Equal({0, 0, 0}, {s.CercaUsuari("12345678A").Rows.Count, s.CercaUsuari("87654321B").Rows.Count, CInt(s.EsEmpleat("87654321B").Rows(0)(0))})
            ' Removing the guest's activity bookings gives the activity back its 2 places: 3 + 2 =
            ' 5.
            Assert.Equal(5, Places(s, activitat))
            Assert.Empty(Tipus(s.getAgendaClient("12345678A")))
        End Using
    End Sub

    <Fact>
    Public Sub StaffSearchClientsById()
        Using s = Servidor()
            NouClient(s, "C1CLIENT")
            ' The fourth filter is the id, and the other three are left empty.
            Assert.Equal("C1CLIENT", s.cercaClients("", "", "", "C1CLIENT").Rows(0)("idUsuari"))
        End Using
    End Sub

    <Fact>
    Public Sub SearchingClientsJoinsTwoFiltersAndWithNoneGivesEveryClient()
        Using s = Servidor()
            NouClient(s, "C2CLIENTA", "Joan", "Garcia")
            NouClient(s, "C2CLIENTB", "Joan", "Ferrer")
            NouClient(s, "C2CLIENTC", "Marta", "Garcia")
            ' Only the C2 rows are kept, because the clients of the other tests are in the same
            ' table. Where keeps the server's order.
            Dim ids = Function(t As DataTable) t.Rows.Cast(Of DataRow).Select(Function(r) r("idUsuari").ToString()).Where(Function(id) id.StartsWith("C2")).ToArray()
            ' Both filters must hold, and the surname filter takes a LIKE pattern. Only Joan
            ' Garcia matches: Joan Ferrer fails the surname and Marta Garcia the name.
            Assert.Equal({"C2CLIENTA"}, ids(s.cercaClients("Joan", "Garc%", "", "")))
            ' No filter gives every client, by surname.
            Assert.Equal({"C2CLIENTB", "C2CLIENTA", "C2CLIENTC"}, ids(s.cercaClients("", "", "", "")))
        End Using
    End Sub

    <Fact>
    Public Sub UsersAreOrderedBySurname()
        Using s = Servidor()
            ' The Zzz user is added first, so the expected order, Aaa before Zzz, shows that the
            ' list is sorted by surname and not by when the users were added.
            s.addUsuari("O1ZZ", "Anna", "Zzz O1", "", "clau")
            s.addUsuari("O1AA", "Anna", "Aaa O1", "", "clau")
            Dim ids = s.getTotsUsuarisOrdenatsPerCognom().Rows.Cast(Of DataRow).Select(Function(r) r("idUsuari").ToString()).Where(Function(id) id.StartsWith("O1")).ToArray()
            Assert.Equal({"O1AA", "O1ZZ"}, ids)
        End Using
    End Sub

End Class
