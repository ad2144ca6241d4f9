' Defines the WCF service contract the connector talks to, plus a client proxy for it. Each
' interface member is a request-reply operation whose Action and ReplyAction must match the
' service's own contract exactly, or the service rejects the message. DataMigrationClient inherits
' channel handling from ClientBase and implements each operation by passing its arguments
' unchanged to the typed channel and returning the result. SendAndReceive builds one client per
' request with the parameterless constructor, so the endpoint, binding and address all come from
' application configuration.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.Data
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


Namespace FWOutboundIntegrationService
    
    ''' <summary>
    ''' The ConfigurationName, not the interface's own name, is what the contract attribute of the
    ''' configured endpoint has to name; changing one means changing the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="FWOutboundIntegrationService.IDataMigration")>  _
    Public Interface IDataMigration
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWBLKORDCONF or FWBLKBANKSET with a PUR, SI or TI
        ''' transaction type, and for every ServiceId it does not list. The parameter name
        ''' fileDataXML becomes the name of the request body element, so renaming it changes the
        ''' message the service receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/UploadSchemeTransactions", ReplyAction:="http://tempuri.org/IDataMigration/UploadSchemeTransactionsResponse")>  _
        Function UploadSchemeTransactions(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' The parameter here is named transactionDetailsXML, so it travels in an element named
        ''' differently from the fileDataXML operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/SchemeTransactionsSettlement", ReplyAction:="http://tempuri.org/IDataMigration/SchemeTransactionsSettlementResponse")>  _
        Function SchemeTransactionsSettlement(ByVal transactionDetailsXML As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWACCENTIN, while FWDLYDIVACC goes to the single-entry
        ''' operation below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/UploadMsNavAccounting", ReplyAction:="http://tempuri.org/IDataMigration/UploadMsNavAccountingResponse")>  _
        Function UploadMsNavAccounting(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' Like most operations here, it takes one XML document as a plain string and returns a
        ''' string, so checking the document's structure is left to the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/UpdateSchemeIncomeFromCROP", ReplyAction:="http://tempuri.org/IDataMigration/UpdateSchemeIncomeFromCROPResponse")>  _
        Function UpdateSchemeIncomeFromCROP(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWWHTREQ and passes the whole request document as the
        ''' argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/GetDividendIncomeInstruments", ReplyAction:="http://tempuri.org/IDataMigration/GetDividendIncomeInstrumentsResponse")>  _
        Function GetDividendIncomeInstruments(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWWHTCALCTAX.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/UpdateDividendIncomeInstrumentsTax", ReplyAction:="http://tempuri.org/IDataMigration/UpdateDividendIncomeInstrumentsTaxResponse")>  _
        Function UpdateDividendIncomeInstrumentsTax(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWDLYDIVACC.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/UploadMsNavAccountingSingleEntry", ReplyAction:="http://tempuri.org/IDataMigration/UploadMsNavAccountingSingleEntryResponse")>  _
        Function UploadMsNavAccountingSingleEntry(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWBLKORDCONF or FWBLKBANKSET when the first data item's
        ''' upper-cased TransactionType is RED, SO or TO. The Action string carries the operation
        ''' name as spelled, so it cannot be renamed on this side alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/RedumptionProcessedTransaction", ReplyAction:="http://tempuri.org/IDataMigration/RedumptionProcessedTransactionResponse")>  _
        Function RedumptionProcessedTransaction(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' Both DataTable arguments are written into the message with their schema and rows, and a
        ''' table with an empty TableName cannot be serialized.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/SendRequestToIntegraForFundTransferMessageGeneration", ReplyAction:="http://tempuri.org/IDataMigration/SendRequestToIntegraForFundTransferMessageGenerationResponse")>  _
        Function SendRequestToIntegraForFundTransferMessageGeneration(ByVal getData As System.Data.DataTable, ByVal userId As String, ByVal getNostroDataset As System.Data.DataTable) As String
        
        ''' <summary>
        ''' The reply is a whole DataSet rather than a string, so its tables and schema are rebuilt
        ''' on the client from the message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/SendRequestToIntegraForGetFXRate", ReplyAction:="http://tempuri.org/IDataMigration/SendRequestToIntegraForGetFXRateResponse")>  _
        Function SendRequestToIntegraForGetFXRate(ByVal fromCurrency As String, ByVal toCurrency As String, ByVal userId As String) As System.Data.DataSet
        
        ''' <summary>
        ''' Only the user id is sent, and the reply is returned as a DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/SendRequestToIntegraForGetMultipleFXRates", ReplyAction:="http://tempuri.org/IDataMigration/SendRequestToIntegraForGetMultipleFXRatesResponse")>  _
        Function SendRequestToIntegraForGetMultipleFXRates(ByVal userId As String) As System.Data.DataSet
        
        ''' <summary>
        ''' SendAndReceive reaches this for OTHERPRDSCHCR.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/OtherProductsSchemeCreation", ReplyAction:="http://tempuri.org/IDataMigration/OtherProductsSchemeCreationResponse")>  _
        Function OtherProductsSchemeCreation(ByVal fileDataXML As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/OtherProductsBankAccountPopulation", ReplyAction:="http://tempuri.org/IDataMigration/OtherProductsBankAccountPopulationResponse")>  _
        Function OtherProductsBankAccountPopulation(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' The date is nullable, so Nothing is sent as an explicit nil element and the service
        ''' receives no date rather than a default one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/OtherProductsValuations", ReplyAction:="http://tempuri.org/IDataMigration/OtherProductsValuationsResponse")>  _
        Function OtherProductsValuations(ByVal dtEODDate As System.Nullable(Of Date), ByVal IsEDOReversed As Boolean, ByVal schemeIDs As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for three ServiceId values, FWOTHFNDBLK, FWOTHORDCONF and
        ''' FWOTHCASHSETT.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/OtherProductsTransactionInterface", ReplyAction:="http://tempuri.org/IDataMigration/OtherProductsTransactionInterfaceResponse")>  _
        Function OtherProductsTransactionInterface(ByVal fileDataXML As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/OtherBankAccountCreation", ReplyAction:="http://tempuri.org/IDataMigration/OtherBankAccountCreationResponse")>  _
        Function OtherBankAccountCreation(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' Each of the twelve arguments is sent as its own element named after its parameter, in
        ''' the order declared here. ActionStatus is a Char, which the serializer writes as its
        ''' numeric code rather than as text.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/OtherIntegraBankAccountCreation", ReplyAction:="http://tempuri.org/IDataMigration/OtherIntegraBankAccountCreationResponse")>  _
        Function OtherIntegraBankAccountCreation(ByVal bankIDs As String, ByVal ActionStatus As Char, ByVal BankName As String, ByVal BankShortName As String, ByVal BankBranch As String, ByVal BankAccountNo As String, ByVal bankAccountType As String, ByVal TransactionType As String, ByVal CurrencyShortName As String, ByVal AccountCode As String, ByVal MapCode As String, ByVal IFSCCode As String) As String
        
        ''' <summary>
        ''' SendAndReceive reaches this for FWCHKNO.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/IsCheckNoValidation", ReplyAction:="http://tempuri.org/IDataMigration/IsCheckNoValidationResponse")>  _
        Function IsCheckNoValidation(ByVal fileDataXML As String) As String
        
        ''' <summary>
        ''' This has its own Action, so the service treats it as an operation separate from
        ''' IsCheckNoValidation even though the signature is the same.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataMigration/IsCheckNoValidationFromIntegra", ReplyAction:="http://tempuri.org/IDataMigration/IsCheckNoValidationFromIntegraResponse")>  _
        Function IsCheckNoValidationFromIntegra(ByVal fileDataXML As String) As String
    End Interface
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class DataMigrationClient
        Inherits System.ServiceModel.ClientBase(Of FundwareConnector.FWOutboundIntegrationService.IDataMigration)
        Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration
        
        ''' <summary>
        ''' Uses the one configured endpoint whose contract is this interface, and throws when there
        ''' is none or more than one; SendAndReceive uses this constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the endpoint entry by name, for configurations that hold several entries for
        ''' this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and contract from the named entry but replaces its address with the
        ''' given string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Works like the string form, but the address object can also carry an identity and
        ''' headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry, because both the binding and the address are supplied in
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Channel is the typed proxy that ClientBase creates on first use, and the first call
        ''' opens it; the call blocks until the reply arrives or the binding's send timeout passes.
        ''' </summary>
        Public Function UploadSchemeTransactions(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.UploadSchemeTransactions
            Return MyBase.Channel.UploadSchemeTransactions(fileDataXML)
        End Function
        
        Public Function SchemeTransactionsSettlement(ByVal transactionDetailsXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.SchemeTransactionsSettlement
            Return MyBase.Channel.SchemeTransactionsSettlement(transactionDetailsXML)
        End Function
        
        ''' <summary>
        ''' A fault reply comes back as a FaultException, which SendAndReceive wraps; other delivery
        ''' failures come back as CommunicationException or TimeoutException.
        ''' </summary>
        Public Function UploadMsNavAccounting(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.UploadMsNavAccounting
            Return MyBase.Channel.UploadMsNavAccounting(fileDataXML)
        End Function
        
        Public Function UpdateSchemeIncomeFromCROP(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.UpdateSchemeIncomeFromCROP
            Return MyBase.Channel.UpdateSchemeIncomeFromCROP(fileDataXML)
        End Function
        
        ''' <summary>
        ''' The reply string is returned exactly as the channel gives it.
        ''' </summary>
        Public Function GetDividendIncomeInstruments(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.GetDividendIncomeInstruments
            Return MyBase.Channel.GetDividendIncomeInstruments(fileDataXML)
        End Function
        
        Public Function UpdateDividendIncomeInstrumentsTax(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.UpdateDividendIncomeInstrumentsTax
            Return MyBase.Channel.UpdateDividendIncomeInstrumentsTax(fileDataXML)
        End Function
        
        Public Function UploadMsNavAccountingSingleEntry(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.UploadMsNavAccountingSingleEntry
            Return MyBase.Channel.UploadMsNavAccountingSingleEntry(fileDataXML)
        End Function
        
        Public Function RedumptionProcessedTransaction(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.RedumptionProcessedTransaction
            Return MyBase.Channel.RedumptionProcessedTransaction(fileDataXML)
        End Function
        
        Public Function SendRequestToIntegraForFundTransferMessageGeneration(ByVal getData As System.Data.DataTable, ByVal userId As String, ByVal getNostroDataset As System.Data.DataTable) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.SendRequestToIntegraForFundTransferMessageGeneration
            ' The tables are serialized when the message is written, so later changes made by the
            ' caller do not reach the service.
            Return MyBase.Channel.SendRequestToIntegraForFundTransferMessageGeneration(getData, userId, getNostroDataset)
        End Function
        
        Public Function SendRequestToIntegraForGetFXRate(ByVal fromCurrency As String, ByVal toCurrency As String, ByVal userId As String) As System.Data.DataSet Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.SendRequestToIntegraForGetFXRate
            Return MyBase.Channel.SendRequestToIntegraForGetFXRate(fromCurrency, toCurrency, userId)
        End Function
        
        Public Function SendRequestToIntegraForGetMultipleFXRates(ByVal userId As String) As System.Data.DataSet Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.SendRequestToIntegraForGetMultipleFXRates
            Return MyBase.Channel.SendRequestToIntegraForGetMultipleFXRates(userId)
        End Function
        
        Public Function OtherProductsSchemeCreation(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.OtherProductsSchemeCreation
            Return MyBase.Channel.OtherProductsSchemeCreation(fileDataXML)
        End Function
        
        Public Function OtherProductsBankAccountPopulation(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.OtherProductsBankAccountPopulation
            Return MyBase.Channel.OtherProductsBankAccountPopulation(fileDataXML)
        End Function
        
        Public Function OtherProductsValuations(ByVal dtEODDate As System.Nullable(Of Date), ByVal IsEDOReversed As Boolean, ByVal schemeIDs As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.OtherProductsValuations
            ' A Nothing date is passed through to the channel as it is.
            Return MyBase.Channel.OtherProductsValuations(dtEODDate, IsEDOReversed, schemeIDs)
        End Function
        
        ''' <summary>
        ''' Once the underlying channel enters the Faulted state, further calls on this client
        ''' throw, so a new client is needed; SendAndReceive already makes one per request.
        ''' </summary>
        Public Function OtherProductsTransactionInterface(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.OtherProductsTransactionInterface
            Return MyBase.Channel.OtherProductsTransactionInterface(fileDataXML)
        End Function
        
        Public Function OtherBankAccountCreation(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.OtherBankAccountCreation
            Return MyBase.Channel.OtherBankAccountCreation(fileDataXML)
        End Function
        
        Public Function OtherIntegraBankAccountCreation(ByVal bankIDs As String, ByVal ActionStatus As Char, ByVal BankName As String, ByVal BankShortName As String, ByVal BankBranch As String, ByVal BankAccountNo As String, ByVal bankAccountType As String, ByVal TransactionType As String, ByVal CurrencyShortName As String, ByVal AccountCode As String, ByVal MapCode As String, ByVal IFSCCode As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.OtherIntegraBankAccountCreation
            ' The arguments are forwarded in declared order, so their positions must match the
            ' interface method.
            Return MyBase.Channel.OtherIntegraBankAccountCreation(bankIDs, ActionStatus, BankName, BankShortName, BankBranch, BankAccountNo, bankAccountType, TransactionType, CurrencyShortName, AccountCode, MapCode, IFSCCode)
        End Function
        
        Public Function IsCheckNoValidation(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.IsCheckNoValidation
            Return MyBase.Channel.IsCheckNoValidation(fileDataXML)
        End Function
        
        Public Function IsCheckNoValidationFromIntegra(ByVal fileDataXML As String) As String Implements FundwareConnector.FWOutboundIntegrationService.IDataMigration.IsCheckNoValidationFromIntegra
            ' The string is forwarded unchanged, just as it is for IsCheckNoValidation.
            Return MyBase.Channel.IsCheckNoValidationFromIntegra(fileDataXML)
        End Function
    End Class
End Namespace
