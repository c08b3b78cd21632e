' Copies stock figures for active, sold MYOB items through the late-bound update methods on
' DatabaseItemRecord. RunFunction takes the Brivodex route whenever a Brivodex connection is
' configured, paging cloud items 500 at a time; otherwise it runs one query against the desktop
' database. Both routes need an "Item Category" custom list and select items that have a category
' value, or a "Parent SKU" value when that custom field exists. nvcNonSellableItemQty is handed to
' every update call.
Imports System.Web
Imports PrisaVel
Imports RalleBex
Imports RalleBex.Common
Imports RalleBex.Tables.CYMELIA
Imports IxraVel
Imports UnifiedShoppingCarts
Imports WooCommerceNET.WooCommerce.v3
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services.Inventory.Stock



Public MustInherit Class clsTransferStock
    Inherits clsUSTransfer

    ''' <summary>
    ''' Called late-bound through CallByName, so its runtime type must provide UpdateStock and
    ''' UpdateBrivodexStock with matching parameters. A missing member raises an exception that is
    ''' logged as Fatal.
    ''' </summary>
    Public DatabaseItemRecord As Tables.GenericTable

    ''' <summary>
    ''' Holds the non-sellable location quantities passed to both update calls. It is loaded only
    ''' when qty_stock_on_hand is "U" and survives between runs of the same instance.
    ''' </summary>
    Protected nvcNonSellableItemQty As Specialized.NameValueCollection

#Region "Initialize"

    Public Sub New()
        Me._Description = "Stock"

    End Sub

#End Region


#Region "Main"

    'main stock transfer function - loads the sold items from MYOB and updates the MYSQL stock records.
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus

        ' When a Brivodex connection is configured, the desktop database path below is skipped
        ' entirely.
        If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOBBrivodex) Then
            Return RunBrivodexFunction(FormProgressBar, lblStatusLabel)
        End If


        Try

            Dim rstMYOBRecords As ADODB.Recordset
            Dim MyMYOB As RalleBex.Common.clsMYOBConnection
            Dim MyMYSQL As RalleBex.Common.clsMYSQLNetConnection
            Dim item As Tables.CYMELIA_19.Item

            'connect to MYOB and MYSQL
            MyMYOB = New RalleBex.Common.clsMYOBConnection
            MyMYSQL = New RalleBex.Common.clsMYSQLNetConnection


            item = New Tables.CYMELIA_19.Item
            ' A value of zero or less means the list or field was not found. Without the category
            ' list the desktop transfer is skipped but still returns True; without the Parent SKU
            ' field, only the category test is used.
            Dim intCustomListNumberID As Integer = GetCustomListNumberID("Item Category")
            Dim intCustomFiedlNumberID As Integer = GetCustomFieldNumberID("Parent SKU")

            MyMYOB.BindDB(MYOBDB)
            MyMYSQL.BindDB(MYSQLDB)

            ' Loaded here only on the first run, because later runs reuse the values refreshed at
            ' the end of the previous run.
            If VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand = "U" AndAlso IsNothing(nvcNonSellableItemQty) Then
                nvcNonSellableItemQty = item.getNonSellableItemLocationQuantities
            End If


            lblStatusLabel.Text = "Transferring stock...Loading Stock records from MYOB"
            Application.DoEvents()


            If intCustomListNumberID > 0 Then
                DatabaseItemRecord._ConnectedDatabase = Me.MYSQLDB

                'load MYOB records
                If intCustomFiedlNumberID > 0 Then
                    ' The IDs are spliced into the column names: list 2 and field 3 give
                    ' CustomList2ID > 0 OR CustomField3 <> ''.
                    rstMYOBRecords = item.GetRecords(" WHERE IsInactive = 'N' AND ItemIsSold = 'Y' AND (CustomList" & intCustomListNumberID & "ID > 0 OR CustomField" & intCustomFiedlNumberID & " <> '') ")
                Else
                    rstMYOBRecords = item.GetRecords(" WHERE IsInactive = 'N' AND ItemIsSold = 'Y' AND CustomList" & intCustomListNumberID & "ID > 0 ")
                End If

                ' An empty result or a pending cancel leaves without an explicit Return and also
                ' skips the quantity reload below.
                If rstMYOBRecords.EOF OrElse bolGlobalCancel Then
                    'Ignore
                    Exit Function
                Else
                    CallByName(DatabaseItemRecord, "UpdateStock", CallType.Method, rstMYOBRecords, FormProgressBar, lblStatusLabel, nvcNonSellableItemQty)
                End If

            End If

            ' Reloaded after the update, so the next run in this instance, which skips the load
            ' above, starts from these values.
            If VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand = "U" Then
                nvcNonSellableItemQty = item.getNonSellableItemLocationQuantities
            End If

            Return True

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Fatal, "Unhandled Error")
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Cloud counterpart of the desktop path. It applies the same item filter as an OData query and
    ''' fetches pages of 500 ordered by Number, so $skip moves through a stable order. It never
    ''' loads nvcNonSellableItemQty and passes whatever the field already holds.
    ''' </summary>
    Public Overridable Function RunBrivodexFunction(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean
        Try
            Dim rstMYOBRecords As Object
            Dim item As Tables.CYMELIA_Brivodex.Item

            Dim intCustomListNumberID As Integer = GetCustomListNumberID("Item Category")
            Dim intCustomFiedlNumberID As Integer = GetCustomFieldNumberID("Parent SKU")


            lblStatusLabel.Text = "Transferring stock"
            Application.DoEvents()

            If intCustomListNumberID > 0 Then
                'load MYOB records

                Dim sCriteria As String = ""
                Dim SkipCount As Integer = 0

                Do
                    If intCustomFiedlNumberID > 0 Then
                        sCriteria = "$filter=IsActive eq true and IsSold eq true and (CustomList" & intCustomListNumberID.ToString & " ne null or CustomField" & intCustomFiedlNumberID.ToString & " ne null) "
                    Else
                        sCriteria = "$filter=IsActive eq true and IsSold eq true and CustomList" & intCustomListNumberID.ToString & " ne null "
                    End If
                    sCriteria &= "&$orderby=Number&$skip=" & SkipCount & "&$top=500"

                    item = New Tables.CYMELIA_Brivodex.Item
                    item._ConnectedDatabase = Me.MYOBDB
                    Dim params As New GEItemParams
                    params.ProgramDataPath = modTransfer.VALRALIA_TEMP_PATH
                    params.Criteria = New List(Of String) From {sCriteria}

                    rstMYOBRecords = item.GetGenericItems(params)

                    ' A Nothing result ends paging. Pages already passed on stay applied, and True
                    ' is still returned.
                    If rstMYOBRecords Is Nothing Then
                        'Ignore
                        Exit Do
                    Else
                        ' Maximum is reset from each page's count and also drives the end test
                        ' below.
                        FormProgressBar.Maximum = rstMYOBRecords.count
                        CallByName(DatabaseItemRecord, "UpdateBrivodexStock", CallType.Method, rstMYOBRecords, FormProgressBar, lblStatusLabel, nvcNonSellableItemQty)
                        FormProgressBar.Increment(rstMYOBRecords.items.length)
                        lblStatusLabel.Text = "Transferring stock (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & ")"
                        Application.DoEvents()
                    End If

                    'increase the records to skip by 500
                    If SkipCount + 500 >= FormProgressBar.Maximum Then
                        Exit Do
                    End If

                    SkipCount += 500

                Loop



            End If

            Return True

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Fatal, "Unhandled Error")
            Return False

        End Try

    End Function

#End Region

End Class
