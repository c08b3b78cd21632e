' Runs the split-transaction sync for the vendor Stablcorp and can write split IDs to JSON files.
' SyncSplits reads the highest numeric ID stored for that vendor, fetches the split IDs, and goes
' on only when the list is longer than that ID. With ns it stages the splits and imports them into
' the trans table. Then it either imports them into the bank cache (ProcOnly), or imports and
' pushes NetSuite updates when the newest new row is a NetSuite transaction in USD.
' Convert_Split_Trans_to_JSON empties a fixed raw-data folder and writes the ID list plus a date
' and token request file.
Imports System.IO
Imports Newtonsoft.Json
Imports RalleBex.com.netsuite.webservices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Class Transfer

    Public Sub SyncSplits(ns As Boolean, ProcOnly As Boolean)
        Try
            ' At least one of staging or cache processing must be requested.
            If Not ns And Not ProcOnly Then Exit Sub
            Dim action As String, apistr As String
            _IsUpload = 1
            Dim FromID As Int64 = PrisaVel.Utils.GetSQLItem("Select max(CAST([ID] AS INT)) from [api-eth-usdb-usb-bank-acct-trans] where vendor='Stablcorp'", ETH)
            'Get SPLIT IDs
            Dim list = GetSplitLPs(ETH)
            ' The count of split IDs is compared with the highest stored numeric ID; e.g. a stored
            ' maximum of 120 runs with 125 IDs but not with 120.
            If list.Count > FromID Then
                apistr = "Stablcorp"

                'API  Blockchain py integration script (import cash flow details)
                action = "tx_splits staging"

                If ns Then
                    'RalleBex POST staging
                    Console.WriteLine(vbTab & "Starting " & apistr & " SPLIT TX upload " & action & "...")
                    LoadSplitData(list, "", ETH)
                    Console.WriteLine(vbTab & "Finished " & apistr & " SPLIT TX upload " & action & " completed.")

                    'DB:  tx_splits in [api-eth-usdb-usb-bank-acct-trans]
                    action = "import tx_splits into [api-eth-usdb-usb-bank-acct-trans] from [usdb.stablcorp.bank_acct_tx_splits] view"
                    Console.WriteLine($"{vbTab}Starting {apistr} SPLIT TX import {action}...")
                    ImportSplitTransToTransDb(list, "", False, FromID, apistr, ETH)
                    Console.WriteLine($"{vbTab}Finished {apistr} SPLIT TX import {action}.")

                End If ' ns only

                ' ProcOnly imports into the bank cache and returns, so the NetSuite update below
                ' never runs in this mode.
                If ProcOnly Then
                    action = "tx_splits import into Bank Cache [tx_splits]"
                    Call ImportSplitTxIntoCache(list, "", False, FromID, apistr)

                    action = "view updates in NetSuite"
                    Console.WriteLine($"{vbTab}Processed {apistr} updates into {action}")
                    Console.WriteLine($"{vbTab}Finished {apistr} updates into {action}")

                    Exit Sub
                Else
                    ' Both reads take the newest row above FromID, so the flag and the currency
                    ' come from the same row. Updates run only if that row is a NetSuite
                    ' transaction in exactly "USD".
                    Dim ns_transaction As Boolean = Utils.ConvertToBoolean(GetSQLItem($"select top 1 ns_transaction from [api-eth-usdb-usb-bank-acct-trans] where vendor='{apistr}' and cast(id as int) > {FromID} order by cast(id as int) desc"))
                    Dim currency As String = GetSQLItem($"select top 1 currency from [api-eth-usdb-usb-bank-acct-trans] where vendor='{apistr}' and cast(id as int) > {FromID} order by cast(id as int) desc")
                    If ns_transaction And currency = "USD" Then
                        action = "import tx_splits into Bank Cache [tx_splits]"
                        Call ImportSplitTxIntoCache(list, "", False, FromID, apistr)

                        action = "view updates in NetSuite"
                        Console.WriteLine($"{vbTab}Processed {apistr} updates into {action}")
                        Call UpdateAllSplit(FromID, apistr, currency, ETH)
                        Console.WriteLine($"{vbTab}Finished {apistr} updates into {action}")
                    Else
                        ' Reaching this branch means ns was set, so staging and the table import
                        ' have already run.
                        Console.WriteLine($"{vbTab}No tx to process into {action}")
                    End If
                End If

            End If

        Catch ex As Exception
            ' Errors are logged to the console and the database and are not rethrown.
            Console_Writer(issueType.INTERNAL, "SyncSplits", ex.Message)
            SaveLogMessageDb(ex.Message, "SyncSplits", LogType.JAVA, MessageSource.JAVA, LogMessageType.INTERNAL)
        End Try
    End Sub

    Public Sub Convert_Split_Trans_to_JSON(list As List(Of Int64), FromID As Int64, apistr As String)

        Const functionName As String = "Convert_Split_Trans_to_JSON"

        Dim directoryPath As String = "C:\Usdb Transfer Project\RalleBex\Data\JSON\Banking\Raw\"
        Try
            'Setting Directory
            If Not Directory.Exists(directoryPath) Then
                Directory.CreateDirectory(directoryPath)
            End If

            'Today Array
            Dim tokenList As String = ""
            ' Only Stablcorp gets a token list of USDC and USDT appended to the date object.
            If apistr = "Stablcorp" Then tokenList = ",""token_list"":[{""symbol"":""USDC""},{""symbol"":""USDT""}]"
            ' The end date uses the machine's short date format.
            Dim today = "[{""end_date"":""" & DateTime.Today.ToShortDateString & """" & tokenList & "}]"

            'Setting Directory
            Dim dir As New DirectoryInfo(directoryPath)

            'Cleaning Directory
            For Each file In dir.GetFiles()
                ' Every file in the folder is deleted first, so only the two files written below
                ' remain; subfolders are left alone.
                file.Delete()
            Next

            'Save log
            Dim json = JsonConvert.SerializeObject(list)


            ' With apistr "Stablcorp" this writes "Stablcorp_splits.json" holding the serialized
            ' ID list.
            SaveJSONFile(json, Path.Combine(directoryPath, apistr & "_splits.json"))
            SaveJSONFile(today, Path.Combine(directoryPath, GetDateMonthFile()))

        Catch ex As Exception

            'Logging
            Console_Writer(issueType.INTERNAL, functionName, "Directory: " & directoryPath & vbTab & ex.Message)
            ' Failures are logged with the directory path and not rethrown, so the caller cannot
            ' tell whether the files were written.
            SaveLogMessageDb(ex.Message, functionName, LogType.JAVA, MessageSource.JAVA, LogMessageType.INTERNAL)

        End Try

    End Sub

End Class
