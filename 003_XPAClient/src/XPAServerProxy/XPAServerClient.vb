' WCF client proxy for the IXPAServer contract. Each operation forwards its arguments unchanged to
' the channel that ClientBase builds from the configured endpoint, and returns the service's reply
' as a Boolean or a DataTable. In the shown code, callers create a proxy, call Open, make one or
' two calls and then Close it. Every call blocks until the service answers, and communication or
' service faults arrive as exceptions, not as a False result.
Option Strict On
Option Explicit On


Namespace XPAServerProxy
    
    ''' <summary>
    ''' The class both inherits ClientBase and implements IXPAServer, so every operation in the
    ''' interface needs a matching forwarding method here. Each body calls the same-named operation
    ''' on MyBase.Channel. DebuggerStepThrough makes the debugger step over these bodies.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class XPAServerClient
        Inherits System.ServiceModel.ClientBase(Of XPAClient.XPAServerProxy.IXPAServer)
        Implements XPAClient.XPAServerProxy.IXPAServer
        
        ''' <summary>
        ''' Reads the single endpoint for IXPAServer from the application configuration; it fails if
        ''' the configuration holds none or more than one for this contract. ReservaRecurs and
        ''' Window1 use this form.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from configuration, which is needed when several
        ''' endpoints exist for the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviours from the named configuration entry but replaces its address
        ''' with the given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, except the address is an EndpointAddress, which can also carry
        ''' identity and headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code from a binding and an address, without reading
        ''' endpoint configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The Boolean comes straight from the service. Transport errors and service faults surface
        ''' as exceptions, and afterwards the proxy may be faulted and unable to Close normally.
        ''' </summary>
        Public Function deleteServei(ByVal idServei As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteServei
            Return MyBase.Channel.deleteServei(idServei)
        End Function
        
        Public Function updateServei(ByVal idServei As Integer, ByVal Descripcio As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.updateServei
            Return MyBase.Channel.updateServei(idServei, Descripcio)
        End Function
        
        Public Function addRecurs(ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addRecurs
            Return MyBase.Channel.addRecurs(Descripcio, NumPlaces)
        End Function
        
        Public Function deleteRecurs(ByVal idRecurs As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteRecurs
            Return MyBase.Channel.deleteRecurs(idRecurs)
        End Function
        
        Public Function updateRecurs(ByVal idRecurs As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.updateRecurs
            Return MyBase.Channel.updateRecurs(idRecurs, Descripcio, NumPlaces)
        End Function
        
        Public Function getRecurs(ByVal idRecurs As Integer) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getRecurs
            Return MyBase.Channel.getRecurs(idRecurs)
        End Function
        
        Public Function deleteResActRelacionades(ByVal Activitat As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteResActRelacionades
            Return MyBase.Channel.deleteResActRelacionades(Activitat)
        End Function
        
        ''' <summary>
        ''' The client-wide delete operations below identify the client by the same String id that
        ''' other operations receive as Client or idUsuari.
        ''' </summary>
        Public Function deleteReservesActClient(ByVal Client As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteReservesActClient
            Return MyBase.Channel.deleteReservesActClient(Client)
        End Function
        
        Public Function deleteResRecursosClient(ByVal Client As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteResRecursosClient
            Return MyBase.Channel.deleteResRecursosClient(Client)
        End Function
        
        Public Function deleteReservesRecurs(ByVal Recurs As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteReservesRecurs
            Return MyBase.Channel.deleteReservesRecurs(Recurs)
        End Function
        
        Public Function deletePeticionsClient(ByVal Client As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deletePeticionsClient
            Return MyBase.Channel.deletePeticionsClient(Client)
        End Function
        
        Public Function deletePeticionsServei(ByVal Servei As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deletePeticionsServei
            Return MyBase.Channel.deletePeticionsServei(Servei)
        End Function
        
        ''' <summary>
        ''' ReservaRecurs reads the quants column of the returned rows. It treats a positive value
        ''' in the last row as the resource being taken at that day and hour.
        ''' </summary>
        Public Function recursDisponible(ByVal Recurs As Integer, ByVal Data As Date, ByVal Hora As System.TimeSpan) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.recursDisponible
            Return MyBase.Channel.recursDisponible(Recurs, Data, Hora)
        End Function
        
        Public Function getActivitats() As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getActivitats
            Return MyBase.Channel.getActivitats
        End Function
        
        ''' <summary>
        ''' Date and hour travel as separate values, Data as a Date and Hora as a TimeSpan, the same
        ''' pairing used by the booking and request operations.
        ''' </summary>
        Public Function addActivitat(ByVal Descripcio As String, ByVal NumPlaces As Integer, ByVal Data As Date, ByVal Hora As System.TimeSpan) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addActivitat
            Return MyBase.Channel.addActivitat(Descripcio, NumPlaces, Data, Hora)
        End Function
        
        Public Function deleteActivitat(ByVal idActividad As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteActivitat
            Return MyBase.Channel.deleteActivitat(idActividad)
        End Function
        
        Public Function updateActivitat(ByVal idActividad As Integer, ByVal Descripcio As String, ByVal NumPlaces As Integer, ByVal Data As Date, ByVal Hora As System.TimeSpan) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.updateActivitat
            Return MyBase.Channel.updateActivitat(idActividad, Descripcio, NumPlaces, Data, Hora)
        End Function
        
        Public Function getTotsAgenda() As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getTotsAgenda
            Return MyBase.Channel.getTotsAgenda
        End Function
        
        ''' <summary>
        ''' ReservaRecurs calls this only after recursDisponible reported no conflict. It passes the
        ''' first column of the chosen resource row, its dni, the fixed day and the selected hour,
        ''' and it does not check the Boolean result.
        ''' </summary>
        Public Function addReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As System.TimeSpan) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addReservaRecurs
            Return MyBase.Channel.addReservaRecurs(Recurs, Client, Data, Hora)
        End Function
        
        ''' <summary>
        ''' ReservaRecurs binds this table to its combo box and uses the first column of the
        ''' selected row as the resource identifier.
        ''' </summary>
        Public Function getTotsRecursosOrdenatsPerDescripcio() As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getTotsRecursosOrdenatsPerDescripcio
            Return MyBase.Channel.getTotsRecursosOrdenatsPerDescripcio
        End Function
        
        Public Function getTotsServeisOrdenatsPerDescripcio() As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getTotsServeisOrdenatsPerDescripcio
            Return MyBase.Channel.getTotsServeisOrdenatsPerDescripcio
        End Function
        
        Public Function cercaClients(ByVal nom As String, ByVal cognom1 As String, ByVal cognom2 As String, ByVal idclient As String) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.cercaClients
            Return MyBase.Channel.cercaClients(nom, cognom1, cognom2, idclient)
        End Function
        
        Public Function CercaUsuari(ByVal idUsuari As String) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.CercaUsuari
            Return MyBase.Channel.CercaUsuari(idUsuari)
        End Function
        
        ''' <summary>
        ''' Window1 reads the Codi, Tipus, Data, Hora and Descripcio columns, casts Hora to
        ''' TimeSpan, and turns each row into one calendar appointment.
        ''' </summary>
        Public Function getAgendaClient(ByVal idUsuari As String) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getAgendaClient
            Return MyBase.Channel.getAgendaClient(idUsuari)
        End Function
        
        Public Function getActivitatsOrdenadesDisponibles() As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getActivitatsOrdenadesDisponibles
            Return MyBase.Channel.getActivitatsOrdenadesDisponibles
        End Function
        
        ''' <summary>
        ''' The parameter is Object rather than Integer, so whatever the caller passes is handed to
        ''' the channel as is and must be a type the contract's serializer can send.
        ''' </summary>
        Public Function getActivitat(ByVal idActivitat As Object) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getActivitat
            Return MyBase.Channel.getActivitat(idActivitat)
        End Function
        
        ''' <summary>
        ''' Places is the number of places requested for the activity, sent alongside the activity
        ''' id and the client id.
        ''' </summary>
        Public Function addReservaActivitat(ByVal Activitat As Integer, ByVal Client As String, ByVal Places As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addReservaActivitat
            Return MyBase.Channel.addReservaActivitat(Activitat, Client, Places)
        End Function
        
        Public Function updateActPlaces(ByVal idActividad As Integer, ByVal NumPlaces As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.updateActPlaces
            Return MyBase.Channel.updateActPlaces(idActividad, NumPlaces)
        End Function
        
        Public Function addPeticio(ByVal Servei As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As System.TimeSpan) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addPeticio
            Return MyBase.Channel.addPeticio(Servei, Client, Data, Hora)
        End Function
        
        ''' <summary>
        ''' Unlike addReservaActivitat, this takes no place count; the booking is named only by
        ''' activity and client.
        ''' </summary>
        Public Function deleteReservaActivitat(ByVal Activitat As Integer, ByVal Client As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteReservaActivitat
            Return MyBase.Channel.deleteReservaActivitat(Activitat, Client)
        End Function
        
        ''' <summary>
        ''' Takes the same four values as addReservaRecurs, so a booking can be named again by
        ''' resource, client, day and hour.
        ''' </summary>
        Public Function deleteReservaRecurs(ByVal Recurs As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As System.TimeSpan) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteReservaRecurs
            Return MyBase.Channel.deleteReservaRecurs(Recurs, Client, Data, Hora)
        End Function
        
        ''' <summary>
        ''' Mirrors addPeticio's four arguments: service, client, day and hour.
        ''' </summary>
        Public Function deletePeticio(ByVal Servei As Integer, ByVal Client As String, ByVal Data As Date, ByVal Hora As System.TimeSpan) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deletePeticio
            Return MyBase.Channel.deletePeticio(Servei, Client, Data, Hora)
        End Function
        
        Public Function EsEmpleat(ByVal idUsuari As String) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.EsEmpleat
            Return MyBase.Channel.EsEmpleat(idUsuari)
        End Function
        
        Public Function getTotsUsuarisOrdenatsPerCognom() As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.getTotsUsuarisOrdenatsPerCognom
            Return MyBase.Channel.getTotsUsuarisOrdenatsPerCognom
        End Function
        
        Public Function CercaClient(ByVal idUsuari As String) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.CercaClient
            Return MyBase.Channel.CercaClient(idUsuari)
        End Function
        
        Public Function CercaEmpl(ByVal idUsuari As String) As System.Data.DataTable Implements XPAClient.XPAServerProxy.IXPAServer.CercaEmpl
            Return MyBase.Channel.CercaEmpl(idUsuari)
        End Function
        
        ''' <summary>
        ''' Unlike addUsuari, this sends only the user id, a room number and a date, so the user's
        ''' name and password go through addUsuari instead.
        ''' </summary>
        Public Function addClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer, ByVal Data As Date) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addClient
            Return MyBase.Channel.addClient(idUsuari, NumHabitacio, Data)
        End Function
        
        Public Function addUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, ByVal Cognom2 As String, ByVal Password As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addUsuari
            Return MyBase.Channel.addUsuari(idUsuari, Nom, Cognom1, Cognom2, Password)
        End Function
        
        Public Function deleteClient(ByVal idUsuari As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteClient
            Return MyBase.Channel.deleteClient(idUsuari)
        End Function
        
        Public Function deleteUsuari(ByVal idUsuari As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteUsuari
            Return MyBase.Channel.deleteUsuari(idUsuari)
        End Function
        
        Public Function deleteEmpleat(ByVal idUsuari As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.deleteEmpleat
            Return MyBase.Channel.deleteEmpleat(idUsuari)
        End Function
        
        Public Function addEmpleat(ByVal idUsuari As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addEmpleat
            Return MyBase.Channel.addEmpleat(idUsuari)
        End Function
        
        ''' <summary>
        ''' Sends the full set of user fields, including Password, in one call, in the same order as
        ''' addUsuari.
        ''' </summary>
        Public Function updateUsuari(ByVal idUsuari As String, ByVal Nom As String, ByVal Cognom1 As String, ByVal Cognom2 As String, ByVal Password As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.updateUsuari
            Return MyBase.Channel.updateUsuari(idUsuari, Nom, Cognom1, Cognom2, Password)
        End Function
        
        ''' <summary>
        ''' Changes only the room number; the client is named by the same idUsuari string used by
        ''' addClient.
        ''' </summary>
        Public Function updateClient(ByVal idUsuari As String, ByVal NumHabitacio As Integer) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.updateClient
            Return MyBase.Channel.updateClient(idUsuari, NumHabitacio)
        End Function
        
        Public Function addServei(ByVal Descripcio As String) As Boolean Implements XPAClient.XPAServerProxy.IXPAServer.addServei
            Return MyBase.Channel.addServei(Descripcio)
        End Function
        
    End Class
    
End Namespace
