' Calls the library as a caller does, against the stand-in service from stubs/, hosted for each
' test at the endpoint address of the library's own app.config.
Public Class ConnectorTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own listening host: xUnit builds a new ConnectorTests instance for every
    ''' test, this field is opened in the constructor, and it is closed in Dispose.
    ''' </summary>
    Private ReadOnly host As ServiceModel.ServiceHost

    Public Sub New()
        Using client As New DataMigrationClient
            host = FundwareStub.Program.StartHost(client.Endpoint.Address.Uri.ToString())
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The check skips a host that a test has already closed, as
        ' SendAndReceive_FailsWhenServiceIsNotReachable does.
        If host.State = ServiceModel.CommunicationState.Opened Then host.Close()
    End Sub

    Private Shared Function Request(ByVal serviceId As String, ParamArray transactionTypes() As String) As String
        ' Builds one DataItem per transaction type, so the stub's DataItems count equals the
        ' number of arguments. For example, Request("X", "") gives one item with an empty
        ' TransactionType, and Request("FWCHKNO") gives an empty Data element. Values are
        ' concatenated without escaping, so they must not contain XML markup.
        Dim items As String = String.Concat(transactionTypes.Select(Function(t) "<DataItem><TransactionType>" & t & "</TransactionType></DataItem>"))
        Return "<Request><Header><ServiceId>" & serviceId & "</ServiceId></Header><DataBlock><Data>" & items & "</Data></DataBlock></Request>"
    End Function

    Private Shared Function Send(ByVal requestXml As String) As String
        Return New clsFWServiceConnector("").SendAndReceive(requestXml)
    End Function

    <Theory>
    <InlineData("FWWHTREQ", "GetDividendIncomeInstruments")>
    <InlineData("FWWHTCALCTAX", "UpdateDividendIncomeInstrumentsTax")>
    <InlineData("FWDLYDIVACC", "UploadMsNavAccountingSingleEntry")>
    <InlineData("FWACCENTIN", "UploadMsNavAccounting")>
    <InlineData("OTHERPRDSCHCR", "OtherProductsSchemeCreation")>
    <InlineData("FWOTHFNDBLK", "OtherProductsTransactionInterface")>
    <InlineData("FWOTHORDCONF", "OtherProductsTransactionInterface")>
    <InlineData("FWOTHCASHSETT", "OtherProductsTransactionInterface")>
    <InlineData("FWCHKNO", "IsCheckNoValidation")>
    <InlineData("fwwhtreq", "UploadSchemeTransactions")>
    Public Sub SendAndReceive_RoutesServiceIdToItsOperation(ByVal serviceId As String, ByVal operation As String)
        ' The stub echoes the operation it ran and the request's ServiceId, so exact equality
        ' checks the route. The lowercase "fwwhtreq" row expects UploadSchemeTransactions rather
        ' than GetDividendIncomeInstruments.
        Assert.Equal("<Reply><Operation>" & operation & "</Operation><ServiceId>" & serviceId & "</ServiceId><DataItems>1</DataItems></Reply>",
                     Send(Request(serviceId, "")))
    End Sub

    <Theory>
    <InlineData("FWBLKORDCONF", "PUR", "UploadSchemeTransactions")>
    <InlineData("FWBLKBANKSET", "si", "UploadSchemeTransactions")>
    <InlineData("FWBLKORDCONF", "to", "RedumptionProcessedTransaction")>
    Public Sub SendAndReceive_RoutesBulkOrderByTransactionType(ByVal serviceId As String, ByVal transactionType As String, ByVal operation As String)
        ' The second item is always "RED", so the different expected operations come from the
        ' first item's type. For example, "PUR" and lowercase "si" lead to
        ' UploadSchemeTransactions, and "to" leads to RedumptionProcessedTransaction.
        Assert.Contains("<Operation>" & operation & "</Operation>", Send(Request(serviceId, transactionType, "RED")))
    End Sub

    <Theory>
    <InlineData("<Request><Header><ServiceId>FWWHTREQ</ServiceId></Header>")>
    <InlineData("<Request><ServiceId>FWWHTREQ</ServiceId></Request>")>
    <InlineData("<Request><Header><ServiceId>FWBLKBANKSET</ServiceId></Header></Request>")>
    <InlineData("<Request><Header><ServiceId>FWBLKORDCONF</ServiceId></Header><DataBlock><Data><DataItem><TransactionType>SWI</TransactionType></DataItem></Data></DataBlock></Request>")>
    Public Sub SendAndReceive_FailsOnRequestItCannotRoute(ByVal requestXml As String)
        ' The rows are an unclosed document, a ServiceId outside Header, a bulk request with no
        ' DataItem, and an FWBLKORDCONF item of type SWI. Each is expected to end in
        ' FWConnectorException.
        Assert.Throws(Of FWConnectorException)(Function() Send(requestXml))
    End Sub

    <Fact>
    Public Sub SendAndReceive_WrapsServiceFault()
        ' With no DataItem the stub faults with "request holds no DataItem". The expected chain is
        ' an FWConnectorException wrapping another FWConnectorException, which wraps the
        ' FaultException, and the outer message carries the stub's fault reason.
        Dim ex As FWConnectorException = Assert.Throws(Of FWConnectorException)(Function() Send(Request("FWCHKNO")))
        Assert.IsAssignableFrom(Of ServiceModel.FaultException)(Assert.IsType(Of FWConnectorException)(ex.InnerException).InnerException)
        Assert.Contains("IsCheckNoValidation: request holds no DataItem", ex.Message)
    End Sub

    <Fact>
    Public Sub SendAndReceive_FailsWhenServiceIsNotReachable()
        ' With the listener closed the call fails at the transport. The CommunicationException is
        ' expected directly as the inner exception, one level shallower than in the fault case.
        host.Close()
        Dim ex As FWConnectorException = Assert.Throws(Of FWConnectorException)(Function() Send(Request("FWWHTREQ", "")))
        Assert.IsAssignableFrom(Of ServiceModel.CommunicationException)(ex.InnerException)
    End Sub

    <Fact>
    Public Sub Client_GetFXRateReturnsServiceDataSet()
        Using client As New DataMigrationClient
            ' Calls DataMigrationClient directly rather than through clsFWServiceConnector. The
            ' stub returns one FXRate row with UserId, FromCurrency and ToCurrency columns in that
            ' order, which gives the expected item array.
            Dim row As DataRow = client.SendRequestToIntegraForGetFXRate("USD", "LKR", "u1").Tables("FXRate").Rows(0)
            Assert.Equal({"u1", "USD", "LKR"}, row.ItemArray)
        End Using
    End Sub

    <Fact>
    Public Sub Client_OtherProductsValuationsSendsNoDate()
        Using client As New DataMigrationClient
            ' The stub formats a missing date as "none", so this checks that a null Date? reaches
            ' the service as no value.
            Assert.Equal("OtherProductsValuations: schemes S1,S2, EOD date none, reversed True", client.OtherProductsValuations(Nothing, True, "S1,S2"))
        End Using
    End Sub

    <Fact>
    Public Sub Client_OtherIntegraBankAccountCreationSendsArgumentsInOrder()
        Using client As New DataMigrationClient
            ' The stub joins all twelve arguments with "|" in parameter order, so a swapped pair
            ' in the contract or client changes the string. The Char "A"c comes back as "A".
            Assert.Equal("OtherIntegraBankAccountCreation: B1|A|Bank|BK|Main|001|SAV|PUR|USD|AC1|M1|IFSC1",
                         client.OtherIntegraBankAccountCreation("B1", "A"c, "Bank", "BK", "Main", "001", "SAV", "PUR", "USD", "AC1", "M1", "IFSC1"))
        End Using
    End Sub
End Class
