' Copies website customers into MYOB customer cards, then pushes updates for the rest, with the
' per-row card work left to AddCustomer overrides. RunFunction reads the customer rows through
' DatabaseCustomerRecord, which must be set and is rebound to MYSQLDB. It loads existing MYOB card
' identifications through the Brivodex or the CYMELIA_19 card class and adds cards for unmatched
' users. Users already in MYOB are only marked _InMyob = "Y". A second pass calls AddCustomer(row,
' False) for every row not added in the first pass, and the pipe-delimited sAddedUsers string
' carries that knowledge between the passes.
Imports System.Collections.Specialized
Imports System.Reflection
Imports ADODB
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports RalleBex
Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.Tables.CYMELIA
Imports IxraVel

Public MustInherit Class clsTransferCustomers
    Inherits clsUSTransfer

    Public DatabaseCustomerRecord As GenericTable
    Public DatabaseOrderRecord As GenericTable

    Protected nvcCustEmailValues As NameValueCollection

    Public Sub New()
        _Description = "Customers"
    End Sub

    ''' <summary>
    ''' Base version adds nothing and reports failure, so without an override RunFunction counts
    ''' every customer as failed.
    ''' </summary>
    Protected Overridable Function AddCustomer(drRow As DataRow, Optional bNewCard As Boolean = True) As Boolean
        Return False
    End Function
    Public Overridable Function LoadCardFromRow(ByVal drRow As DataRow, ByRef clMYOBCustomerCard As BaseCustomerCard, ByVal bNewCard As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Both passes update the progress bar and status label and call Application.DoEvents so the UI
    ''' stays live and bolGlobalCancel can be set mid-run. bSuccess is cleared by any failed row or
    ''' by an unhandled exception.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
        Dim bSuccess As Boolean = True

        Try
            Dim nSkipCount As Integer = 0
            Dim nSuccessCount As Integer = 0
            Dim nFailedCount As Integer = 0


            Dim dtCustomerList As DataTable
            Dim rstMYOBCustomers As Recordset
            Dim arlCustomerIdentifications As ArrayList
            Dim CUST_COMMON As New clsMYOBConnection

            Dim mysqlDB As New clsMYSQLNetConnection

            Dim sAddedUsers As String = ""
            Dim dtProductList As New DataTable
            Dim clMYOBCustomerCard As CustomerCard
            Dim arlNewMinUserList As ArrayList

            CUST_COMMON.BindDB(MYOBDB) : mysqlDB.BindDB(Me.MYSQLDB)
            DatabaseCustomerRecord._ConnectedDatabase = Me.MYSQLDB
            ' Rows come back filtered by the record's own search criteria, so only those rows are
            ' candidates for new cards.
            dtCustomerList = DatabaseCustomerRecord.GetDataRecords(DatabaseCustomerRecord.getSearchCriteria, "", True)

            Dim nMinUser As Integer = 0

            If dtCustomerList Is Nothing Then _
                _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to retrieve list of users from the website, did you set an order status?", "") : Return TransferStatus.Failure

            ' The first row's user_id becomes the lower bound for the MYOB card query. Val turns
            ' non-numeric text into 0, and an empty table throws and is swallowed, leaving 0 so
            ' every card with the header prefix is loaded.
            Try : nMinUser = Val(dtCustomerList.Rows(0)("user_id")) : Catch : End Try

            If bolGlobalCancel Then Return TransferStatus.Failure

            If dtCustomerList.Rows.Count > 0 Then
                lblStatusLabel.Text = "Transferring new customers (Loading list of customers from MYOB, please wait....)"
                Application.DoEvents()

                If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOBBrivodex) Then
                    Dim MhuxCustomers As CYMELIA_Brivodex.CustomerCard = New CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                    MhuxCustomers._ConnectedDatabase = MYOBDB
                    clMYOBCustomerCard = MhuxCustomers

                    ' Single quotes in id_header are doubled so the prefix stays inside the SQL
                    ' string literal. RIGHT(CardIdentification, 7) compares the numeric tail
                    ' against nMinUser.
                    arlCustomerIdentifications = clMYOBCustomerCard.GetDataObjects("WHERE CardIdentification LIKE '" & Replace(VALRALIA_OPTIONS.Accounting.Current.General.id_header, "'", "''") & "%' AND RIGHT(CardIdentification, 7) >= " & nMinUser.ToString & " ", _
                                                                                                                 "ORDER BY CardIdentification")

                    ' Index 0 holds an empty placeholder, so any real identification sits at index
                    ' 1 or above and the lookup below can treat IndexOf <= 0 as "not found".
                    arlNewMinUserList = New ArrayList : arlNewMinUserList.Insert(0, "")
                    For Each obCustomer As Customer In arlCustomerIdentifications
                        arlNewMinUserList.Add(obCustomer.DisplayID)
                        Application.DoEvents()
                    Next

                Else
                    Dim Myob19Customers As New CYMELIA_19.CustomerCard
                    Myob19Customers._ConnectedDatabase = MYOBDB
                    clMYOBCustomerCard = Myob19Customers

                    Try
                        ' This conversion exists only to detect a non-integer first user_id and
                        ' log a warning. nMinUser was already fixed above.
                        Dim sTestVal As Integer = CInt(dtCustomerList.Rows(0)("user_id"))
                    Catch ex As Exception
                        _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning_No_Option, "Unable to find valid minimum user id, loading all matching customers from MYOB", "Header: " & VALRALIA_OPTIONS.Accounting.Current.General.id_header)
                    End Try

                    rstMYOBCustomers = clMYOBCustomerCard.GetSimpleRecords("WHERE CardIdentification LIKE '" & Replace(VALRALIA_OPTIONS.Accounting.Current.General.id_header, "'", "''") & "%' AND RIGHT(CardIdentification, 7) >= " & nMinUser.ToString & " ", _
                                                                                                                 "ORDER BY CardIdentification", True)

                    arlNewMinUserList = New ArrayList : arlNewMinUserList.Insert(0, "")

                    If Not IsNothing(rstMYOBCustomers) Then
                        Do While Not rstMYOBCustomers.EOF
                            arlNewMinUserList.Add(rstMYOBCustomers.Fields("CardIdentification").Value)
                            rstMYOBCustomers.MoveNext()
                            Application.DoEvents()
                        Loop
                    Else
                        ' When the card query returns nothing, the card object's own error entries
                        ' are copied into this transfer's log before the run fails.
                        _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to retrieve list of customers from MYOB", "Min User: " & VALRALIA_OPTIONS.Accounting.Current.General.id_header & dtCustomerList.Rows(0)("user_id"))
                        If Not IsNothing(clMYOBCustomerCard.__LogErrors) Then
                            For Each eErr As ErrorLogEntry In clMYOBCustomerCard.__LogErrors.LogEntries
                                clCommon.AddToArray(_LogErrors.LogEntries, eErr)
                            Next
                        End If
                        Return TransferStatus.Failure
                    End If

                End If

                If bolGlobalCancel Then Exit Function

                FormProgressBar.Value = 0 : FormProgressBar.Maximum = dtCustomerList.Rows.Count
                lblStatusLabel.Text = "Transferring new customers " & FormProgressBar.Value & " of " & FormProgressBar.Maximum
                Application.DoEvents()

                For Each drCustomerRow As DataRow In dtCustomerList.Rows
                    If bolGlobalCancel Then Exit Function
                    ' The key is the upper-cased first letter of id_header plus user_id
                    ' zero-padded to seven digits. For example, header "web" and user_id 42 give
                    ' "W0000042". IndexOf returns -1 when the key is absent, and 0 only for the
                    ' placeholder, so both mean the customer needs a new card.
                    If arlNewMinUserList.IndexOf(UCase(Microsoft.VisualBasic.Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1)) & Microsoft.VisualBasic.Right("0000000" & drCustomerRow.Item("user_id").ToString(), 7)) <= 0 Then
                        ' The user is recorded before AddCustomer runs, so the update pass skips
                        ' it whether the add succeeds or fails.
                        sAddedUsers = sAddedUsers & "|" & drCustomerRow.Item("user_id").ToString().Trim() & "|"
                        If AddCustomer(drCustomerRow, True) Then
                            ' The new key is appended so a later row with the same user_id in this
                            ' list is treated as existing.
                            arlNewMinUserList.Add(UCase(Microsoft.VisualBasic.Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1)) & Microsoft.VisualBasic.Right("0000000" & drCustomerRow.Item("user_id").ToString(), 7))
                            nSuccessCount += 1
                        Else
                            bSuccess = False : nFailedCount += 1
                        End If
                    Else
                        ' The customer already has a card. The website record is reloaded by its
                        ' index field and only flagged as present in MYOB. On a failed store, the
                        ' first error on the MYOB connection is logged.
                        DatabaseCustomerRecord.Load(drCustomerRow(DatabaseCustomerRecord._INDEX_FIELD).ToString, Nothing)
                        DatabaseCustomerRecord._InMyob = "Y"
                        If Not DatabaseCustomerRecord.Store(False, "", False) Then _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, MYOBDB._Connection.Errors.Item(0).Description, "") : nFailedCount += 1 : bSuccess = False Else nSkipCount += 1

                    End If
                    FormProgressBar.Increment(1)
                    lblStatusLabel.Text = "Transferring new customers " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & nSuccessCount & ", Skipped: " & nSkipCount & ", Failed: " & nFailedCount & ")"
                    Application.DoEvents()
                Next
            End If

            If bolGlobalCancel Then Return TransferStatus.Failure

            nSuccessCount = 0 : nFailedCount = 0 : nSkipCount = 0
            ' The update pass reloads the rows with a blank criteria string rather than
            ' getSearchCriteria, and the counters restart so the status shows this pass alone.
            dtCustomerList = DatabaseCustomerRecord.GetDataRecords(" ", "", True)
            FormProgressBar.Value = 0 : FormProgressBar.Maximum = dtCustomerList.Rows.Count
            lblStatusLabel.Text = "Updating existing customers " & FormProgressBar.Value & " of " & FormProgressBar.Maximum
            Application.DoEvents()

            For Each drUpdateRow As DataRow In dtCustomerList.Rows
                If drUpdateRow Is Nothing Then Exit For
                If bolGlobalCancel Then Exit Function
                ' The pipes around the id stop partial matches. With sAddedUsers = "|123|",
                ' searching "|12|" finds nothing, so user 12 is still updated.
                If InStr(sAddedUsers, "|" & drUpdateRow.Item("user_id").ToString().Trim() & "|") <= 0 Then
                    If AddCustomer(drUpdateRow, False) Then
                        nSuccessCount += 1
                    Else
                        nFailedCount += 1 : bSuccess = False
                    End If
                Else
                    nSkipCount += 1
                End If
                FormProgressBar.Increment(1)
                lblStatusLabel.Text = "Updating existing customers " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & nSuccessCount & ", Skipped: " & nSkipCount & ", Failed: " & nFailedCount & ")"
                Application.DoEvents()
            Next

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unhandled Error", "")
            bSuccess = False
        End Try

        ' The Boolean is converted through its integer value (CInt gives -1 for True, 0 for False)
        ' and cast to TransferStatus.
        Return CType(CInt(bSuccess), TransferStatus)

    End Function

    ''' <summary>
    ''' card_contact 1 gives "First Last" and 2 gives "Last, First", both trimmed. For example, "Ann
    ''' " and " Lee" give "Ann Lee" or "Lee, Ann". Any other setting returns the first name exactly
    ''' as passed, untrimmed.
    ''' </summary>
    Protected Overridable Function GetContactName(ByVal sFirstName As String, ByVal sLastName As String) As String
        Select Case VALRALIA_OPTIONS.Accounting.Current.Customers.card_contact
            Case 1 : Return sFirstName.Trim & " " & sLastName.Trim
            Case 2 : Return sLastName.Trim & ", " & sFirstName.Trim
            Case Else : Return sFirstName
        End Select
    End Function

End Class
