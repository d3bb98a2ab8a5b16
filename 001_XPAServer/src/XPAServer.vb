Imports DataBase
Imports LogManager

Public Class XPAServer
    Implements IXPAServer

    ''' <summary>
    ''' Retorna totes les activitats
    ''' </summary>
    ''' <returns>totes les acvitats</returns>
    Public Function getActivitats() As DataTable Implements IXPAServer.getActivitats
        Try
            Dim taula As New TaulaActivitat
            getActivitats = taula.getTotesActivitatsOrdenadesPerDescripcio()
        Catch ex As Exception
            escriuLogException(ex)
            getActivitats = Nothing
        End Try
        
    End Function

    ''' <summary>
    ''' Afegeix una activitat
    ''' </summary>
    Public Function addActivitat(ByVal Descripcio As String, ByVal NumPlaces As Integer, _
                          ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean Implements IXPAServer.addActivitat
        Try
            Dim taula As New TaulaActivitat
            addActivitat = taula.addActivitat(Descripcio, NumPlaces, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            addActivitat = False
        End Try
        
    End Function

    ''' <summary>
    ''' Esborra una activitat
    ''' </summary>
    Public Function deleteActivitat(ByVal idActividad As Integer) As Boolean Implements IXPAServer.deleteActivitat
        Try
            Dim taula As New TaulaActivitat
            deleteActivitat = taula.deleteActivitat(idActividad)
        Catch ex As Exception
            escriuLogException(ex)
            deleteActivitat = False
        End Try
        
    End Function

    ''' <summary>
    ''' Actualitza una activitat
    ''' </summary>
    Public Function updateActivitat(ByVal idActividad As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer, _
                                    ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean Implements IXPAServer.updateActivitat
        Try
            Dim taula As New TaulaActivitat
            updateActivitat = taula.updateActivitat(idActividad, Descripcio, NumPlaces, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            updateActivitat = False
        End Try
    End Function

    ''' <summary>
    ''' Retorna els esdeveniments de l'agenda
    ''' </summary>
    Public Function getTotsAgenda() As DataTable Implements IXPAServer.getTotsAgenda
        Try
            Dim taula As New Consultes
            getTotsAgenda = taula.getTotsAgenda
        Catch ex As Exception
            escriuLogException(ex)
            getTotsAgenda = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Afegeix una reserva de /a la taula reserva_recurs
    ''' </summary>
    ''' <param name="Recurs">Identificador del recurs</param>
    ''' <param name="Client">Identificador del client</param>
    ''' <param name="Data">Data de la reserva</param>
    ''' <param name="Hora">Hora de la reserva</param>
    ''' <returns>True si s'ha afegit sense problemes, false en cas contrari</returns>
    Public Function addReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, _
                                     ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean Implements IXPAServer.addReservaRecurs
        Try
            Dim taula As New TaulaReservaRecurs
            addReservaRecurs = taula.addReservaRecurs(Recurs, Client, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            addReservaRecurs = False
        End Try
        
    End Function

    ''' <summary>
    ''' Funcio que retorna els recursos ordenats ascendentment
    ''' </summary>
    Public Function getTotsRecursosOrdenatsPerDescripcio() As DataTable Implements IXPAServer.getTotsRecursosOrdenatsPerDescripcio
        Try
            Dim taula As New TaulaRecurs
            getTotsRecursosOrdenatsPerDescripcio = taula.getTotsRecursosOrdenatsPerDescripcio()
        Catch ex As Exception
            escriuLogException(ex)
            getTotsRecursosOrdenatsPerDescripcio = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que retorna els serveis ordenats ascendentment per descripció
    ''' </summary>
    Public Function getTotsServeisOrdenatsPerDescripcio() As DataTable Implements IXPAServer.getTotsServeisOrdenatsPerDescripcio
        Try
            Dim taula As New TaulaServei
            getTotsServeisOrdenatsPerDescripcio = taula.getTotsServeisOrdenatsPerDescripcio()
        Catch ex As Exception
            escriuLogException(ex)
            getTotsServeisOrdenatsPerDescripcio = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que cerca usuaris de la taula client
    ''' </summary>
    Public Function cercaClients(ByVal nom As String, _
                               ByVal cognom1 As String, _
                               ByVal cognom2 As String, _
                               ByVal idclient As String) As DataTable Implements IXPAServer.cercaClients
        Try
            Dim taula As New Consultes
            cercaClients = taula.cercaClients(nom, cognom1, cognom2, idclient)
        Catch ex As Exception
            escriuLogException(ex)
            cercaClients = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que cerca un usuari donat un identificador d'aquest
    ''' </summary>
    Public Function CercaUsuari(ByVal idUsuari As String) As DataTable Implements IXPAServer.CercaUsuari
        Try
            Dim taula As New Consultes
            CercaUsuari = taula.CercaUsuari(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            CercaUsuari = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que retorna l'agenda d'un client donat
    ''' </summary>
    Public Function getAgendaClient(ByVal idUsuari As String) As DataTable Implements IXPAServer.getAgendaClient
        Try
            Dim taula As New Consultes
            getAgendaClient = taula.getAgendaClient(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            getAgendaClient = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que retorna les activitats ordenades descendentment per dispo
    ''' </summary>
    Public Function getActivitatsOrdenadesDisponibles() As DataTable Implements IXPAServer.getActivitatsOrdenadesDisponibles
        Try
            Dim taula As New TaulaActivitat
            getActivitatsOrdenadesDisponibles = taula.getActivitatsOrdenadesDisponibles
        Catch ex As Exception
            escriuLogException(ex)
            getActivitatsOrdenadesDisponibles = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Funcio que retorna la informacio d'una activitat donat un identificador d'aquesta
    ''' </summary>
    Public Function getActivitat(ByVal idActivitat) As DataTable Implements IXPAServer.getActivitat
        Try
            Dim taula As New TaulaActivitat
            getActivitat = taula.getActivitat(idActivitat)
        Catch ex As Exception
            escriuLogException(ex)
            getActivitat = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Funcio que fa una reserva d'una activitat sobre un client contra el servidor
    ''' </summary>
    Public Function addReservaActivitat(ByVal Activitat As Integer, _
                                  ByVal Client As String, _
                                  ByVal Places As Integer) As Boolean Implements IXPAServer.addReservaActivitat
        Try
            Dim taula As New TaulaReservaActivitat
            addReservaActivitat = taula.addReservaActivitat(Activitat, Client, Places)
        Catch ex As Exception
            escriuLogException(ex)
            addReservaActivitat = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que actualitza les places d'una activitat en funcio d'una reserva
    ''' </summary>
    Public Function updateActPlaces(ByVal idActividad As Integer, ByVal NumPlaces As Integer) As Boolean Implements IXPAServer.updateActPlaces
        Try
            Dim taula As New TaulaActivitat
            updateActPlaces = taula.updateActPlaces(idActividad, NumPlaces)
        Catch ex As Exception
            escriuLogException(ex)
            updateActPlaces = False
        End Try
    End Function

    Public Function addPeticio(ByVal Servei As Integer, ByVal Client As String, _
                               ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean Implements IXPAServer.addPeticio
        Try
            Dim taula As New TaulaPeticioServei
            addPeticio = taula.addPeticio(Servei, Client, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            addPeticio = False
        End Try

    End Function

    ''' <summary>
    ''' Funcio que esborra una reserva d'una activitat
    ''' </summary>
    Public Function deleteReservaActivitat(ByVal Activitat As Integer, ByVal Client As String) As Boolean Implements IXPAServer.deleteReservaActivitat
        Try
            Dim taula As New TaulaReservaActivitat
            deleteReservaActivitat = taula.deleteReservaActivitat(Activitat, Client)
        Catch ex As Exception
            escriuLogException(ex)
            deleteReservaActivitat = False
        End Try
    End Function

    Public Function deleteReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, _
                             ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean Implements IXPAServer.deleteReservaRecurs
        Try
            Dim taula As New TaulaReservaRecurs
            deleteReservaRecurs = taula.deleteReservaRecurs(Recurs, Client, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            deleteReservaRecurs = False
        End Try
    End Function

    Public Function deletePeticio(ByVal Servei As Integer, ByVal Client As String, _
                           ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean Implements IXPAServer.deletePeticio
        Try
            Dim taula As New TaulaPeticioServei
            deletePeticio = taula.deletePeticio(Servei, Client, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            deletePeticio = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que determina si una persona és empleada
    ''' </summary>
    Public Function EsEmpleat(ByVal idUsuari As String) As DataTable Implements IXPAServer.EsEmpleat
        Try
            Dim taula As New Consultes
            EsEmpleat = taula.EsEmpleat(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            EsEmpleat = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Funcio que retorna els clients ordenats per cognom
    ''' </summary>
    Public Function getTotsUsuarisOrdenatsPerCognom() As DataTable Implements IXPAServer.getTotsUsuarisOrdenatsPerCognom
        Try
            Dim taula As New TaulaUsuaris
            getTotsUsuarisOrdenatsPerCognom = taula.getTotsUsuarisOrdenatsPerCognom
        Catch ex As Exception
            escriuLogException(ex)
            getTotsUsuarisOrdenatsPerCognom = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que cerca el id de client donat un identificador d'usuari
    ''' </summary>
    Public Function CercaClient(ByVal idUsuari As String) As DataTable Implements IXPAServer.CercaClient
        Try
            Dim taula As New Consultes
            CercaClient = taula.CercaClient(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            CercaClient = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que cerca l'empleat donat un identificador d'usuari
    ''' </summary>
    Public Function CercaEmpl(ByVal idUsuari As String) As DataTable Implements IXPAServer.CercaEmpl
        Try
            Dim taula As New Consultes
            CercaEmpl = taula.CercaEmpl(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            CercaEmpl = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Funcio que afegeix un client
    ''' </summary>
    ''' <param name="idUsuari">idUsuari</param>
    ''' <param name="NumHabitacio">Num habitacio</param>
    ''' <param name="Data">Data</param>
    Public Function addClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer, ByVal Data As Date) As Boolean Implements IXPAServer.addClient
        Try
            Dim taula As New TaulaClient
            addClient = taula.addClient(idUsuari, NumHabitacio, Data)
        Catch ex As Exception
            escriuLogException(ex)
            addClient = False
        End Try

    End Function

    ''' <summary>
    ''' Funcio que afegeix un usuari
    ''' </summary>
    ''' <param name="idUsuari">id de l'usuari</param>
    ''' <param name="Nom">Nom</param>
    ''' <param name="Cognom1">Cognom1</param>
    ''' <param name="Cognom2">Cognom2</param>
    ''' <param name="Password">Password</param>
    Public Function addUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, _
                       ByVal Cognom2 As String, ByVal Password As String) As Boolean Implements IXPAServer.addUsuari
        Try
            Dim taula As New TaulaUsuaris
            addUsuari = taula.addUsuari(idUsuari, Nom, Cognom1, Cognom2, Password)
        Catch ex As Exception
            escriuLogException(ex)
            addUsuari = False
        End Try

    End Function


    ''' <summary>
    ''' Funcio que esborra un client
    ''' </summary>
    ''' <param name="idUsuari">Id de l'usuari</param>
    Public Function deleteClient(ByVal idUsuari As String) As Boolean Implements IXPAServer.deleteClient
        Try
            Dim taula As New TaulaClient
            deleteClient = taula.deleteClient(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            deleteClient = False
        End Try

    End Function

    ''' <summary>
    ''' Funcio que esborra un usuari
    ''' </summary>
    ''' <param name="idUsuari">Id de l'usuari</param>
    Public Function deleteUsuari(ByVal idUsuari As String) As Boolean Implements IXPAServer.deleteUsuari
        Try
            Dim taula As New TaulaUsuaris
            deleteUsuari = taula.deleteUsuari(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            deleteUsuari = False
        End Try

    End Function


    ''' <summary>
    ''' Funcio que esborra un empleat de la taula Empleat
    ''' </summary>
    ''' <param name="idUsuari">Id de l'usuari</param>
    Public Function deleteEmpleat(ByVal idUsuari As String) As Boolean Implements IXPAServer.deleteEmpleat
        Try
            Dim taula As New TaulaEmpleat
            deleteEmpleat = taula.deleteEmpleat(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            deleteEmpleat = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que afegeix un empleat a la taula empleat de la base de dades
    ''' </summary>
    ''' <param name="idUsuari">id de l'usuari</param>
    Public Function addEmpleat(ByVal idUsuari As String) As Boolean Implements IXPAServer.addEmpleat
        Try
            Dim taula As New TaulaEmpleat
            addEmpleat = taula.addEmpleat(idUsuari)
        Catch ex As Exception
            escriuLogException(ex)
            addEmpleat = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que actualitza les dades d'un usuari
    ''' </summary>
    ''' <param name="idUsuari">id de l'usuari</param>
    ''' <param name="Nom">Nom</param>
    ''' <param name="Cognom1">Cognom1</param>
    ''' <param name="Cognom2">Cognom2</param>
    ''' <param name="Password">Password</param>
    Public Function updateUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, _
                       ByVal Cognom2 As String, ByVal Password As String) As Boolean Implements IXPAServer.updateUsuari
        Try
            Dim taula As New TaulaUsuaris
            updateUsuari = taula.updateUsuari(idUsuari, Nom, Cognom1, Cognom2, Password)
        Catch ex As Exception
            escriuLogException(ex)
            updateUsuari = False
        End Try

    End Function


    ''' <summary>
    ''' Funcio que actualitza les dades d'un client
    ''' </summary>
    Public Function updateClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer) As Boolean Implements IXPAServer.updateClient
        Try
            Dim taula As New TaulaClient
            updateClient = taula.updateClient(idUsuari, NumHabitacio)
        Catch ex As Exception
            escriuLogException(ex)
            updateClient = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que afegeix un servei
    ''' </summary>
    ''' <param name="Descripcio">Descripcio Servei</param>
    Public Function addServei(ByVal Descripcio As String) As Boolean Implements IXPAServer.addServei
        Try
            Dim taula As New TaulaServei
            addServei = taula.addServei(Descripcio)
        Catch ex As Exception
            escriuLogException(ex)
            addServei = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que esborra un servei
    ''' </summary>
    ''' <param name="idServei">Identificador del servei</param>
    Public Function deleteServei(ByVal idServei As Integer) As Boolean Implements IXPAServer.deleteServei
        Try
            Dim taula As New TaulaServei
            deleteServei = taula.deleteServei(idServei)
        Catch ex As Exception
            escriuLogException(ex)
            deleteServei = False
        End Try

    End Function

    ''' <summary>
    ''' Funcio que updata les dades d'un servei
    ''' </summary>
    ''' <param name="idServei">Identificador del servei</param>
    ''' <param name="Descripcio">Descripcio servei</param>
    Public Function updateServei(ByVal idServei As Integer, ByVal Descripcio As String) As Boolean Implements IXPAServer.updateServei
        Try
            Dim taula As New TaulaServei
            updateServei = taula.updateServei(idServei, Descripcio)
        Catch ex As Exception
            escriuLogException(ex)
            updateServei = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que afegeix un recurs al servidor
    ''' </summary>
    ''' <param name="Descripcio">Descripcio de l'instalacio</param>
    ''' <param name="NumPlaces">Num places del recurs</param>
    Public Function addRecurs(ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean Implements IXPAServer.addRecurs
        Try
            Dim taula As New TaulaRecurs
            addRecurs = taula.addRecurs(Descripcio, NumPlaces)
        Catch ex As Exception
            escriuLogException(ex)
            addRecurs = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que esborra un recurs del servidor
    ''' </summary>
    ''' <param name="idRecurs">identificador del recurs a esborrar</param>
    Public Function deleteRecurs(ByVal idRecurs As Integer) As Boolean Implements IXPAServer.deleteRecurs
        Try
            Dim taula As New TaulaRecurs
            deleteRecurs = taula.deleteRecurs(idRecurs)
        Catch ex As Exception
            escriuLogException(ex)
            deleteRecurs = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que updata les dades d'un recurs
    ''' </summary>
    ''' <param name="idRecurs">Identificador del recurs</param>
    ''' <param name="Descripcio">Descripcio recurs</param>
    ''' <param name="NumPlaces">Numero de places</param>
    Public Function updateRecurs(ByVal idRecurs As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean Implements IXPAServer.updateRecurs
        Try
            Dim taula As New TaulaRecurs
            updateRecurs = taula.updateRecurs(idRecurs, Descripcio, NumPlaces)
        Catch ex As Exception
            escriuLogException(ex)
            updateRecurs = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que retorna un recurs donada la seva id
    ''' </summary>
    ''' <param name="idRecurs">Identificador del recurs</param>
    Public Function getRecurs(ByVal idRecurs As Integer) As DataTable Implements IXPAServer.getRecurs
        Try
            Dim taula As New TaulaRecurs
            getRecurs = taula.getRecurs(idRecurs)
        Catch ex As Exception
            escriuLogException(ex)
            getRecurs = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Funcio que esborra les reserves que duu un activitat
    ''' </summary>
    ''' <param name="Activitat">Activitat a esborrar</param>
    Public Function deleteResActRelacionades(ByVal Activitat As Integer) As Boolean Implements IXPAServer.deleteResActRelacionades
        Try
            Dim taula As New TaulaReservaActivitat
            deleteResActRelacionades = taula.deleteResActRelacionades(Activitat)
        Catch ex As Exception
            escriuLogException(ex)
            deleteResActRelacionades = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que esborra les reserves que un client de les activitats
    ''' </summary>
    ''' <param name="Client">Identificador del client</param>
    Public Function deleteReservesActClient(ByVal Client As String) As Boolean Implements IXPAServer.deleteReservesActClient
        Try
            Dim taula As New TaulaReservaActivitat
            deleteReservesActClient = taula.deleteReservesActClient(Client)
        Catch ex As Exception
            escriuLogException(ex)
            deleteReservesActClient = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que elimina les reserves de recursos d'un client
    ''' </summary>
    ''' <param name="Client">Identificador del client</param>
    Public Function deleteResRecursosClient(ByVal Client As String) As Boolean Implements IXPAServer.deleteResRecursosClient
        Try
            Dim taula As New TaulaReservaRecurs
            deleteResRecursosClient = taula.deleteResRecursosClient(Client)
        Catch ex As Exception
            escriuLogException(ex)
            deleteResRecursosClient = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que elimina les reserves d'un recurs
    ''' </summary>
    ''' <param name="Recurs">Recurs a esborrar</param>
    Public Function deleteReservesRecurs(ByVal Recurs As Integer) As Boolean Implements IXPAServer.deleteReservesRecurs
        Try
            Dim taula As New TaulaReservaRecurs
            deleteReservesRecurs = taula.deleteReservesRecurs(Recurs)
        Catch ex As Exception
            escriuLogException(ex)
            deleteReservesRecurs = False
        End Try
    End Function


    ''' <summary>
    ''' Funcio que esborra les peticions d'un client
    ''' </summary>
    ''' <param name="Client">Identificador del client</param>
    Public Function deletePeticionsClient(ByVal Client As String) As Boolean Implements IXPAServer.deletePeticionsClient
        Try
            Dim taula As New TaulaPeticioServei
            deletePeticionsClient = taula.deletePeticionsClient(Client)
        Catch ex As Exception
            escriuLogException(ex)
            deletePeticionsClient = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que esborra les peticions d'un servei donat
    ''' </summary>
    Public Function deletePeticionsServei(ByVal Servei As Integer) As Boolean Implements IXPAServer.deletePeticionsServei
        Try
            Dim taula As New TaulaPeticioServei
            deletePeticionsServei = taula.deletePeticionsServei(Servei)
        Catch ex As Exception
            escriuLogException(ex)
            deletePeticionsServei = False
        End Try
    End Function

    ''' <summary>
    ''' Funcio que donades unes dades determina si un recurs és reservable
    ''' </summary>
    ''' <returns>Taula amb les dades de disponibilitat del recurs</returns>
    Public Function recursDisponible(ByVal Recurs As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As DataTable Implements IXPAServer.recursDisponible
        Try
            Dim taula As New TaulaReservaRecurs
            recursDisponible = taula.recursDisponible(Recurs, Data, Hora)
        Catch ex As Exception
            escriuLogException(ex)
            recursDisponible = Nothing
        End Try

    End Function

End Class
