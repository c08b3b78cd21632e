' Copies MYOB item custom-list entries into the website's category table, with the insert itself
' left to the AddItem override. RunFunction picks the Brivodex or CYMELIA custom-list class, looks
' up the "Item Category" list number and loads the website categories through
' DatabaseCategoryRecord. When the table is a uc_term_data, it falls back to getCustomIDList. It
' then reads the MYOB list entries and calls AddItem for each entry whose CustomListID the website
' lacks. Any failed add sets bolGlobalCancel and fails the run.
Imports System.Reflection
Imports ADODB
Imports RalleBex
Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports IxraVel

Public MustInherit Class clsTransferDepartments
    Inherits clsUSTransfer

    Public DatabaseCategoryRecord As GenericTable

    ''' <summary>
    ''' Initialised when the object is built and refreshed at the start of RunFunction, so a list
    ''' chosen after construction is still picked up.
    ''' </summary>
    Public CustomListID As Integer = GetCustomListNumberID("Item Category")

    Sub New()
        _Description = "Departments"
    End Sub

    Protected MustOverride Function AddItem(ByVal clDepartments As GEDepartment, ByVal rstRecordset As Recordset, ByRef MYSQLDB As clsDatabase) As Boolean

    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
        Dim nSkipCount As Integer = 0
        Dim nSuccessCount As Integer = 0
        Dim nFailedCount As Integer = 0

        Try

            Dim dtCategoryList As DataTable
            Dim rstMYOBCustomLists As Recordset
            Dim CUST_COMMON As New clsMYOBConnection

            Dim mysqlDB As New clsMYSQLNetConnection

            Dim objMyobCustomList As Object = Nothing
            If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOBBrivodex) Then
                ' Only the Brivodex list class is given the profile and application name before
                ' use. Both classes are used late-bound through Object.
                objMyobCustomList = New CYMELIA_Brivodex.CustomList : objMyobCustomList.Profile = sProfile : objMyobCustomList.AppName = "Valralia"
            Else
                objMyobCustomList = New CYMELIA.CustomList
            End If
            objMyobCustomList._ConnectedDatabase = MYOBDB

            CustomListID = GetCustomListNumberID("Item Category")
            Dim nCustomListNumberID As Integer = GetCustomListNumberID("Item Category")
            ' A list number of 0 or less means no custom list is chosen for categories, so the
            ' error below is logged and nothing is transferred.
            If nCustomListNumberID > 0 Then
                CUST_COMMON.BindDB(MYOBDB) : mysqlDB.BindDB(Me.MYSQLDB)
                DatabaseCategoryRecord._ConnectedDatabase = Me.MYSQLDB
                dtCategoryList = DatabaseCategoryRecord.GetDataRecords("", "", True)

                If dtCategoryList Is Nothing Then
                    ' The fallback is chosen by the runtime type name, and it uses a fresh
                    ' uc_term_data bound to _MySQLDB.
                    If DatabaseCategoryRecord.GetType().Name = "uc_term_data" Then
                        Dim uct_data As New uc_term_data : uct_data._ConnectedDatabase = _MySQLDB
                        dtCategoryList = uct_data.getCustomIDList
                        If dtCategoryList Is Nothing Then _
                        _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to retreive category list from the website, cannot transfer categories", "") : Return TransferStatus.Failure
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to retreive category list from the website, cannot transfer categories", "") : Return TransferStatus.Failure
                    End If
                End If
                If bolGlobalCancel Then Return TransferStatus.Failure

                Dim arrMYOBCustomerList() As RalleBex.Tables.GenericEntites.MYOB19.GEMYOB19Department = Nothing
                Try

                    ' Only Item-type custom list entries for the chosen list number are read.
                    rstMYOBCustomLists = objMyobCustomList.GetRecords(CYMELIA.ListTypes.Item, nCustomListNumberID, "", False)

                    If rstMYOBCustomLists.EOF Then Exit Function

                    Do While Not rstMYOBCustomLists.EOF
                        Dim clCustomer As New RalleBex.Tables.GenericEntites.MYOB19.GEMYOB19Department
                        If clCustomer.LoadRecordset(rstMYOBCustomLists) Then
                            clCommon.AddToArray(arrMYOBCustomerList, clCustomer)
                        End If
                        rstMYOBCustomLists.MoveNext()
                    Loop : rstMYOBCustomLists.MoveFirst()

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to retrieve custom list from MYOB, cannot transfer categories", "")
                    Return TransferStatus.Failure
                End Try

                Dim arlProductList As New ArrayList
                Try
                    ' The empty entry at index 0 lets IndexOf <= 0 mean "not on the website",
                    ' since real IDs land at index 1 or above.
                    arlProductList.Insert(0, "")
                    For Each drCategory As DataRow In dtCategoryList.Rows
                        arlProductList.Add(drCategory("CustomListID").ToString)
                        If bolGlobalCancel Then Return TransferStatus.Failure
                    Next

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to load existing items from website, cannot transfer categories", "")
                    Return TransferStatus.Failure
                End Try

                FormProgressBar.Value = 0 : FormProgressBar.Maximum = rstMYOBCustomLists.RecordCount()
                lblStatusLabel.Text = "Transferring Item Categories " & FormProgressBar.Value & " of " & FormProgressBar.Maximum

                If Not rstMYOBCustomLists Is Nothing Then
                    Do While Not rstMYOBCustomLists.EOF
                        If bolGlobalCancel Then Return TransferStatus.Failure

                        ' The MYOB ID is trimmed before comparison, but the website IDs are
                        ' compared as stored. For example, MYOB "7 " matches website "7", but not
                        ' website " 7".
                        If arlProductList.IndexOf(rstMYOBCustomLists.Fields("CustomListID").Value.ToString().Trim) <= 0 Then
                            ' AddItem receives Nothing for the department and must read the entry
                            ' from the recordset's current row, which the loop advances only after
                            ' this call.
                            If AddItem(Nothing, rstMYOBCustomLists, Me.MYSQLDB) Then
                                ' A successful add increments nSkipCount, which the label prints
                                ' as "Succeeded". Entries already on the website increment
                                ' nSuccessCount, shown as "Skipped".
                                nSkipCount += 1
                            Else
                                nFailedCount += 1
                            End If
                        Else
                            nSuccessCount += 1
                        End If
                        FormProgressBar.Increment(1)
                        lblStatusLabel.Text = "Transferring Item Categories " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & nSkipCount & ", Skipped: " & nSuccessCount & ", Failed: " & nFailedCount & ")"

                        Application.DoEvents()
                        rstMYOBCustomLists.MoveNext()
                    Loop

                Else
                    ' Only logged. With no failed adds, the run still reaches the Success return
                    ' below, as does the no-list branch.
                    _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to transfer categories.  We didn't manage to retreive the item list from MYOB.", "")

                End If

            Else
                _LogErrors.AddGenericError(Nothing, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unable to transfer categories.  You haven't selected a custom list in MYOB for the categories.", "")

            End If

            ' Setting bolGlobalCancel makes the RunFunction cancel checks return early, so one
            ' failed category add stops further transfer work.
            If nFailedCount > 0 Then
                bolGlobalCancel = True
                Return TransferStatus.Failure
            End If
            Return TransferStatus.Success

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.[GetType]().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error_With_Option, "Unhandled Error", "")
            Return TransferStatus.Failure

        End Try

    End Function

End Class
