' Adds store items to MYOB when MYOB has no item with the same number, and leaves the per-item
' work to subclasses. RunFunction loads active, sold MYOB items that have a category (or a parent
' SKU) into an upper-cased list. It then reads the store rows through DatabaseItemRecord,
' optionally opens one FTP connection, and passes each store row missing from that list to AddItem
' together with the shared FTP control. DatabaseItemRecord must be assigned before RunFunction
' runs, because RunFunction reads it directly. GetItemList separately turns a table into
' name:timestamp entries and runs them through the overridable GetExtraItems hook.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports ADODB
Imports IxraVel
Imports RalleBex
Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA_19

Public MustInherit Class clsTransferItemsIn
    Inherits clsUSTransfer
    ''' <summary>
    ''' Store-side table whose _NAME_FIELD is matched against MYOB item numbers; RunFunction points
    ''' its _ConnectedDatabase at MYSQLDB before reading rows from it.
    ''' </summary>
    Public DatabaseItemRecord As GenericTable
    ''' <summary>
    ''' Reset to False at the start of each RunFunction call; it is left for subclasses to set
    ''' during AddItem.
    ''' </summary>
    Protected bolNeedsSecondRun As Boolean = False
    ''' <summary>
    ''' One FTP session shared by the whole run and handed to every AddItem call, so images go over
    ''' the same connection.
    ''' </summary>
    Protected WithEvents MyFTPControl As clsFTP = New clsFTP()

    '======================================================================
    '================== Abstract Methods ==================================
    '======================================================================
    Protected MustOverride Function RemoveOrphans() As Boolean
    ''' <summary>
    ''' Called once per store row that has no MYOB match; RunFunction passes Nothing for the
    ''' database and leaves intRunNumber at 1, and a True result counts as added, False as failed.
    ''' </summary>
    Protected MustOverride Function AddItem(ByVal drItemRow As DataRow,
                                            ByRef MySQLDB As clsDatabase,
                                            ByRef MyFTPControl As clsFTP,
                                            Optional ByVal intRunNumber As Integer = 1) As Boolean


    Public MustOverride Function TransferImage(ByVal rstRecordset As Recordset,
                                               ByVal ProductSku As String,
                                               ByRef ftpcontrol As clsFTP,
                                               Optional ByVal CreateThumbnail As Boolean = True) As Boolean

    Public MustOverride Function UploadImage(ByVal clItem As GEItem,
                                             ByRef ftpcontrol As clsFTP,
                                             Optional ByVal CreateThumbnail As Boolean = True) As Boolean
    '======================================================================

    Public Sub New()
        Me._Description = "Items"
    End Sub

    ''' <summary>
    ''' Returns Success once the items are sent, and Nothing on cancel, on a missing category list or
    ''' on any error, so callers cannot use the result to tell these apart.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
        Try
            Dim skippedlist As String = ""
            lblStatusLabel.Text = "Transferring to MYOB"
            Application.DoEvents()
            Dim skipped As Integer = 0
            Dim added As Integer = 0
            Dim failed As Integer = 0

            Dim DatabaseDataTable As DataTable

            Dim rst As Recordset
            Dim MyMYOBConnection As New clsMYOBConnection()
            Dim MyMYSQLConnection As New clsMYSQLNetConnection()

            Dim myitem As New CYMELIA_19.Item

            MyMYOBConnection.BindDB(MYOBDB)
            MyMYSQLConnection.BindDB(MYSQLDB)

            ' Hours only, so any fractional part of the UTC offset is dropped.
            Dim iTimeZoneOffset As Integer = TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now).Hours

            Dim strSuccessfulItems As String = ""
            Dim ExtraFilter As String = ""

            lblStatusLabel.Text = "Transferring Items (Loading Item list from MYOB...please wait)"
            Application.DoEvents()

            MYOBDB.GetRecordset("SELECT * FROM MYOB.Items", "") 'For speed at the end

            ' A result of 0 means no custom list is chosen; for the category list that stops the
            ' run below.
            Dim intCategoryListFieldNumber As Integer = GetCustomListNumberID("Item Category")
            Dim intManufacturerListFieldNumber As Integer = GetCustomListNumberID("Item Manufacturer")
            Dim intParentFieldNumber As Integer = GetCustomFieldNumberID("Parent SKU")

            If intCategoryListFieldNumber = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unable to transfer items.  You haven't selected a custom list in MYOB for the categories", "")
                Exit Function
            End If

            Dim FilteredItem As String = ""

            bolNeedsSecondRun = False

            DatabaseItemRecord._ConnectedDatabase = MYSQLDB

            If intParentFieldNumber > 0 Then
                ' Example: with category list 2 and parent field 3 this gives " WHERE IsInactive =
                ' 'N' AND ItemIsSold = 'Y' AND (CustomList2ID > 0 OR CustomField3 <> '') ", so
                ' items with only a parent SKU are also read.
                ExtraFilter = " WHERE IsInactive = 'N' AND ItemIsSold = 'Y' AND (CustomList" & intCategoryListFieldNumber.ToString & "ID > 0 OR CustomField" & intParentFieldNumber.ToString & " <> '') "
                ' Sorting by the parent field first groups child items under the same parent
                ' value; without a parent field no ORDER BY is passed.
                FilteredItem = "ORDER BY CustomField" & intParentFieldNumber.ToString & ", " & myitem._INDEX_FIELD & " "
            Else
                ExtraFilter = " WHERE IsInactive = 'N' AND ItemIsSold = 'Y' AND (CustomList" & intCategoryListFieldNumber.ToString & "ID > 0) "
            End If

            rst = myitem.GetRecords(ExtraFilter, FilteredItem, True)

            ' With no matching MYOB items the function ends here before any store row is read, and
            ' it returns the enum's default value.
            If rst.EOF Then
                Exit Function
            End If

            If bolGlobalCancel Then
                Return Nothing
            End If

            DatabaseDataTable = Me.DatabaseItemRecord.GetDataRecords("", "", True)

            If bolGlobalCancel Then
                Return Nothing
            End If

            Dim arrItems As New ArrayList
            ' The empty entry at index 0 means a real match always has IndexOf > 0; a store row
            ' with an empty name matches only this entry, so it counts as absent.
            arrItems.Insert(0, "")

            'Parse MYOB Data (So we can simulate it later)
            While Not rst.EOF
                arrItems.Add(UCase(rst.Fields("ItemNumber").Value.ToString))
                rst.MoveNext()
                Application.DoEvents()
            End While

            FormProgressBar.Value = 0
            ' The bar tracks store rows, not MYOB records, because the loop below walks the store
            ' table.
            FormProgressBar.Maximum = DatabaseDataTable.Rows.Count

            lblStatusLabel.Text = "Transferring Items to MYOB " & FormProgressBar.Value & " of " & FormProgressBar.Maximum


            If bolGlobalCancel Then
                Return Nothing
            End If

            ' FTP is opened only when the profile's transfer_pics registry flag is set and there
            ' is at least one store row; otherwise MyFTPControl goes to AddItem unconnected.
            If CBool(clCommon.GetReg(sProfile & "General", "transfer_pics", False)) Then
                If DatabaseDataTable.Rows.Count > 0 Then
                    Try
                        With MyFTPControl
                            .hostname = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_host
                            .username = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_username
                            .password = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_password
                            .port = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_port
                            .Passive = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.use_passive
                            .Connect()
                            If Not .IsConnected Then
                                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.Fatal, "Unable to connect to FTP server: " & .LastErrorText, "")
                                ' A failed connection ends the whole run before any item is added.
                                Return Nothing
                            End If
                        End With
                    Catch ex As Exception
                        'ftp server doesn't even exist
                        _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.Fatal, "Unable to connect to FTP server", "")
                        Return Nothing
                    End Try
                End If
            End If
            For Each DatabaseItemRow As DataRow In DatabaseDataTable.Rows

                If bolGlobalCancel Then
                    Return Nothing
                End If

                ' The store name and the MYOB item numbers are both upper-cased, so the lookup
                ' ignores case. Any row that matches is left
                ' untouched.
                If arrItems.IndexOf(UCase(DatabaseItemRow.Item(DatabaseItemRecord._NAME_FIELD).ToString)) > 0 Then
                Else
                    ' Each attempted name is trimmed and wrapped in pipes, so two items A and B
                    ' build "|A||B|".
                    skippedlist = skippedlist & "|" & DatabaseItemRow.Item(DatabaseItemRecord._NAME_FIELD).ToString.Trim & "|"

                    ' AddItem gets the shared FTP control, and any images it sends reuse the
                    ' connection opened above.
                    If AddItem(DatabaseItemRow, Nothing, MyFTPControl) Then
                        added += 1
                    Else
                        failed += 1
                    End If
                End If

                Try
                    ' Errors from updating the progress UI are swallowed so they cannot end the
                    ' transfer midway.
                    FormProgressBar.Increment(1)
                    lblStatusLabel.Text = "Transferring Items to MYOB " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & added & ", Skipped: " & skipped & ", Failed: " & failed & ")"
                    Application.DoEvents()
                Catch : End Try
                If Not rst.EOF Then
                    rst.MoveNext()
                End If
            Next

            strSuccessfulItems = clCommon.Chop(strSuccessfulItems)
            If strSuccessfulItems <> "" Then
                If bolGlobalCancel Then
                    Return Nothing
                End If
                CallByName(DatabaseItemRecord, "ActivateProducts", CallType.Method, strSuccessfulItems)
            End If

            ' Disconnecting here as well as in Finally is harmless, because both checks test
            ' IsConnected first.
            If MyFTPControl.IsConnected() Then
                MyFTPControl.Disconnect()
            End If
            Return TransferStatus.Success

        Catch ex As Exception
            ' After logging, the function returns the enum's default value, the same as a cancel.
            _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
        Finally
            ' Finally also runs after each Return inside the Try, so every exit path releases the
            ' FTP connection.
            If MyFTPControl.IsConnected() Then
                MyFTPControl.Disconnect()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Builds entries of the form "name:unixtime" from each row, with an empty placeholder at index
    ''' 0, and returns Nothing on cancel or on an unexpected error.
    ''' </summary>
    Protected Function GetItemList(ByVal dtaDataTable As DataTable) As ArrayList

        Try
            Dim item_mdate As String
            Dim arrItems As New ArrayList
            arrItems.Insert(0, "")
            For Each row As DataRow In dtaDataTable.Rows
                item_mdate = ""
                If bolGlobalCancel Then
                    GetItemList = Nothing
                    Exit Function
                End If

                Try
                    ' The date is tried in this order: full_mdate when it parses as a date, then
                    ' the raw mdate value, then modified_on converted to Unix time, and finally
                    ' "0".
                    If IsDate(row("full_mdate").ToString) Then
                        item_mdate = clCommon.ToUnixTime(DateTime.Parse(row("full_mdate").ToString))
                    Else
                        Try
                            item_mdate = row("mdate").ToString
                        Catch ex As Exception
                            Try
                                item_mdate = clCommon.ToUnixTime(DateTime.Parse(row("modified_on").ToString))
                            Catch ex2 As Exception
                                item_mdate = "0"
                            End Try
                        End Try
                    End If
                Catch
                    ' Reading a column that the table lacks throws, so a table without full_mdate
                    ' falls through to the mdate and modified_on fallbacks here.
                    Try
                        item_mdate = row("mdate").ToString
                    Catch
                        Try
                            item_mdate = clCommon.ToUnixTime(DateTime.Parse(row("modified_on").ToString))
                        Catch
                            item_mdate = "0"
                        End Try
                    End Try
                End Try

                ' Val keeps only the leading number, so a non-numeric mdate such as "abc" is
                ' written as "Widget:0".
                arrItems.Add(row.Item(DatabaseItemRecord._NAME_FIELD).ToString & ":" & Val(item_mdate).ToString)
                Application.DoEvents()
            Next
            ' Subclasses can override GetExtraItems to append entries; the base version returns
            ' the list unchanged.
            Return GetExtraItems(arrItems)
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Severe, "Unhandled Error", "")
            Return Nothing
        End Try

    End Function


    Protected Overridable Function GetExtraItems(ByVal varItemList As ArrayList) As ArrayList
        Return varItemList
    End Function


End Class
