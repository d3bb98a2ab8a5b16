' Declares the client-side WCF service contract through which a channel or generated client calls
' the remote XPAServer service. Each method maps to one request-reply SOAP operation, identified
' by its Action string. A call sends one request message and waits for the message named by
' ReplyAction, then returns the Boolean or DataTable carried in that reply. The interface holds no
' state and imposes no call order; any sequencing between operations is up to callers and the
' server.
Imports System.ServiceModel

Namespace XPAServerProxy

''' <summary>
''' ConfigurationName must equal the contract attribute of the client endpoint in the application
''' configuration; if they differ, WCF finds no endpoint for this contract when a client is built
''' from configuration. The GeneratedCode attribute only records the generating tool and has no
''' effect at run time.
''' </summary>
<ServiceContract(ConfigurationName:="XPAServerProxy.IXPAServer"), _
 System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "3.0.0.0")> _
Public Interface IXPAServer

    ''' <summary>
    ''' The Action and ReplyAction strings are the operation's identity on the wire and must match
    ''' the service's contract character for character; if they do not, the server answers with a
    ''' fault instead of running the operation. The contract gives a False result no meaning beyond
    ''' what the server returns.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteServei", ReplyAction:="http://tempuri.org/IXPAServer/deleteServeiResponse")> _
    Function deleteServei(ByVal idServei As Integer) As Boolean


    ''' <summary>
    ''' Parameter names are serialized as element names in the request body. Renaming idServei or
    ''' Descripcio here changes the message. Visual Basic callers still compile, but the server no
    ''' longer receives those values under the names it expects.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/updateServei", ReplyAction:="http://tempuri.org/IXPAServer/updateServeiResponse")> _
    Function updateServei(ByVal idServei As Integer, ByVal Descripcio As String) As Boolean


    ''' <summary>
    ''' No id is passed or returned, only a Boolean. A caller that needs the new record's key must
    ''' read it back with another call, such as getTotsRecursosOrdenatsPerDescripcio.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addRecurs", ReplyAction:="http://tempuri.org/IXPAServer/addRecursResponse")> _
    Function addRecurs(ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteRecurs", ReplyAction:="http://tempuri.org/IXPAServer/deleteRecursResponse")> _
    Function deleteRecurs(ByVal idRecurs As Integer) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/updateRecurs", ReplyAction:="http://tempuri.org/IXPAServer/updateRecursResponse")> _
    Function updateRecurs(ByVal idRecurs As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean


    ''' <summary>
    ''' Even a lookup by a single id returns a DataTable. The schema travels with the rows, so
    ''' callers depend on the column names and types the server puts in the table.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/getRecurs", ReplyAction:="http://tempuri.org/IXPAServer/getRecursResponse")> _
    Function getRecurs(ByVal idRecurs As Integer) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteResActRelacionades", ReplyAction:="http://tempuri.org/IXPAServer/deleteResActRelacionadesResponse")> _
    Function deleteResActRelacionades(ByVal Activitat As Integer) As Boolean


    ''' <summary>
    ''' Client keys are Strings throughout the contract, while activity, resource and service keys
    ''' are Integers. Passing a client id as a number does not fit these signatures.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteReservesActClient", ReplyAction:="http://tempuri.org/IXPAServer/deleteReservesActClientResponse")> _
    Function deleteReservesActClient(ByVal Client As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteResRecursosClient", ReplyAction:="http://tempuri.org/IXPAServer/deleteResRecursosClientResponse")> _
    Function deleteResRecursosClient(ByVal Client As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteReservesRecurs", ReplyAction:="http://tempuri.org/IXPAServer/deleteReservesRecursResponse")> _
    Function deleteReservesRecurs(ByVal Recurs As Integer) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deletePeticionsClient", ReplyAction:="http://tempuri.org/IXPAServer/deletePeticionsClientResponse")> _
    Function deletePeticionsClient(ByVal Client As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deletePeticionsServei", ReplyAction:="http://tempuri.org/IXPAServer/deletePeticionsServeiResponse")> _
    Function deletePeticionsServei(ByVal Servei As Integer) As Boolean


    ''' <summary>
    ''' Date and TimeSpan go out as separate values. Date is written as an xs:dateTime that keeps
    ''' its Kind, so a Local value carries the caller's offset. TimeSpan is written as an
    ''' xs:duration, so a Hora of 10:30 is sent as PT10H30M.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/recursDisponible", ReplyAction:="http://tempuri.org/IXPAServer/recursDisponibleResponse")> _
    Function recursDisponible(ByVal Recurs As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/getActivitats", ReplyAction:="http://tempuri.org/IXPAServer/getActivitatsResponse")> _
    Function getActivitats() As System.Data.DataTable


    ''' <summary>
    ''' Date and time travel as two parameters, in the same pattern as recursDisponible,
    ''' addReservaRecurs and addPeticio.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addActivitat", ReplyAction:="http://tempuri.org/IXPAServer/addActivitatResponse")> _
    Function addActivitat(ByVal Descripcio As String, ByVal NumPlaces As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteActivitat", ReplyAction:="http://tempuri.org/IXPAServer/deleteActivitatResponse")> _
    Function deleteActivitat(ByVal idActividad As Integer) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/updateActivitat", ReplyAction:="http://tempuri.org/IXPAServer/updateActivitatResponse")> _
    Function updateActivitat(ByVal idActividad As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean


    ''' <summary>
    ''' getTotsAgenda takes no filter. getAgendaClient narrows the same kind of request to one
    ''' idUsuari.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/getTotsAgenda", ReplyAction:="http://tempuri.org/IXPAServer/getTotsAgendaResponse")> _
    Function getTotsAgenda() As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/addReservaRecurs", ReplyAction:="http://tempuri.org/IXPAServer/addReservaRecursResponse")> _
    Function addReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/getTotsRecursosOrdenatsPerDescripcio", ReplyAction:="http://tempuri.org/IXPAServer/getTotsRecursosOrdenatsPerDescripcioResponse")> _
    Function getTotsRecursosOrdenatsPerDescripcio() As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/getTotsServeisOrdenatsPerDescripcio", ReplyAction:="http://tempuri.org/IXPAServer/getTotsServeisOrdenatsPerDescripcioResponse")> _
    Function getTotsServeisOrdenatsPerDescripcio() As System.Data.DataTable


    ''' <summary>
    ''' All four search fields are Strings and are sent even when a caller leaves some of them
    ''' empty. How empty or Nothing values are treated is decided only by the server.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/cercaClients", ReplyAction:="http://tempuri.org/IXPAServer/cercaClientsResponse")> _
    Function cercaClients(ByVal nom As String, ByVal cognom1 As String, ByVal cognom2 As String, ByVal idclient As String) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/CercaUsuari", ReplyAction:="http://tempuri.org/IXPAServer/CercaUsuariResponse")> _
    Function CercaUsuari(ByVal idUsuari As String) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/getAgendaClient", ReplyAction:="http://tempuri.org/IXPAServer/getAgendaClientResponse")> _
    Function getAgendaClient(ByVal idUsuari As String) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/getActivitatsOrdenadesDisponibles", ReplyAction:="http://tempuri.org/IXPAServer/getActivitatsOrdenadesDisponiblesResponse")> _
    Function getActivitatsOrdenadesDisponibles() As System.Data.DataTable


    ''' <summary>
    ''' The parameter is typed Object, so the serializer writes the runtime type of the value into
    ''' the message. An Integer goes out as an int-typed element. A value whose type the serializer
    ''' does not know makes the call fail before it leaves the client.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/getActivitat", ReplyAction:="http://tempuri.org/IXPAServer/getActivitatResponse")> _
    Function getActivitat(ByVal idActivitat As Object) As System.Data.DataTable


    ''' <summary>
    ''' Places is the count for this one reservation. updateActPlaces is a separate operation that
    ''' sets an activity's NumPlaces.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addReservaActivitat", ReplyAction:="http://tempuri.org/IXPAServer/addReservaActivitatResponse")> _
    Function addReservaActivitat(ByVal Activitat As Integer, ByVal Client As String, ByVal Places As Integer) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/updateActPlaces", ReplyAction:="http://tempuri.org/IXPAServer/updateActPlacesResponse")> _
    Function updateActPlaces(ByVal idActividad As Integer, ByVal NumPlaces As Integer) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/addPeticio", ReplyAction:="http://tempuri.org/IXPAServer/addPeticioResponse")> _
    Function addPeticio(ByVal Servei As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteReservaActivitat", ReplyAction:="http://tempuri.org/IXPAServer/deleteReservaActivitatResponse")> _
    Function deleteReservaActivitat(ByVal Activitat As Integer, ByVal Client As String) As Boolean


    ''' <summary>
    ''' The parameters mirror addReservaRecurs exactly: Recurs, Client, Data and Hora. To name the
    ''' same reservation, callers pass the values that were used when it was added.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteReservaRecurs", ReplyAction:="http://tempuri.org/IXPAServer/deleteReservaRecursResponse")> _
    Function deleteReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean


    ''' <summary>
    ''' The parameters mirror addPeticio in the same way, with Servei, Client, Data and Hora.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/deletePeticio", ReplyAction:="http://tempuri.org/IXPAServer/deletePeticioResponse")> _
    Function deletePeticio(ByVal Servei As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As TimeSpan) As Boolean


    ''' <summary>
    ''' The result is a DataTable, not a Boolean. Callers decide from the returned rows, as with
    ''' CercaUsuari, CercaClient and CercaEmpl.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/EsEmpleat", ReplyAction:="http://tempuri.org/IXPAServer/EsEmpleatResponse")> _
    Function EsEmpleat(ByVal idUsuari As String) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/getTotsUsuarisOrdenatsPerCognom", ReplyAction:="http://tempuri.org/IXPAServer/getTotsUsuarisOrdenatsPerCognomResponse")> _
    Function getTotsUsuarisOrdenatsPerCognom() As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/CercaClient", ReplyAction:="http://tempuri.org/IXPAServer/CercaClientResponse")> _
    Function CercaClient(ByVal idUsuari As String) As System.Data.DataTable


    <OperationContract(Action:="http://tempuri.org/IXPAServer/CercaEmpl", ReplyAction:="http://tempuri.org/IXPAServer/CercaEmplResponse")> _
    Function CercaEmpl(ByVal idUsuari As String) As System.Data.DataTable


    ''' <summary>
    ''' addClient carries only the client-specific fields plus idUsuari. Name and password are sent
    ''' separately through addUsuari, so building a full client takes more than one call.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addClient", ReplyAction:="http://tempuri.org/IXPAServer/addClientResponse")> _
    Function addClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer, ByVal Data As Date) As Boolean


    ''' <summary>
    ''' The Password is an ordinary String parameter in the message body. How it is protected in
    ''' transit depends on the binding chosen in configuration, not on this contract.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addUsuari", ReplyAction:="http://tempuri.org/IXPAServer/addUsuariResponse")> _
    Function addUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, ByVal Cognom2 As String, ByVal Password As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteClient", ReplyAction:="http://tempuri.org/IXPAServer/deleteClientResponse")> _
    Function deleteClient(ByVal idUsuari As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteUsuari", ReplyAction:="http://tempuri.org/IXPAServer/deleteUsuariResponse")> _
    Function deleteUsuari(ByVal idUsuari As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/deleteEmpleat", ReplyAction:="http://tempuri.org/IXPAServer/deleteEmpleatResponse")> _
    Function deleteEmpleat(ByVal idUsuari As String) As Boolean


    ''' <summary>
    ''' addEmpleat takes only idUsuari. Like addClient, it refers to a user by that key and carries
    ''' no other user fields.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addEmpleat", ReplyAction:="http://tempuri.org/IXPAServer/addEmpleatResponse")> _
    Function addEmpleat(ByVal idUsuari As String) As Boolean


    <OperationContract(Action:="http://tempuri.org/IXPAServer/updateUsuari", ReplyAction:="http://tempuri.org/IXPAServer/updateUsuariResponse")> _
    Function updateUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, ByVal Cognom2 As String, ByVal Password As String) As Boolean


    ''' <summary>
    ''' updateClient can change only NumHabitacio. The Data value given to addClient cannot be
    ''' updated through this contract.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/updateClient", ReplyAction:="http://tempuri.org/IXPAServer/updateClientResponse")> _
    Function updateClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer) As Boolean


    ''' <summary>
    ''' addServei takes only Descripcio, the same field that updateServei edits.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IXPAServer/addServei", ReplyAction:="http://tempuri.org/IXPAServer/addServeiResponse")> _
    Function addServei(ByVal Descripcio As String) As Boolean

End Interface

End Namespace
