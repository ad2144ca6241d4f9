' Parses the request XML, reads the ServiceId text under its Header element, and forwards the
' request string unchanged to one operation of the generated DataMigrationClient proxy, returning
' that operation's reply string. For two ServiceId values the operation also depends on the
' TransactionType of the first data item. A new proxy is created for each call and disposed when
' the call ends, so nothing is kept between calls. Any exception raised while parsing, routing or
' calling the service leaves SendAndReceive as an FWConnectorException.
Public Class clsFWServiceConnector
    Public Sub New(ByVal ServiceURL As String)

    End Sub
    ''' <summary>
    ''' RequestXml must be well-formed XML whose root has a Header child holding a ServiceId
    ''' element; otherwise the load or the lookups below throw, and the error comes back wrapped.
    ''' </summary>
    Public Function SendAndReceive(ByVal RequestXml As String) As String
        Try

            Dim xDoc As New System.Xml.XmlDocument
            Dim oHeader As System.Xml.XmlElement

            xDoc.LoadXml(RequestXml)
            ' Indexing an element by name gives its first child element of that name, or Nothing
            ' when there is none, in which case the first ServiceId lookup throws a
            ' NullReferenceException.
            oHeader = xDoc.DocumentElement("Header")
            Dim strTransactionType As String = String.Empty

            '*** Creating a proxy to talk to service ***  
            Using wmtClient As New FWOutboundIntegrationService.DataMigrationClient
                ' Only faults returned by the service are caught here; transport and timeout
                ' errors go straight to the outer handler.
                Try
                    ' Each branch compares the ServiceId text exactly and case-sensitively, and
                    ' GetElementsByTagName searches every descendant of Header, so the first
                    ' ServiceId found anywhere under it decides the route.
                    Dim output As String = String.Empty

                    ' Route the request by service id
                    If oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWWHTREQ" Then
                        output = wmtClient.GetDividendIncomeInstruments(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWWHTCALCTAX" Then
                        output = wmtClient.UpdateDividendIncomeInstrumentsTax(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWDLYDIVACC" Then
                        output = wmtClient.UploadMsNavAccountingSingleEntry(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWACCENTIN" Then
                        output = wmtClient.UploadMsNavAccounting(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "OTHERPRDSCHCR" Then
                        output = wmtClient.OtherProductsSchemeCreation(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWOTHFNDBLK" Then
                        ' FWOTHFNDBLK, FWOTHORDCONF and FWOTHCASHSETT all reach the same operation
                        ' with the same text, so the service can tell them apart only from the
                        ' request content.
                        output = wmtClient.OtherProductsTransactionInterface(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWOTHORDCONF" Then
                        output = wmtClient.OtherProductsTransactionInterface(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWOTHCASHSETT" Then
                        output = wmtClient.OtherProductsTransactionInterface(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWCHKNO" Then
                        output = wmtClient.IsCheckNoValidation(RequestXml)
                    ElseIf oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWBLKORDCONF" OrElse oHeader.GetElementsByTagName("ServiceId")(0).InnerText = "FWBLKBANKSET" Then
                        ' Only the first DataItem under DataBlock/Data is read, and its
                        ' TransactionType is upper-cased, so "si" becomes "SI" and goes to
                        ' UploadSchemeTransactions; a missing DataBlock or path throws a
                        ' NullReferenceException.
                        strTransactionType = xDoc.DocumentElement("DataBlock").SelectSingleNode("Data/DataItem/TransactionType").InnerText.ToUpper()
                        Select Case strTransactionType
                            Case "PUR", "SI", "TI"
                                output = wmtClient.UploadSchemeTransactions(RequestXml)
                            Case "RED", "SO", "TO"
                                output = wmtClient.RedumptionProcessedTransaction(RequestXml)
                            Case Else
                                ' Any other code, including an empty one, ends here, and the outer
                                ' handler wraps this exception like any other error.
                                Throw New Exception("Invalid Transaction Type.")
                        End Select
                    Else
                        ' Any ServiceId not listed above, including an empty one, falls through to
                        ' the purchase upload operation.
                        output = wmtClient.UploadSchemeTransactions(RequestXml)
                    End If
                    Return output
                Catch ex As ServiceModel.FaultException
                    ' This wrapper has an empty message and the fault as its inner exception; the
                    ' outer Catch then catches it too, so callers receive it wrapped a second
                    ' time, with this wrapper's ToString as the message.
                    Throw New FWConnectorException("", ex)
                End Try
            End Using
        Catch ex As Exception
            ' The message holds the exception's full text, stack trace included, and the original
            ' exception stays reachable through InnerException.
            Throw New FWConnectorException(ex.ToString(), ex)
        End Try
    End Function
End Class
