' STAND-IN for the outside integration service's IDataMigration implementation. Each reply is
' computed from what the operation received; input it cannot take is answered with a fault.
' Mono's host passes a FaultException's reason on to the client only with exception detail on.
<ServiceBehavior(IncludeExceptionDetailInFaults:=True)>
Public Class DataMigrationStub
    Implements IDataMigration

    ' Replies to a request document by naming the operation, the request's ServiceId and the
    ' number of DataBlock/Data/DataItem elements; faults on an empty, non-XML or item-less request.
    Private Shared Function Received(ByVal operation As String, ByVal requestXml As String) As String
        If String.IsNullOrEmpty(requestXml) Then Throw New FaultException(operation & ": empty request")
        Dim xDoc As New Xml.XmlDocument
        Try
            xDoc.LoadXml(requestXml)
        Catch ex As Xml.XmlException
            Throw New FaultException(operation & ": request is not XML")
        End Try
        Dim itemCount As Integer = xDoc.SelectNodes("/*/DataBlock/Data/DataItem").Count
        If itemCount = 0 Then Throw New FaultException(operation & ": request holds no DataItem")
        Dim oServiceId As Xml.XmlNode = xDoc.SelectSingleNode("/*/Header/ServiceId")
        Return New XElement("Reply", New XElement("Operation", operation),
                            New XElement("ServiceId", If(oServiceId Is Nothing, "", oServiceId.InnerText)),
                            New XElement("DataItems", itemCount)).ToString(SaveOptions.DisableFormatting)
    End Function

    Private Shared Sub Require(ByVal operation As String, ByVal value As String, ByVal name As String)
        If String.IsNullOrEmpty(value) Then Throw New FaultException(operation & ": " & name & " is empty")
    End Sub

    Private Shared Function FXRateSet(ByVal userId As String, ParamArray currencies() As String) As DataSet
        Dim oTable As New DataTable("FXRate")
        oTable.Columns.Add("UserId")
        Dim row As DataRow = oTable.NewRow()
        row("UserId") = userId
        For Each currency As String In currencies
            Dim column As String = If(oTable.Columns.Count = 1, "FromCurrency", "ToCurrency")
            oTable.Columns.Add(column)
            row(column) = currency
        Next
        oTable.Rows.Add(row)
        Dim oSet As New DataSet("FXRates")
        oSet.Tables.Add(oTable)
        Return oSet
    End Function

    Public Function UploadSchemeTransactions(ByVal fileDataXML As String) As String Implements IDataMigration.UploadSchemeTransactions
        Return Received("UploadSchemeTransactions", fileDataXML)
    End Function

    Public Function SchemeTransactionsSettlement(ByVal transactionDetailsXML As String) As String Implements IDataMigration.SchemeTransactionsSettlement
        Return Received("SchemeTransactionsSettlement", transactionDetailsXML)
    End Function

    Public Function UploadMsNavAccounting(ByVal fileDataXML As String) As String Implements IDataMigration.UploadMsNavAccounting
        Return Received("UploadMsNavAccounting", fileDataXML)
    End Function

    Public Function UpdateSchemeIncomeFromCROP(ByVal fileDataXML As String) As String Implements IDataMigration.UpdateSchemeIncomeFromCROP
        Return Received("UpdateSchemeIncomeFromCROP", fileDataXML)
    End Function

    Public Function GetDividendIncomeInstruments(ByVal fileDataXML As String) As String Implements IDataMigration.GetDividendIncomeInstruments
        Return Received("GetDividendIncomeInstruments", fileDataXML)
    End Function

    Public Function UpdateDividendIncomeInstrumentsTax(ByVal fileDataXML As String) As String Implements IDataMigration.UpdateDividendIncomeInstrumentsTax
        Return Received("UpdateDividendIncomeInstrumentsTax", fileDataXML)
    End Function

    Public Function UploadMsNavAccountingSingleEntry(ByVal fileDataXML As String) As String Implements IDataMigration.UploadMsNavAccountingSingleEntry
        Return Received("UploadMsNavAccountingSingleEntry", fileDataXML)
    End Function

    Public Function RedumptionProcessedTransaction(ByVal fileDataXML As String) As String Implements IDataMigration.RedumptionProcessedTransaction
        Return Received("RedumptionProcessedTransaction", fileDataXML)
    End Function

    Public Function SendRequestToIntegraForFundTransferMessageGeneration(ByVal getData As DataTable, ByVal userId As String, ByVal getNostroDataset As DataTable) As String Implements IDataMigration.SendRequestToIntegraForFundTransferMessageGeneration
        If getData Is Nothing OrElse getData.Rows.Count = 0 Then Throw New FaultException("SendRequestToIntegraForFundTransferMessageGeneration: no rows")
        Return String.Format("SendRequestToIntegraForFundTransferMessageGeneration: {0} row(s) of {1}, {2} nostro row(s), user {3}",
                             getData.Rows.Count, getData.TableName, If(getNostroDataset Is Nothing, 0, getNostroDataset.Rows.Count), userId)
    End Function

    Public Function SendRequestToIntegraForGetFXRate(ByVal fromCurrency As String, ByVal toCurrency As String, ByVal userId As String) As DataSet Implements IDataMigration.SendRequestToIntegraForGetFXRate
        Require("SendRequestToIntegraForGetFXRate", fromCurrency, "fromCurrency")
        Require("SendRequestToIntegraForGetFXRate", toCurrency, "toCurrency")
        Return FXRateSet(userId, fromCurrency, toCurrency)
    End Function

    Public Function SendRequestToIntegraForGetMultipleFXRates(ByVal userId As String) As DataSet Implements IDataMigration.SendRequestToIntegraForGetMultipleFXRates
        Require("SendRequestToIntegraForGetMultipleFXRates", userId, "userId")
        Return FXRateSet(userId)
    End Function

    Public Function OtherProductsSchemeCreation(ByVal fileDataXML As String) As String Implements IDataMigration.OtherProductsSchemeCreation
        Return Received("OtherProductsSchemeCreation", fileDataXML)
    End Function

    Public Function OtherProductsBankAccountPopulation(ByVal fileDataXML As String) As String Implements IDataMigration.OtherProductsBankAccountPopulation
        Return Received("OtherProductsBankAccountPopulation", fileDataXML)
    End Function

    Public Function OtherProductsValuations(ByVal dtEODDate As Date?, ByVal IsEDOReversed As Boolean, ByVal schemeIDs As String) As String Implements IDataMigration.OtherProductsValuations
        Require("OtherProductsValuations", schemeIDs, "schemeIDs")
        Return String.Format("OtherProductsValuations: schemes {0}, EOD date {1}, reversed {2}",
                             schemeIDs, If(dtEODDate.HasValue, dtEODDate.Value.ToString("yyyy-MM-dd"), "none"), IsEDOReversed)
    End Function

    Public Function OtherProductsTransactionInterface(ByVal fileDataXML As String) As String Implements IDataMigration.OtherProductsTransactionInterface
        Return Received("OtherProductsTransactionInterface", fileDataXML)
    End Function

    Public Function OtherBankAccountCreation(ByVal fileDataXML As String) As String Implements IDataMigration.OtherBankAccountCreation
        Return Received("OtherBankAccountCreation", fileDataXML)
    End Function

    Public Function OtherIntegraBankAccountCreation(ByVal bankIDs As String, ByVal ActionStatus As Char, ByVal BankName As String, ByVal BankShortName As String, ByVal BankBranch As String, ByVal BankAccountNo As String, ByVal bankAccountType As String, ByVal TransactionType As String, ByVal CurrencyShortName As String, ByVal AccountCode As String, ByVal MapCode As String, ByVal IFSCCode As String) As String Implements IDataMigration.OtherIntegraBankAccountCreation
        Require("OtherIntegraBankAccountCreation", bankIDs, "bankIDs")
        Return "OtherIntegraBankAccountCreation: " & String.Join("|", bankIDs, ActionStatus, BankName, BankShortName, BankBranch, BankAccountNo,
                                                                   bankAccountType, TransactionType, CurrencyShortName, AccountCode, MapCode, IFSCCode)
    End Function

    Public Function IsCheckNoValidation(ByVal fileDataXML As String) As String Implements IDataMigration.IsCheckNoValidation
        Return Received("IsCheckNoValidation", fileDataXML)
    End Function

    Public Function IsCheckNoValidationFromIntegra(ByVal fileDataXML As String) As String Implements IDataMigration.IsCheckNoValidationFromIntegra
        Return Received("IsCheckNoValidationFromIntegra", fileDataXML)
    End Function
End Class
