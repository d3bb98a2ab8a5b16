Imports System.ServiceModel

<ServiceContract()>
Public Interface IXPAServer

    ''' <summary>
    ''' Retorna totes les activitats
    ''' </summary>
    ''' <returns>totes les acvitats</returns>
    <OperationContract()> _
    Function getActivitats() As DataTable

    ''' <summary>
    ''' Afegeix una activitat
    ''' </summary>
    <OperationContract()> _
    Function addActivitat(ByVal Descripcio As String, ByVal NumPlaces As Integer, _
                          ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean

    ''' <summary>
    ''' Esborra una activitat
    ''' </summary>
    <OperationContract()> _
    Function deleteActivitat(ByVal idActividad As Integer) As Boolean

    ''' <summary>
    ''' Actualitza una activitat
    ''' </summary>
    <OperationContract()> _
    Function updateActivitat(ByVal idActividad As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer, _
                            ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean

    ''' <summary>
    ''' Retorna els esdeveniments de l'agenda
    ''' </summary>
    <OperationContract()> _
    Function getTotsAgenda() As DataTable

    ''' <summary>
    ''' Afegeix una reserva de /a la taula reserva_recurs
    ''' </summary>
    ''' <param name="Recurs">Identificador del recurs</param>
    ''' <param name="Client">Identificador del client</param>
    ''' <param name="Data">Data de la reserva</param>
    ''' <param name="Hora">Hora de la reserva</param>
    ''' <returns>True si s'ha afegit sense problemes, false en cas contrari</returns>
    <OperationContract()> _
    Function addReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, _
                              ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean

    ''' <summary>
    ''' Funcio que retorna els recursos ordenats ascendentment
    ''' </summary>
    <OperationContract()> _
    Function getTotsRecursosOrdenatsPerDescripcio() As DataTable

    ''' <summary>
    ''' Funcio que retorna els serveis ordenats ascendentment per descripció
    ''' </summary>
    <OperationContract()> _
    Function getTotsServeisOrdenatsPerDescripcio() As DataTable

    ''' <summary>
    ''' Funcio que cerca usuaris de la taula client
    ''' </summary>
    <OperationContract()> _
    Function cercaClients(ByVal nom As String, _
                               ByVal cognom1 As String, _
                               ByVal cognom2 As String, _
                               ByVal idclient As String) As DataTable

    ''' <summary>
    ''' Funcio que cerca un usuari donat un identificador d'aquest
    ''' </summary>
    <OperationContract()> _
    Function CercaUsuari(ByVal idUsuari As String) As DataTable

    ''' <summary>
    ''' Funcio que retorna l'agenda d'un client donat
    ''' </summary>
    <OperationContract()> _
    Function getAgendaClient(ByVal idUsuari As String) As DataTable

    ''' <summary>
    ''' Funcio que retorna les activitats ordenades descendentment per dispo
    ''' </summary>
    <OperationContract()> _
    Function getActivitatsOrdenadesDisponibles() As DataTable

    ''' <summary>
    ''' Funcio que retorna la informacio d'una activitat donat un identificador d'aquesta
    ''' </summary>
    <OperationContract()> _
    Function getActivitat(ByVal idActivitat) As DataTable

    ''' <summary>
    ''' Funcio que fa una reserva d'una activitat sobre un client contra el servidor
    ''' </summary>
    <OperationContract()> _
    Function addReservaActivitat(ByVal Activitat As Integer, _
                                  ByVal Client As String, _
                                  ByVal Places As Integer) As Boolean

    ''' <summary>
    ''' Funcio que actualitza les places d'una activitat en funcio d'una reserva
    ''' </summary>
    <OperationContract()> _
    Function updateActPlaces(ByVal idActividad As Integer, ByVal NumPlaces As Integer) As Boolean

    <OperationContract()> _
    Function addPeticio(ByVal Servei As Integer, ByVal Client As String, _
                              ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean

    ''' <summary>
    ''' Funcio que esborra una reserva d'una activitat
    ''' </summary>
    <OperationContract()> _
    Function deleteReservaActivitat(ByVal Activitat As Integer, ByVal Client As String) As Boolean

    <OperationContract()> _
    Function deleteReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, _
                       ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean

    <OperationContract()> _
    Function deletePeticio(ByVal Servei As Integer, ByVal Client As String, _
                           ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean

    ''' <summary>
    ''' Funcio que determina si una persona és empleada
    ''' </summary>
    <OperationContract()> _
    Function EsEmpleat(ByVal idUsuari As String) As DataTable

    ''' <summary>
    ''' Funcio que retorna els clients ordenats per cognom
    ''' </summary>
    <OperationContract()> _
    Function getTotsUsuarisOrdenatsPerCognom() As DataTable

    ''' <summary>
    ''' Funcio que cerca el id de client donat un identificador d'usuari
    ''' </summary>
    <OperationContract()> _
    Function CercaClient(ByVal idUsuari As String) As DataTable

    ''' <summary>
    ''' Funcio que cerca l'empleat donat un identificador d'usuari
    ''' </summary>
    <OperationContract()> _
    Function CercaEmpl(ByVal idUsuari As String) As DataTable

    ''' <summary>
    ''' Funcio que afegeix un client
    ''' </summary>
    ''' <param name="idUsuari">idUsuari</param>
    ''' <param name="NumHabitacio">Num habitacio</param>
    ''' <param name="Data">Data</param>
    <OperationContract()> _
    Function addClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer, ByVal Data As Date) As Boolean

    ''' <summary>
    ''' Funcio que afegeix un usuari
    ''' </summary>
    ''' <param name="idUsuari">id de l'usuari</param>
    ''' <param name="Nom">Nom</param>
    ''' <param name="Cognom1">Cognom1</param>
    ''' <param name="Cognom2">Cognom2</param>
    ''' <param name="Password">Password</param>
    <OperationContract()> _
    Function addUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, _
                       ByVal Cognom2 As String, ByVal Password As String) As Boolean


    ''' <summary>
    ''' Funcio que esborra un client
    ''' </summary>
    ''' <param name="idUsuari">Id de l'usuari</param>
    <OperationContract()> _
    Function deleteClient(ByVal idUsuari As String) As Boolean

    ''' <summary>
    ''' Funcio que esborra un usuari
    ''' </summary>
    ''' <param name="idUsuari">Id de l'usuari</param>
    <OperationContract()> _
    Function deleteUsuari(ByVal idUsuari As String) As Boolean

    ''' <summary>
    ''' Funcio que esborra un empleat de la taula Empleat
    ''' </summary>
    ''' <param name="idUsuari">Id de l'usuari</param>
    <OperationContract()> _
    Function deleteEmpleat(ByVal idUsuari As String) As Boolean

    ''' <summary>
    ''' Funcio que afegeix un empleat a la taula empleat de la base de dades
    ''' </summary>
    ''' <param name="idUsuari">id de l'usuari</param>
    <OperationContract()> _
    Function addEmpleat(ByVal idUsuari As String) As Boolean
    ''' <summary>
    ''' Funcio que actualitza les dades d'un usuari
    ''' </summary>
    ''' <param name="idUsuari">id de l'usuari</param>
    ''' <param name="Nom">Nom</param>
    ''' <param name="Cognom1">Cognom1</param>
    ''' <param name="Cognom2">Cognom2</param>
    ''' <param name="Password">Password</param>
    <OperationContract()> _
    Function updateUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, _
                       ByVal Cognom2 As String, ByVal Password As String) As Boolean


    ''' <summary>
    ''' Funcio que actualitza les dades d'un client
    ''' </summary>
    <OperationContract()> _
    Function updateClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer) As Boolean


    ''' <summary>
    ''' Funcio que afegeix un servei
    ''' </summary>
    ''' <param name="Descripcio">Descripcio Servei</param>
    <OperationContract()> _
    Function addServei(ByVal Descripcio As String) As Boolean

    ''' <summary>
    ''' Funcio que esborra un servei
    ''' </summary>
    ''' <param name="idServei">Identificador del servei</param>
    <OperationContract()> _
    Function deleteServei(ByVal idServei As Integer) As Boolean

    ''' <summary>
    ''' Funcio que updata les dades d'un servei
    ''' </summary>
    ''' <param name="idServei">Identificador del servei</param>
    ''' <param name="Descripcio">Descripcio servei</param>
    <OperationContract()> _
    Function updateServei(ByVal idServei As Integer, ByVal Descripcio As String) As Boolean

    ''' <summary>
    ''' Funcio que afegeix un recurs al servidor
    ''' </summary>
    ''' <param name="Descripcio">Descripcio de l'instalacio</param>
    ''' <param name="NumPlaces">Num places del recurs</param>
    <OperationContract()> _
    Function addRecurs(ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean

    ''' <summary>
    ''' Funcio que esborra un recurs del servidor
    ''' </summary>
    ''' <param name="idRecurs">identificador del recurs a esborrar</param>
    <OperationContract()> _
    Function deleteRecurs(ByVal idRecurs As Integer) As Boolean

    ''' <summary>
    ''' Funcio que updata les dades d'un recurs
    ''' </summary>
    ''' <param name="idRecurs">Identificador del recurs</param>
    ''' <param name="Descripcio">Descripcio recurs</param>
    ''' <param name="NumPlaces">Numero de places</param>
    <OperationContract()> _
    Function updateRecurs(ByVal idRecurs As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean

    ''' <summary>
    ''' Funcio que retorna un recurs donada la seva id
    ''' </summary>
    ''' <param name="idRecurs">Identificador del recurs</param>
    <OperationContract()> _
    Function getRecurs(ByVal idRecurs As Integer) As DataTable


    ''' <summary>
    ''' Funcio que esborra les reserves que duu un activitat
    ''' </summary>
    ''' <param name="Activitat">Activitat a esborrar</param>
    <OperationContract()> _
    Function deleteResActRelacionades(ByVal Activitat As Integer) As Boolean

    ''' <summary>
    ''' Funcio que esborra les reserves que un client de les activitats
    ''' </summary>
    ''' <param name="Client">Identificador del client</param>
    <OperationContract()> _
    Function deleteReservesActClient(ByVal Client As String) As Boolean


    ''' <summary>
    ''' Funcio que elimina les reserves de recursos d'un client
    ''' </summary>
    ''' <param name="Client">Identificador del client</param>
    <OperationContract()> _
    Function deleteResRecursosClient(ByVal Client As String) As Boolean

    ''' <summary>
    ''' Funcio que elimina les reserves d'un recurs
    ''' </summary>
    ''' <param name="Recurs">Recurs a esborrar</param>
    <OperationContract()> _
    Function deleteReservesRecurs(ByVal Recurs As Integer) As Boolean

    ''' <summary>
    ''' Funcio que esborra les peticions d'un client
    ''' </summary>
    ''' <param name="Client">Identificador del client</param>
    <OperationContract()> _
    Function deletePeticionsClient(ByVal Client As String) As Boolean

    ''' <summary>
    ''' Funcio que esborra les peticions d'un servei donat
    ''' </summary>
    <OperationContract()> _
    Function deletePeticionsServei(ByVal Servei As Integer) As Boolean

    ''' <summary>
    ''' Funcio que donades unes dades determina si un recurs és reservable
    ''' </summary>
    ''' <returns>Taula amb les dades de disponibilitat del recurs</returns>
    <OperationContract()> _
    Function recursDisponible(ByVal Recurs As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As DataTable
End Interface
