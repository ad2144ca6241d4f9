' Sends the request XML file named by the first argument through clsFWServiceConnector and prints
' the service's reply, or the FWConnectorException's message when the call fails.
Module Program
    Function Main(ByVal args() As String) As Integer
        Try
            Console.WriteLine(New FundwareConnector.clsFWServiceConnector("").SendAndReceive(IO.File.ReadAllText(args(0))))
            Return 0
        Catch ex As FundwareConnector.FWConnectorException
            Console.WriteLine(ex.Message)
            Return 1
        End Try
    End Function
End Module
