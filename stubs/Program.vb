' STAND-IN for the outside integration service: hosts the connector's own IDataMigration contract
' with basicHttpBinding at the ServiceAddress setting (App.config) and runs until it is stopped.
Public Module Program
    Public Function StartHost(ByVal address As String) As ServiceHost
        Dim host As New ServiceHost(GetType(DataMigrationStub), New Uri(address))
        host.AddServiceEndpoint(GetType(IDataMigration), New BasicHttpBinding(), "")
        host.Open()
        Return host
    End Function

    Sub Main()
        Dim address As String = Configuration.ConfigurationManager.AppSettings("ServiceAddress")
        StartHost(address)
        Console.WriteLine("Stand-in integration service listening on " & address)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
