' Groups MYOB customers by pricing level and hands each group to a derived class to apply.
' RunFunction picks the customer-card table for desktop MYOB or Brivodex and loads the price-level
' list into rstMYOBPriceLevels. It then reads customer pricing rows sorted by level, collects
' consecutive rows that share a level into one comma-separated list of numeric customer IDs, and
' passes each list with its level to UpdateCustomers. Progress and the cancel flag are checked
' once per row.
Imports RalleBex
Imports RalleBex.Tables.CYMELIA_19
Imports RalleBex.Tables.CYMELIA
Imports RalleBex.Tables.GenericEntites
Imports PrisaVel
Imports UnifiedShoppingCarts
Imports IxraVel
Public MustInherit Class clsTransferPricingLevels
    Inherits clsUSTransfer

    Protected Friend rstMYOBPriceLevels As ADODB.Recordset

    Public Sub New()
        Try
            Me._Description = "Customer Pricing Levels"
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Medium, "Unhandled Error in New")
        End Try
    End Sub

    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As IxraVel.TransferStatus
        Try

            Dim FailedMatches As Integer = 0
            Dim SuccessMatches As Integer = 0
            Dim TotalFailed As Integer = 0

            Dim Succeeded As Boolean = True
            Dim objTlrs As ADODB.Recordset
            Dim Customers As Tables.CYMELIA.CustomerCard
            Dim PriceLevel As String
            Dim PriceID As String

            ' Only desktop MYOB and Brivodex are handled. Any other system fails before anything is
            ' loaded.
            Select Case _ConnectedAccountingProduct.AccountingSystemID
                Case GEAccountingSystem.AccountingSystemType.MYOB
                    Dim item As Tables.CYMELIA_19.CustomerCard = New Tables.CYMELIA_19.CustomerCard
                    item._ConnectedDatabase = Me.MYOBDB
                    Customers = item

                Case GEAccountingSystem.AccountingSystemType.MYOBBrivodex
                    Dim item As Tables.CYMELIA_Brivodex.CustomerCard = New Tables.CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                    item._ConnectedDatabase = Me.MYOBDB
                    Customers = item
                Case Else
                    Return TransferStatus.Failed
            End Select


            PriceLevel = ""
            PriceID = ""
            Dim pl As New Tables.CYMELIA.PriceLevel
            lblStatusLabel.Text = "Transferring Customer Pricing Levels (Loading Pricing Levels from MYOB...please wait)"
            Application.DoEvents()

            pl._ConnectedDatabase = Me.MYOBDB
            ' Loaded before the customer rows into a Protected Friend field that UpdateCustomers
            ' implementations can reach; nothing in this method reads it.
            rstMYOBPriceLevels = pl.GetRecords()

            ' Only cards whose CardIdentification starts with id_header are read, and doubling
            ' single quotes keeps the prefix inside the SQL literal. Sorting by PriceLevelID first
            ' is what lets the loop treat each level as one contiguous run.
            objTlrs = Customers.GetPricingLevels("WHERE CardIdentification LIKE '" & VALRALIA_OPTIONS.Accounting.Current.General.id_header.Replace("'", "''") & "%'", "ORDER BY PriceLevelID, CardIdentification")


            If objTlrs.EOF = False Then
                PriceLevel = objTlrs.Fields("PriceLevelID").Value

            End If


            FormProgressBar.Value = 0
            FormProgressBar.Maximum = objTlrs.RecordCount
            lblStatusLabel.Text = "Transferring Pricing Levels " & FormProgressBar.Value & " of " & FormProgressBar.Maximum
            Application.DoEvents()
            Dim SubTotFailed As Integer = 0

            While objTlrs.EOF = False

                ' A level change closes the previous run. The PriceID length test stops a call on
                ' the first row, when nothing has been collected yet.
                If PriceLevel <> objTlrs.Fields("PriceLevelID").Value.ToString And PriceID.Length > 0 Then

                    If UpdateCustomers(clCommon.Chop(PriceID), PriceLevel) = False Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to update customer records " & vbNewLine & PriceID)
                        ' SubTotFailed counts the rows in the run just sent, and they move to
                        ' TotalFailed or SuccessMatches according to the update result.
                        TotalFailed += SubTotFailed
                        SubTotFailed = 0
                        Succeeded = False
                    Else
                        SuccessMatches += SubTotFailed
                        SubTotFailed = 0
                    End If
                    PriceID = ""
                End If

                SubTotFailed += 1

                ' Strips id_header and keeps the number. With id_header "C", rows C001 and C002 at
                ' level L1 build "1,2," until the next level flushes them. Val gives 0 for a
                ' remainder with no leading digits.
                PriceID &= Val(objTlrs.Fields("CardIdentification").Value.ToString.Replace(VALRALIA_OPTIONS.Accounting.Current.General.id_header, "")) & ","
                PriceLevel = objTlrs.Fields("PriceLevelID").Value.ToString

                If FormProgressBar.Value < FormProgressBar.Maximum Then FormProgressBar.Increment(1)

                lblStatusLabel.Text = "Transferring Pricing Levels " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & SuccessMatches & ", Skipped: " & FailedMatches & ", Failed: " & TotalFailed & ")"
                Application.DoEvents()
                ' Cancelling returns Failed at once. Levels already sent keep their updates, and
                ' the run being collected is dropped.
                If bolGlobalCancel = True Then Return TransferStatus.Failed

                objTlrs.MoveNext()
            End While


            ' The last level is never followed by a level change, so its run is sent here after
            ' the loop.
            If PriceID.Length > 0 Then
                If UpdateCustomers(clCommon.Chop(PriceID), PriceLevel) = False Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to update customer records " & PriceID)
                    Succeeded = False
                End If
            End If

            Return Succeeded

        Catch ex As Exception
            ' Any exception is logged as a Warning, and the whole transfer reports Failed.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error")
            Return TransferStatus.Failed
        End Try

    End Function

    ''' <summary>
    ''' Receives the chopped ID list and the level ID text. This class never passes iPriceLevelID,
    ''' so it stays 0.
    ''' </summary>
    Protected MustOverride Function UpdateCustomers(ByVal sCustomerList As String, ByVal sPricingLevel As String, Optional ByVal iPriceLevelID As Integer = 0) As Boolean

End Class
