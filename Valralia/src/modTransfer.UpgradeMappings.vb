' Gathers transfer helpers and the key-mapping tables used for settings upgrades. The helper
' functions share no state with each other. One resolves a custom list name to a slot number by
' way of the sCustomLists string and the current accounting options. Others normalise DBNull
' values, build lowercase URL slugs and choose a customer's email address. The Upgrades classes
' derive from RalleBex's GenericUpgrades and add only dictionaries, grouped by area, that map a
' section-qualified source key to a target setting name. MYOBHUxleyUpgrades inherits every MYOB19
' group and swaps in its own connection group.
Partial Module modTransfer

    ''' <summary>
    ''' Returns 1, 2 or 3 when the id of the first sCustomLists entry containing the name equals
    ''' custom_list_1, custom_list_2 or custom_list_3. It returns 0 when nothing matches, when the
    ''' id matches no slot, or when anything throws.
    ''' </summary>
    Public Function GetCustomListNumberID(strCustomListName As String) As Integer
        Try
            ' Entries are comma-separated, and each has its numeric id before a "|". For example,
            ' with "4|Colour,7|Size" and " size ", the second entry matches, iListID becomes 7,
            ' and the result is 2 if custom_list_2 is 7.
            Dim aCustomLists() As String = Split(sCustomLists, ",")
            Dim sl As String
            Dim iListID As Integer
            For Each sl In aCustomLists
                ' This is a case-insensitive containment test on the whole entry, not an equality
                ' test, so "Size" also matches "7|Shoe Size" and the earliest such entry wins. The
                ' search name is trimmed, but the entry is not. An empty name matches the first
                ' non-empty entry, because InStr returns the start position for an empty search
                ' string.
                If InStr(sl.ToUpper, strCustomListName.ToUpper.Trim, CompareMethod.Text) <> 0 Then
                    ' The text before "|" is converted implicitly to Integer; a non-numeric id
                    ' throws, and the Catch turns that into 0.
                    iListID = sl.Split("|")(0)
                    Exit For
                End If
            Next
            ' If no entry matched, iListID keeps its default of 0, and this guard sends it
            ' straight to the 0 return.
            If iListID > 0 Then
                If VALRALIA_OPTIONS.Accounting.Current.Items.custom_list_1 = iListID Then
                    Return 1
                ElseIf VALRALIA_OPTIONS.Accounting.Current.Items.custom_list_2 = iListID Then
                    Return 2
                ElseIf VALRALIA_OPTIONS.Accounting.Current.Items.custom_list_3 = iListID Then
                    Return 3
                End If
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the value unchanged unless its runtime type is DBNull, in which case it returns an
    ''' empty String. Callers therefore receive either the original type or a String.
    ''' </summary>
    Function getDBValue(oValue As Object) As Object
        If oValue.GetType().Name.ToUpper <> "DBNULL" Then
            Return oValue
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Builds a lowercase slug. Spaces, slashes, "=", "+" and "." become "-", "," becomes "_",
    ''' "&amp;" becomes "and", and the remaining listed symbols are removed. Runs of dashes are not
    ''' collapsed, so "a - b" gives "a---b".
    ''' </summary>
    Public Function CleanURL(sDirtyURL As String) As String
        Try

            ' No replacement text contains any key, so the result does not depend on the order in
            ' which the pairs are applied.
            Dim dReplaceStrs As New Dictionary(Of String, String) From {
                {" ", "-"},
            {"&", "and"},
            {",", "_"},
            {"/", "-"},
            {"\", "-"},
            {"(", ""},
            {")", ""},
            {"=", "-"},
            {"+", "-"},
            {"%", ""},
            {"!", ""},
            {"$", ""},
            {"?", ""},
            {":", ""},
            {";", ""},
            {"@", ""},
            {"#", ""},
            {".", "-"}
        }
            ' Example: "Tom & Jerry (2).jpg" becomes "Tom-and-Jerry-2-jpg" after the replacements
            ' and is returned as "tom-and-jerry-2-jpg".
            For Each dReplace As KeyValuePair(Of String, String) In dReplaceStrs
                sDirtyURL = sDirtyURL.Replace(dReplace.Key, dReplace.Value)
            Next
            Return sDirtyURL.ToLower
        Catch ex As Exception
            Return sDirtyURL.ToLower
        End Try

    End Function



    Public Function getCustomerEmail(clCustomer As RalleBex.Tables.GenericEntites.GECustomerEntity) As String
        Try
            Dim sEmail As String = ""
            ' This writes back to the caller's entity, so after the call a Nothing email on that
            ' object has become "".
            If IsNothing(clCustomer.customer_email) Then
                clCustomer.customer_email = ""
            End If
            If IsNothing(clCustomer.billing_email) Then
                clCustomer.billing_email = ""
            End If
            If clCustomer.billing_email.Trim.Length > 0 Then
                sEmail = clCustomer.billing_email.Trim
            End If
            ' This is checked after billing_email, so a non-blank customer_email overwrites the
            ' billing choice.
            If clCustomer.customer_email.Trim.Length > 0 Then
                sEmail = clCustomer.customer_email.Trim
            End If
            Return sEmail.ToLower
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Class SalesPerson
        Public LastName As String
        Public FirstName As String
    End Class

    ''' <summary>
    ''' Plain holder for payment-terms values. The two date fields are kept as String rather than
    ''' parsed dates.
    ''' </summary>
    Public Class MYOBTerms
        Public TermsID As Integer

        Public LatePaymentChargePercent As Double
        Public EarlyPaymentDiscountPercent As Double
        Public TermsOfPaymentID As String
        Public DiscountDays As Integer
        Public BalanceDueDays As Integer

        Public ImportPaymentIsDue As Integer
        Public DiscountDate As String
        Public BalanceDueDate As String


    End Class
    ''' <summary>
    ''' Each property getter builds a new dictionary on every call, so a caller can change the
    ''' returned map without affecting later calls. Keys must stay unique within one initializer,
    ''' because a duplicate makes Add throw and the getter fails.
    ''' </summary>
    Public Class GeneralUpgrades
        Inherits RalleBex.RegistryUpgrades.GenericUpgrades

        ''' <summary>
        ''' Moves LOG section keys to new names. Slack and file settings gain a Slack\ or File\
        ''' prefix, and the other entries become bare names.
        ''' </summary>
        Public ReadOnly Property LoggingUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
                    {"LOG\enable_logging", "log_to_file"},
                    {"LOG\log_to_db", "log_to_db"},
                    {"LOG\log_to_slack", "log_to_slack"},
                    {"LOG\slack_bot_app_password", "Slack\bot_app_password"},
                    {"LOG\slack_bot_password", "Slack\bot_password"},
                    {"LOG\slack_webhook_url", "Slack\webhook_url"},
                    {"LOG\slack_recipients", "Slack\recipients"},
                    {"LOG\replace_log", "File\replace_log"},
                    {"LOG\append_timestamp", "File\append_timestamp"},
                    {"LOG\abort_sync_status", "abort_sync_status"},
                    {"LOG\log_path", "File\log_path"}
                }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property TransferUpgrades() As Dictionary(Of String, String)
            Get
                ' Every General\ key maps to the same name with the section prefix dropped.
                Dim dUpgrades As New Dictionary(Of String, String) From {
                {"General\enable_customers", "enable_customers"},
                {"General\enable_departments", "enable_departments"},
                {"General\enable_items", "enable_items"},
                {"General\enable_manufacturers", "enable_manufacturers"},
                {"General\enable_pricing", "enable_pricing"},
                {"General\enable_pricing_levels", "enable_pricing_levels"},
                {"General\enable_sales", "enable_sales"},
                {"General\enable_stock", "enable_stock"},
                {"General\enable_tax", "enable_tax"},
                {"General\vendor_country", "vendor_country"},
                {"General\currency_code", "currency_code"},
                {"General\export_gst_code", "export_gst_code"},
                {"General\temp_path", "temp_path"},
                {"General\multiuser_warning", "multiuser_warning"},
                {"General\continuous_delay", "continuous_delay"},
                {"General\check_version", "check_version"},
                {"General\company_attn_line", "company_attn_line"},
                {"General\country_on_invoice", "country_on_invoice"},
                {"General\adjust_timezone", "adjust_timezone"}
            }
                Return dUpgrades
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Groups MYOB settings by area. Targets are mostly the source name without its section prefix.
    ''' A few entries come from the Cart\ or General\ sections or are renamed, such as
    ''' customer_due_date to customer_due_days and item_update_name to update_names.
    ''' </summary>
    Public Class MYOB19Upgrades
        Inherits RalleBex.RegistryUpgrades.GenericUpgrades

        ''' <summary>
        ''' Overridable so a subclass can supply a different connection mapping while keeping the
        ''' other groups.
        ''' </summary>
        Public Overridable ReadOnly Property ConnectionUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
            {"MYOB\MYOFile", "data_file"},
            {"MYOB\MYODriver", "driver"},
            {"MYOB\EXEName", "exe_file"},
            {"MYOB\MYOPassword", "password"},
            {"MYOB\MYOUsername", "username"},
            {"Cart\customer_po_no", "customer_po_no"}
        }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property GeneralUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
                    {"MYOB\id_header", "id_header"}
                }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property CustomerUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
            {"MYOB\card_contact", "card_contact"},
            {"MYOB\cust_custom_list", "cust_custom_list"},
            {"MYOB\cust_custom_list_value", "cust_custom_list_value"},
            {"MYOB\cust_custom_text", "cust_custom_text"},
            {"MYOB\cust_custom_text_value", "cust_custom_text_value"},
            {"MYOB\cust_freight_taxcode", "cust_freight_taxcode"},
            {"MYOB\cust_taxcode", "cust_taxcode"},
            {"MYOB\customer_due_date", "customer_due_days"},
            {"MYOB\customer_invoice_delivery", "customer_invoice_delivery"},
            {"MYOB\customer_payment_terms", "customer_payment_terms"},
            {"MYOB\identifiers", "identifiers"},
            {"MYOB\match_email", "match_email"},
            {"MYOB\update_email", "update_email"}
        }
                Return dUpgrades
            End Get
        End Property
        Public ReadOnly Property ItemUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
                      {"MYOB\custom_field_1", "custom_field_1"},
                      {"MYOB\custom_field_2", "custom_field_2"},
                      {"MYOB\custom_field_3", "custom_field_3"},
                      {"MYOB\custom_list_1", "custom_list_1"},
                      {"MYOB\custom_list_2", "custom_list_2"},
                      {"MYOB\custom_list_3", "custom_list_3"},
                      {"MYOB\default_price_level", "default_price_level"},
                      {"MYOB\qty_stock_on_hand", "qty_stock_on_hand"},
                      {"General\item_update_name", "update_names"},
                      {"General\item_update_desc", "update_descriptions"}
                  }
                Return dUpgrades
            End Get
        End Property


        Public ReadOnly Property SalesUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
                  {"MYOB\cash_customer", "cash_customer"},
                  {"MYOB\cash_customer_id", "cash_customer_id"},
                  {"MYOB\category_text", "category_text"},
                  {"MYOB\coupon_item", "coupon_item"},
                  {"MYOB\default_location", "default_location"},
                  {"MYOB\freight_as_item", "freight_as_item"},
                  {"MYOB\freight_item", "freight_item"},
                  {"MYOB\import_payments", "import_payments"},
                  {"MYOB\income_account", "income_account"},
                  {"MYOB\invoice_discount", "invoice_discount"},
                  {"MYOB\invoice_discount_date", "invoice_discount_date"},
                  {"MYOB\invoice_due_date", "invoice_due_date"},
                  {"MYOB\invoice_gst_inclusive", "invoice_gst_inclusive"},
                  {"MYOB\invoice_invoice_delivery", "invoice_invoice_delivery"},
                  {"MYOB\invoice_late_charge", "invoice_late_charge"},
                  {"MYOB\invoice_numbers", "invoice_numbers"},
                  {"MYOB\invoice_payment_terms", "invoice_payment_terms"},
                  {"MYOB\job_id", "job_id"},
                  {"MYOB\payment_methods", "payment_methods"},
                  {"MYOB\reorder_invoice_lines", "reorder_invoice_lines"},
                  {"MYOB\sale_status", "sale_status"},
                  {"MYOB\salesperson", "salesperson"},
                  {"MYOB\ship_via", "ship_via"}
              }
                Return dUpgrades
            End Get
        End Property


    End Class


    ''' <summary>
    ''' Replaces only the connection group. The data file comes from brivodex_data_file, data_location
    ''' is added, and driver and exe_file are not carried over. The general, customer, item and
    ''' sales groups are inherited unchanged.
    ''' </summary>
    Public Class MYOBHUxleyUpgrades
        Inherits MYOB19Upgrades


        ''' <summary>
        ''' Because this overrides the base property, code holding the instance as MYOB19Upgrades
        ''' also gets this mapping.
        ''' </summary>
        Public Overrides ReadOnly Property ConnectionUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
            {"MYOB\brivodex_data_file", "data_file"},
            {"MYOB\myob_data_location", "data_location"},
            {"MYOB\MYOPassword", "password"},
            {"MYOB\MYOUsername", "username"},
            {"Cart\customer_po_no", "customer_po_no"}
        }
                Return dUpgrades
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Maps NETSUITE section keys, mostly by dropping the ns_ prefix, and many targets gain an _id
    ''' suffix. ns_department and ns_class keep their prefix, and specs_path comes from the General\
    ''' section.
    ''' </summary>
    Public Class NetsuiteUpgrades
        Inherits RalleBex.RegistryUpgrades.GenericUpgrades


        Public Overridable ReadOnly Property ConnectionUpgrades() As Dictionary(Of String, String)
            Get
                ' ConnectionUpgrades is Overridable, like the MYOB19 version, so a subclass can
                ' replace only the connection group.
                Dim dUpgrades As New Dictionary(Of String, String) From {
            {"NETSUITE\ns_accountid", "account_id"},
            {"NETSUITE\ns_applicationid", "application_id"},
            {"NETSUITE\ns_auth_type", "auth_type"},
            {"NETSUITE\ns_email", "email"},
            {"NETSUITE\ns_password", "password"},
            {"NETSUITE\ns_auth_consumer_key", "auth_consumer_key"},
            {"NETSUITE\ns_auth_consumer_secret", "auth_consumer_secret"},
            {"NETSUITE\ns_auth_token_id", "auth_token_id"},
            {"NETSUITE\ns_auth_token_secret", "auth_token_secret"}
        }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property GeneralUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
            {"NETSUITE\ns_id_header", "id_header"},
            {"NETSUITE\ns_department", "ns_department"},
            {"NETSUITE\ns_class", "ns_class"}
        }
                Return dUpgrades
            End Get
        End Property


        Public ReadOnly Property CustomerUpgrades() As Dictionary(Of String, String)
            Get
                ' Several targets differ from their source names: ns_cust_inv_delivery becomes
                ' communication, and ns_cust_on_account_terms becomes on_account_terms_id.
                Dim dUpgrades As New Dictionary(Of String, String) From {
            {"NETSUITE\ns_cust_create_contact", "create_contact"},
            {"NETSUITE\ns_cust_on_account_terms", "on_account_terms_id"},
            {"NETSUITE\ns_cust_inv_delivery", "communication"},
          {"NETSUITE\ns_cust_customer_saved_search", "customer_saved_search_id"},
         {"NETSUITE\ns_cust_tax_code", "tax_code_id"}
        }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property DepartmentUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
     {"NETSUITE\ns_wc_customrecord_id", "dept_custom_record_id"}
        }
                Return dUpgrades
            End Get
        End Property


        Public ReadOnly Property ItemUpgrades() As Dictionary(Of String, String)
            Get
                ' The targets here are not simply the source minus ns_item_. For example,
                ' ns_item_eta becomes stock_eta, and ns_website_description becomes
                ' website_description_field_id.
                Dim dUpgrades As New Dictionary(Of String, String) From {
                    {"NETSUITE\ns_item_item_saved_search", "item_saved_search_id"},
               {"NETSUITE\ns_item_inventory_saved_search", "inventory_saved_search_id"},
               {"NETSUITE\ns_item_kit_saved_search", "kit_saved_search_id"},
               {"NETSUITE\ns_item_serial_search_id", "serial_search_id"},
               {"NETSUITE\ns_transfer_receipt", "transfer_receipt"},
               {"NETSUITE\ns_item_noserial_inventory_transfer_search_id", "noserial_inventory_transfer_search_id"},
               {"NETSUITE\ns_item_eta", "stock_eta"},
               {"NETSUITE\ns_item_special_qty_schedule", "special_qty_schedule"},
           {"NETSUITE\ns_website_description", "website_description_field_id"},
                 {"NETSUITE\ns_warranty_threshold", "warranty_threshold"},
                  {"NETSUITE\ns_warranty_rounding", "warranty_rounding"},
                 {"NETSUITE\ns_item_serial_location_search_id", "serial_location_search_id"},
                  {"NETSUITE\ns_receipt_saved_search", "receipt_saved_search"},
                  {"NETSUITE\ns_item_inventory_transfer_search_id", "inventory_transfer_search_id"},
                  {"NETSUITE\ns_item_addon_saved_search", "addon_saved_search_id"},
                  {"General\specs_path", "specs_path"}
             }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property ManufacturerUpgrades() As Dictionary(Of String, String)
            Get
                Dim dUpgrades As New Dictionary(Of String, String) From {
     {"NETSUITE\ns_mf_customrecord_id", "mf_custom_record_id"}
        }
                Return dUpgrades
            End Get
        End Property


        Public ReadOnly Property SalesUpgrades() As Dictionary(Of String, String)
            Get
                ' ns_salesorder_to_invoice_saved_search maps to shipped_orders_saved_search_id,
                ' and ns_inv_payments maps to import_payments, the same target name MYOB19's
                ' SalesUpgrades uses.
                Dim dUpgrades As New Dictionary(Of String, String) From {
                   {"NETSUITE\ns_inv_inv_delivery", "inv_delivery"},
               {"NETSUITE\ns_inv_payment_terms", "payment_terms"},
              {"NETSUITE\ns_salesorder_incoming_saved_search", "incoming_saved_search_id"},
                {"NETSUITE\ns_salesorder_outgoing_saved_search", "outgoing_saved_search_id"},
                        {"NETSUITE\ns_inv_item_freight_saved_search", "freight_saved_search_id"},
               {"NETSUITE\ns_inv_item_coupon_saved_search", "coupon_saved_search_id"},
               {"NETSUITE\ns_inv_salestype", "salestype"},
               {"NETSUITE\ns_inv_payments", "import_payments"},
               {"NETSUITE\ns_inv_salesperson", "salesperson"},
               {"NETSUITE\ns_inv_shipvia", "shipvia"},
               {"NETSUITE\ns_transfer_dispatch", "transfer_dispatch"},
               {"NETSUITE\ns_invoices_to_email_saved_search", "invoices_to_email_saved_search_id"},
                 {"NETSUITE\ns_credits_to_email_saved_search", "credits_to_email_saved_search_id"},
                {"NETSUITE\ns_salesorder_to_invoice_saved_search", "shipped_orders_saved_search_id"},
                {"NETSUITE\ns_inv_freight_item", "freight_item_id"},
                  {"NETSUITE\ns_transfer_payments", "transfer_payments"},
                  {"NETSUITE\ns_invoices_paid_invoices", "paid_invoice_search_id"},
                  {"NETSUITE\ns_dispatch_saved_search", "dispatch_saved_search_id"}
             }
                Return dUpgrades
            End Get
        End Property

        Public ReadOnly Property DashboardUpgrades() As Dictionary(Of String, String)
            Get
                ' Both targets are plural, dashboard_transaction_search_ids and
                ' dashboard_item_search_ids.
                Dim dUpgrades As New Dictionary(Of String, String) From {
                  {"NETSUITE\ns_dashboard_transaction", "dashboard_transaction_search_ids"},
                  {"NETSUITE\ns_dashboard_item", "dashboard_item_search_ids"}
             }
                Return dUpgrades
            End Get
        End Property


    End Class


End Module
