' Builds an XML envelope holding JSON token and action arrays for one transaction, and queues it
' to NetSuite. Two overloads of GetGenericRESTTransactionXML produce the same layout, one from a
' DBTransaction and one from a BankTransaction. ProcessGenericRESTTransaction looks up the bank
' account, derives the action and workflow parameter, builds the XML from the DBTransaction
' overload and hands it to TransactionsConnection.QueueToNetSuite. EscapeJsonXml prepares
' free-text fields for a JSON string nested inside XML.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.com.sun.xml.rpc

Partial Class Transfer
    Private Function GetGenericRESTTransactionXML(ByVal transaction As DBTransaction, ByVal action As String, bankAccount As BankAccount, workFlowParameter As String) As String

        ' Falls back to the display name when the account name is blank or only spaces; the chosen
        ' name selects the token bank.
        Dim transType As String = transaction.txType,
            acctName As String = IIf(Trim(bankAccount.accountName) = "", bankAccount.displayName, bankAccount.accountName)

        ' Doubled braces are literal JSON braces in the interpolated string. The name joins type
        ' and subtype, e.g. "Transfer" with subtype "Fee" gives "Transfer - Fee", and an empty
        ' subtype leaves just the type. Sender, subtype and memo pass through EscapeJsonXml. A
        ' block number of 0 is written as JSON null, and the timestamp is month-first with a
        ' 24-hour clock.
        Return $"<iFlowJSON>
                <iFlow>
                    <name>{System.Security.SecurityElement.Escape(transaction.txType + IIf(transaction.txSubType = "", "", " - " + transaction.txSubType))}</name>
                    <importResource>3</importResource>
                    <tokenBank>{GetBankNameFromAccountName(acctName)}</tokenBank>
                    <fileName>{transaction.txId}</fileName>
                </iFlow>
                <tokens>
                    [
                        {{
                            ""tokenId"": """",
                            ""tokenName"": """",
                            ""parentName"": """",
                            ""accountName"": """",
                            ""tokenSymbol"": ""USDT"",
                            ""tokenType"": ""ERC-20"",
                            ""tokenContract"": """",
                            ""accountContract"": """",
                            ""timestamp"":""{transaction.timeStampUTC.ToString("MM/dd/yyyy HH:mm:ss")}"",
                            ""block_number"":{IIf(transaction.block_number = 0, "null", transaction.block_number)},
                            ""tx_hash"":""{transaction.txId}"",
                            ""sender"":""{EscapeJsonXml(transaction.counterParty)}"",
                            ""receiver"":""{transaction.txAccount}"",
                            ""amount"":{transaction.txAmount},
                            ""transaction_type"":""{transaction.txType}"",
                            ""transaction_subtype"":""{EscapeJsonXml(transaction.txSubType)}"",
                            ""transaction_memo"":""{EscapeJsonXml(transaction.txMemo)}""
                        }}
                    ]
                </tokens>    
                <actions>
                    [
                        {{
                            ""actionName"": ""{action}"",
                            ""commitContractToTokenId"": """",
                            ""transType"":""{transType}"",
                            ""workFlowParameter"":""{workFlowParameter}"",
                        }}
                    ]
                </actions>
            </iFlowJSON>"
    End Function

    ''' <summary>
    ''' Builds the same layout from a BankTransaction, but the name element carries the action and
    ''' transType is the escaped transaction subtype. Any exception while building is swallowed, and
    ''' the function then returns Nothing.
    ''' </summary>
    Private Function GetGenericRESTTransactionXML(ByVal transaction As BankTransaction, ByVal action As String, bankAccount As BankAccount, workFlowParameter As String) As String
        Try
            Dim transType As String = transaction.transaction_subtype,
            acctName As String = IIf(Trim(bankAccount.accountName) = "", bankAccount.displayName, bankAccount.accountName)

            Return $"<iFlowJSON>
                <iFlow>
                    <name>{action}</name>
                    <importResource>3</importResource>
                    <tokenBank>{GetBankNameFromAccountName(acctName)}</tokenBank>
                    <fileName>{transaction.tx_hash}</fileName>
                </iFlow>
                <tokens>
                    [
                        {{
                            ""tokenId"": """",
                            ""tokenName"": """",
                            ""parentName"": """",
                            ""accountName"": """",
                            ""tokenSymbol"": ""USDT"",
                            ""tokenType"": ""ERC-20"",
                            ""tokenContract"": """",
                            ""accountContract"": """",
                            ""timestamp"":""{transaction.timeStamp.ToString("MM/dd/yyyy HH:mm:ss")}"",
                            ""block_number"":{IIf(transaction.block_number = 0, "null", transaction.block_number)},
                            ""tx_hash"":""{transaction.tx_hash}"",
                            ""sender"":""{EscapeJsonXml(transaction.sender)}"",
                            ""receiver"":""{transaction.receiver}"",
                            ""amount"":{transaction.amount},
                            ""transaction_type"":""{transaction.transaction_type}"",
                            ""transaction_subtype"":""{EscapeJsonXml(transaction.transaction_subtype)}"",
                                ""transaction_memo"":""{EscapeJsonXml(transaction.transaction_memo)}""
                        }}
                    ]
                </tokens>    
                <actions>
                    [
                        {{
                            ""actionName"": ""{action}"",
                            ""commitContractToTokenId"": """",
                            ""transType"":""{EscapeJsonXml(transType)}"",
                            ""workFlowParameter"":""{workFlowParameter}"",
                        }}
                    ]
                </actions>
            </iFlowJSON>"
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Returns False when the bank account has no usable name. It returns True without queueing on
    ''' the development machine, or for a Tether account in USDT. Otherwise it returns whatever
    ''' QueueToNetSuite reports.
    ''' </summary>
    Private Function ProcessGenericRESTTransaction(ByVal transaction As DBTransaction) As Boolean

        Try
            Dim Refresh As Boolean = False
            Dim bankAccount As BankAccount = GetBankAccount(transaction.Account)

            Dim acctName As String = IIf(Trim(bankAccount.accountName) = "", bankAccount.displayName, bankAccount.accountName)

            If acctName = "" Then Return False

            ' The workflow parameter is "TransferPayment" only when the type contains "Transfer"
            ' with that exact casing, e.g. "Internal Transfer"; otherwise it is empty.
            Dim action As String = transaction.record_act, workFlowParameter As String = IIf(transaction.txType.Contains("Transfer"), "TransferPayment", "")

            Dim xml As String = GetGenericRESTTransactionXML(transaction, action, bankAccount, workFlowParameter)

            ' Or evaluates both checks, but OrElse skips the queue call whenever either one holds,
            ' so nothing is sent in those cases.
            Return (My.Computer.Name = "NS-Development" Or (acctName = "Tether" And transaction.currency = "USDT")) OrElse TransactionsConnection.QueueToNetSuite(transaction, xml, ETH_USDB_LK, Refresh:=Refresh)
        Catch ex As Exception
            ' Failures in the lookup, the XML building or the queueing reach the caller unchanged.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Makes text fit inside a JSON string that itself sits in XML text; Nothing becomes an empty
    ''' string.
    ''' </summary>
    Private Function EscapeJsonXml(ByVal value As String) As String
        If value Is Nothing Then Return ""
        ' Backslashes are doubled first so that the ones added for quotes and control characters
        ' are not doubled again. For example, a"b becomes a\"b here, and the XML step then turns
        ' it into a\&quot;b.
        Dim json As String = value.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(vbTab, "\t")
        Return System.Security.SecurityElement.Escape(json)
    End Function

End Class
