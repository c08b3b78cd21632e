' Translates store custom-field rows into NetSuite item custom-field references, and bulk-deletes
' vendors or customers from a NetSuite account while reporting progress on a form's progress bar
' and status label. AddCustomFields fills the caller's CustomFields array in place from a
' DataTable, keyed by each row's virtuemart_custom_id. The two delete routines each replace the
' module-level NetsuiteDB connection with a fresh one built from VALRALIA_OPTIONS, fetch the
' records, then delete them one by one. Vendor deletion stops at the first failure, while customer
' deletion carries on and shows all errors in a dialog at the end. With Option Strict Off, DataRow
' values (Object) can be compared directly to integer literals, and the string internalId can be
' compared to a number.
Option Strict Off
Option Explicit On

Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.com.netsuite.webservices
Imports System.Data.dataRowExtensions
Imports CookComputing.XmlRpc
Imports Microsoft.Win32.TaskScheduler
Imports System.Data.SqlClient
Imports PrisaVel
Imports SlackMessenger
Imports System.Web
Imports System.Data.Common

Partial Module modTransfer

#Region "Supporting Subs"


    ''' <summary>
    ''' Builds one custom-field reference per store option group and appends each non-empty one to
    ''' CustomFields, which is passed ByRef and may already hold entries. Each group makes a full
    ''' pass over dCustomFields, so row order only sets the order of values within a field. For
    ''' example, rows with ids 3, 3 and 8 produce a bands field with two values and a connectors
    ''' field with one. Returns False on any exception, but fields added before the failure stay in
    ''' CustomFields.
    ''' </summary>
    Function AddCustomFields(ByRef CustomFields() As CustomFieldRef, ByRef dCustomFields As DataTable) As Boolean
        Try
            Dim SerialNumber As New MultiSelectCustomFieldRef()
            SerialNumber.scriptId = "custitem_ralvenix_bands"
            ' Starts as Nothing, so the field is only attached when at least one matching row
            ' exists and the array has been created.
            Dim arrSerial As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 3 Then
                    ' AddToArray grows the array by one slot, creating it on the first call. The
                    ' external id is then written into that new last slot.
                    AddToArray(arrSerial, New ListOrRecordRef())
                    arrSerial(arrSerial.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next

            SerialNumber.value = arrSerial
            ' Groups with no matching rows are skipped rather than sent as empty multi-selects.
            If Not IsNothing(arrSerial) Then AddToArray(CustomFields, SerialNumber)


            Dim NumConnectors As New MultiSelectCustomFieldRef()
            NumConnectors.scriptId = "custitem_ralvenix_connectors"
            Dim arrNumConnectors As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 8 Then
                    AddToArray(arrNumConnectors, New ListOrRecordRef())
                    arrNumConnectors(arrNumConnectors.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next
            NumConnectors.value = arrNumConnectors
            If Not IsNothing(arrNumConnectors) Then AddToArray(CustomFields, NumConnectors)

            ' Ethernet ports is a single-select field, so it holds one ListOrRecordRef rather than
            ' an array.
            Dim Numethernet_ports As New SelectCustomFieldRef()
            Numethernet_ports.scriptId = "custitem_ralvenix_ethernet_ports"
            Dim arrNumethernet_ports As New ListOrRecordRef()

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 9 Then

                    arrNumethernet_ports.internalId = drCustomField("external_id").ToString
                    ' Only the first row with id 9 is used. Any later rows with that id are
                    ' ignored.
                    Exit For

                End If

            Next
            Numethernet_ports.value = arrNumethernet_ports
            ' The string internalId is compared numerically here (allowed by Option Strict Off),
            ' so the field is attached only when a matching row supplied an id above zero.
            If arrNumethernet_ports.internalId > 0 Then AddToArray(CustomFields, Numethernet_ports)

            Dim ethernet_speeds As New MultiSelectCustomFieldRef()
            ethernet_speeds.scriptId = "custitem_ralvenix_ethernet_speed"
            Dim arrethernet_speeds As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 7 Then
                    AddToArray(arrethernet_speeds, New ListOrRecordRef())
                    arrethernet_speeds(arrethernet_speeds.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next

            ethernet_speeds.value = arrethernet_speeds
            If Not IsNothing(arrethernet_speeds) Then AddToArray(CustomFields, ethernet_speeds)

            Dim poe As New MultiSelectCustomFieldRef()
            poe.scriptId = "custitem_ralvenix_poe"
            Dim arrpoe As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 10 Then
                    AddToArray(arrpoe, New ListOrRecordRef())
                    arrpoe(arrpoe.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next
            poe.value = arrpoe
            If Not IsNothing(arrpoe) Then AddToArray(CustomFields, poe)


            Dim output_power As New MultiSelectCustomFieldRef()
            output_power.scriptId = "custitem_ralvenix_output_power"
            Dim arrOutputPower As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 6 Then
                    AddToArray(arrOutputPower, New ListOrRecordRef())
                    arrOutputPower(arrOutputPower.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next
            output_power.value = arrOutputPower
            If Not IsNothing(arrOutputPower) Then AddToArray(CustomFields, output_power)

            Dim powersupply As New MultiSelectCustomFieldRef()
            powersupply.scriptId = "custitem_ralvenix_powersupply"
            Dim arrpowersupply As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 19 Then
                    AddToArray(arrpowersupply, New ListOrRecordRef())
                    arrpowersupply(arrpowersupply.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next
            powersupply.value = arrpowersupply
            If Not IsNothing(arrpowersupply) Then AddToArray(CustomFields, powersupply)

            Dim warranty As New MultiSelectCustomFieldRef()
            warranty.scriptId = "custitem_ralvenix_warranty"
            Dim arrwarranty As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                ' Unlike the other groups, the warranty option id comes from configuration rather
                ' than a fixed literal.
                If drCustomField("virtuemart_custom_id") = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.warranty_field_id Then
                    AddToArray(arrwarranty, New ListOrRecordRef())
                    arrwarranty(arrwarranty.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next

            warranty.value = arrwarranty
            If Not IsNothing(arrwarranty) Then AddToArray(CustomFields, warranty)


            Dim wireless_standards As New MultiSelectCustomFieldRef()
            wireless_standards.scriptId = "custitem_ralvenix_wireless_standards"
            Dim arrwirelessstandards As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 5 Then
                    AddToArray(arrwirelessstandards, New ListOrRecordRef())
                    arrwirelessstandards(arrwirelessstandards.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next
            wireless_standards.value = arrwirelessstandards
            If Not IsNothing(arrwirelessstandards) Then AddToArray(CustomFields, wireless_standards)

            Dim related_products As New MultiSelectCustomFieldRef()
            related_products.scriptId = "custitem_ralvenix_related_items"
            Dim arrRelatedProducts As ListOrRecordRef() = Nothing

            For Each drCustomField As DataRow In dCustomFields.Rows

                If drCustomField("virtuemart_custom_id") = 1 Then
                    AddToArray(arrRelatedProducts, New ListOrRecordRef())
                    arrRelatedProducts(arrRelatedProducts.GetUpperBound(0)).internalId = drCustomField("external_id").ToString
                End If

            Next
            related_products.value = arrRelatedProducts
            If Not IsNothing(arrRelatedProducts) Then AddToArray(CustomFields, related_products)
            Return True

        Catch ex As Exception
            ' Errors surface as a message box rather than propagating, so callers must check the
            ' Boolean result.
            MsgBox("Unhandled error adding Custom Options, " & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes only the vendors created on today's date and returns True when every such deletion
    ''' succeeds. It stops and returns False at the first rejected delete, leaving earlier deletions
    ''' in place. The progress bar tracks all fetched vendors, including the ones that are skipped.
    ''' </summary>
    Function DeleteSuppliers(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean

        Try
            lblStatusLabel.Text = "Deleting Vendors (Connecting to Netsuite)"
            ' Lets the form repaint the status label before the blocking connect call.
            Application.DoEvents()

            ' Replaces the module-level NetsuiteDB, so any other code using that shared connection
            ' sees this new session afterwards.
            NetsuiteDB = New RalleBex.Tables.clsNetSuite

            NetsuiteDB.RegistryKey = "HKEY_CURRENT_USER"
            NetsuiteDB.PROFILE = sProfile

            Dim args As New RalleBex.GENetsuiteParams() With {.Email = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.email,
                .AccountID = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id, .SandboxMode = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.sandbox_mode, .Password = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.password, .ProgramDataPath = VALRALIA_TEMP_PATH}

            NetsuiteDB.NewConnect(args)

            Dim objNetsuiteVendor As New Tables.NetsuiteTables.NetsuiteVendor
            objNetsuiteVendor._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            lblStatusLabel.Text = "Deleting Vendors (Getting Vendors from Netsuite)"
            Application.DoEvents()

            ' The search object has no criteria set before it is passed in.
            Dim Vendors As List(Of Vendor) = objNetsuiteVendor.getVendors(New VendorSearchBasic())


            FormProgressBar.Maximum = Vendors.Count
            FormProgressBar.Visible = True
            FormProgressBar.Value = 0

            ' A single DeletionReason, with reason code internal id 1, is reused for every delete
            ' call in the loop.
            Dim DelReason As New DeletionReason()
            DelReason.deletionReasonCode = New RecordRef()
            DelReason.deletionReasonCode.internalId = 1

            For Each Vendor As Vendor In Vendors

                ' Compares calendar dates only. A vendor created at 09:00 today is deleted, while
                ' one created at 23:59 yesterday is kept.
                If Vendor.dateCreated.Date = Now.Date Then
                    'delete this vendor as it was created today and is not required

                    Dim delRef As New RecordRef() With {.internalId = Vendor.internalId, .type = RecordType.vendor, .typeSpecified = True}

                    DelReason.deletionReasonMemo = "Duplicate"

                    Dim deleteResponse As WriteResponse = NetsuiteDB._NetsuiteConnection.delete(delRef, DelReason)

                    If Not deleteResponse.status.isSuccess Then

                        For Each st As StatusDetail In deleteResponse.status.statusDetail
                            ' One message box is shown for each status detail the delete response
                            ' returns.
                            MsgBox("Can't delete : " & Vendor.companyName.ToString & st.code & " - " & st.message & vbNewLine)
                        Next
                        Return False
                    End If

                End If

                ' The guard keeps Value from passing Maximum, which would make the ProgressBar
                ' throw.
                If FormProgressBar.Value < FormProgressBar.Maximum Then FormProgressBar.Value += 1

                lblStatusLabel.Text = "Deleting Vendors (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & ")"
                Application.DoEvents()

            Next

            Return True

        Catch ex As Exception
            ' After an exception the function reaches End Function without a Return, so it yields
            ' False, the default Boolean value.
            MsgBox("Failure, " & ex.Message)

        End Try

    End Function


    ''' <summary>
    ''' Deletes every customer the search returns, with no date filter. A failed delete does not
    ''' stop the loop: the failure is counted and its status details are added to an error report.
    ''' The report is shown in a modal frmWarnings dialog at the end. Returns True once the loop
    ''' finishes, whatever the number of failures.
    ''' </summary>
    Function DeleteCustomers(ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As Boolean

        Try

            ' Collects error text across all customers for the final dialog.
            Dim sErrors As String = ""
            Dim iSuccess As Integer = 0

            Dim iFailed As Integer = 0

            lblStatusLabel.Text = "Deleting Customers (Connecting to Netsuite)"
            Application.DoEvents()

            ' As with vendors, this overwrites the shared module-level NetsuiteDB connection.
            NetsuiteDB = New RalleBex.Tables.clsNetSuite
            NetsuiteDB.RegistryKey = "HKEY_CURRENT_USER"
            NetsuiteDB.PROFILE = sProfile

            Dim args As New RalleBex.GENetsuiteParams() With {.Email = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.email,
                .AccountID = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id, .SandboxMode = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.sandbox_mode, .Password = VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.password, .ProgramDataPath = VALRALIA_TEMP_PATH}

            NetsuiteDB.NewConnect(args)

            Dim objNetsuiteCustomer As New Tables.NetsuiteTables.NetsuiteCustomer
            objNetsuiteCustomer._NetSuiteConnection = NetsuiteDB._NetsuiteConnection


            lblStatusLabel.Text = "Deleting Customers (Getting Customers from Netsuite)"
            Application.DoEvents()
            ' The True flag is passed straight through to getCustomers, and the full result list
            ' is loaded before any delete begins.
            Dim Customers As List(Of Customer) = objNetsuiteCustomer.getCustomers(New CustomerSearchBasic, True)

            FormProgressBar.Maximum = Customers.Count
            FormProgressBar.Visible = True
            FormProgressBar.Value = 0

            Dim DelReason As New DeletionReason()
            DelReason.deletionReasonCode = New RecordRef()
            ' The deletion reason object is built once and reused for each customer, as in
            ' DeleteSuppliers.
            DelReason.deletionReasonCode.internalId = 1

            For Each Customer As Customer In Customers

                Dim delRef As New RecordRef() With {.internalId = Customer.internalId, .type = RecordType.customer, .typeSpecified = True}
                DelReason.deletionReasonMemo = "Remove All Customers"

                Dim deleteResponse As WriteResponse = NetsuiteDB._NetsuiteConnection.delete(delRef, DelReason)

                If Not deleteResponse.status.isSuccess Then

                    For Each st As StatusDetail In deleteResponse.status.statusDetail

                        ' Building the message can throw, for example when a customer has neither
                        ' a company name nor first and last names. The Catch drops that status
                        ' detail so the loop can move on to the next customer.
                        Try
                            ' Company customers are reported by company name, and individuals by
                            ' first and last name.
                            If Not IsNothing(Customer.companyName) Then
                                sErrors = sErrors & "Error deleting customer" & Customer.companyName.ToString() & "(" & Customer.internalId.ToString & "): " & st.code & " - " & st.message & vbNewLine
                            Else
                                sErrors = sErrors & "Error deleting customer " & Customer.firstName.ToString() & " " & Customer.lastName.ToString() & "(" & Customer.internalId.ToString & "): " & st.code & " - " & st.message & vbNewLine

                            End If
                        Catch ex As Exception

                        End Try

                    Next
                    ' Counted once per customer, not once per status detail.
                    iFailed += 1
                Else
                    iSuccess += 1

                End If

                If FormProgressBar.Value < FormProgressBar.Maximum Then FormProgressBar.Value += 1

                ' The label shows the running tallies. For example, after 5 of 10 customers with
                ' one rejected delete, it reads 5/10, Succeeded: 4, Failed: 1.
                lblStatusLabel.Text = "Deleting Customers (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & iSuccess & ", Failed: " & iFailed
                Application.DoEvents()

            Next


            ' The dialog opens even when sErrors is empty, and ShowDialog blocks until the user
            ' closes it.
            Dim ClsWarn As New frmWarnings
            ClsWarn.ShowEmail = False
            ClsWarn.StringOnlyOutputErrors = sErrors


            ClsWarn.ShowDialog()
            Return True

        Catch ex As Exception
            ' As in DeleteSuppliers, an exception leads to an implicit False return after the
            ' message box.
            MsgBox("Failure, " & ex.Message)

        End Try

    End Function

#End Region


End Module
