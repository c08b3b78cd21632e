' Syncs Tether bank transactions. It reads the highest block number stored for the vendor, fetches
' newer transactions, and acts according to two flags. With ss it imports them into the cache.
' With ns it stages them, imports them, and pushes NetSuite updates when the newest stored row is
' flagged as a NetSuite transaction. Errors are logged rather than thrown.
Imports Newtonsoft.Json
Imports RalleBex.com.netsuite.webservices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement


Partial Class Transfer

    Public Sub SyncBanks(ns As Boolean, ss As Boolean)
        Try
            If Not ns And Not ss Then Exit Sub
            Dim action As String, apistr As String
            _IsUpload = 1
            ' The highest stored block number for Tether is the lower bound for fetching, and it
            ' later scopes the NetSuite check queries.
            Dim FromBlockNumber As Int64 = PrisaVel.Utils.GetSQLItem("Select max(CAST([block_number] AS INT)) from [api-eth-usdb-usb-bank-acct-trans] where vendor='Tether'", ETH)
            Dim data As New List(Of BankTransaction)
            data = GetTetherTransactions(FromBlockNumber)
            Dim HasNewTrans As Boolean = data.Count > 0
            ' Without ns, the run stops here when no fetched transaction lies above that block.
            If Not HasNewTrans And Not ns Then Exit Sub
            Dim ToBlockNumber As Int64 = (From t In data).Max(Function(x) x.block_number)

            apistr = "Tether"
            ' With both ss and ns set, the cache import runs twice on the same data.
            If ss Then
                action = "import tx into cache"
                Console.WriteLine($"{vbTab}Starting tether tx import {action}...")
                ImportFinTransIntoCache(data, "", False, FromBlockNumber, ToBlockNumber, apistr)
                Console.WriteLine($"{vbTab}Finished tether tx import {action}.")
            End If
            If ns Then
                action = "bank_statement staging"
                Console.WriteLine($"{vbTab}Starting tether tx upload {action}...")
                LoadData(data, "")
                Console.WriteLine($"{vbTab}Finished tether tx upload {action}.")

                action = "import tx into cache"
                Console.WriteLine($"{vbTab}Starting tether tx import {action}...")
                ImportFinTransIntoCache(data, "", False, FromBlockNumber, ToBlockNumber, apistr)
                Console.WriteLine($"{vbTab}Finished tether tx import {action}.")

                Dim ns_transaction As Boolean = Utils.ConvertToBoolean(GetSQLItem($"select top 1 ns_transaction from [api-eth-usdb-usb-bank-acct-trans] where vendor='{apistr}' and cast(block_number as bigint) > {FromBlockNumber} order by cast(block_number as bigint) desc"))
                Dim currency As String = GetSQLItem($"select top 1 currency from [api-eth-usdb-usb-bank-acct-trans] where vendor='{apistr}' and cast(block_number as bigint) > {FromBlockNumber} order by cast(block_number as bigint) desc")
                ' Unlike the split sync, no currency check applies; only the NetSuite flag of the
                ' newest row above FromBlockNumber decides.
                If ns_transaction Then
                    action = "view updates in NetSuite"
                    Console.WriteLine($"{vbTab}Processed {apistr} updates into {action}")
                    ' apistr is always "Tether" at this point, so UpdateAll runs whenever the flag
                    ' is set.
                    If apistr = "Tether" Then
                        UpdateAll(FromBlockNumber, apistr, currency, ETH)
                    End If
                    Console.WriteLine($"{vbTab}Finished {apistr} updates into {action}")
                Else
                    Console.WriteLine($"{vbTab}No tx to process into {action}")
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, not rethrown, so callers see no failure.
            Console_Writer(issueType.INTERNAL, "SyncBanks", ex.Message)
            SaveLogMessageDb(ex.Message, "SyncBanks", LogType.JAVA, MessageSource.JAVA, LogMessageType.INTERNAL)
        End Try
    End Sub

End Class
