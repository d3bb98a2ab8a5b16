Imports System.ServiceModel

''' <summary>
''' The server's start: hosts XPAServer at the endpoint that App.config gives, until the process is
''' stopped.
''' </summary>
Module Programa

    Sub Main()
        Dim host As New ServiceHost(GetType(XPAServer))
        host.Open()
        For Each endpoint As Description.ServiceEndpoint In host.Description.Endpoints
            Console.WriteLine("XPAServer escolta a " & endpoint.Address.ToString())
        Next
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
