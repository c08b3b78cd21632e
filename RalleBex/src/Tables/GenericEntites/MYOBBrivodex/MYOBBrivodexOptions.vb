' Provides a Windows Forms options dialog for MYOB AccountRight settings, split into six sliding
' panels whose combo boxes are filled from "index|text|value" entries joined by commas. On load it
' registers the fixed lists, fills the company file list from a local or online source, then
' connects with the stored credentials to build lists from live data before restoring the saved
' control values. OK saves those values and closes, while Cancel closes without saving. The shared
' clMYOBDB connection is created in LoadFormFields and used afterwards by LoadDynamicFields and
' SetupItemDimensions. The isLoaded and isDisplayed flags decide when company files reload and
' when load errors are shown.
Imports MYOB.AccountRight.SDK.Contracts.Version2

Namespace Tables.GenericEntites.MYOBBrivodex
Public Class MYOBBrivodexOptions

#Region "Option Form Controls"
    ''' <summary>
    ''' Passed to both SetupPanels and SlidePanels; it matches the six panel labels handled below
    ''' (Sales, Items, Customers, Departments, General, Connection).
    ''' </summary>
    Public Const OPTIONS_TOTAL_PANELS As Integer = 6
    ''' <summary>
    ''' frmOptions_Load sets CancelButton, OKButton and FirstPanel again before SetupPanels receives
    ''' this object.
    ''' </summary>
    Private FormObjects As New OptionsFormObjects With {.CancelButton = btnCancel, .OKButton = btnOK, .FullForm = Me, .FirstPanel = grpPanel1}

    ''' <summary>
    ''' Reads and writes a module-level field, so every form using modOptionFormMethods shares one
    ''' value. Here it builds clsApplicationOptions and decrypts the stored passwords.
    ''' </summary>
    Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Get
            Return modOptionFormMethods._REGKEY_OPTIONS
        End Get
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            modOptionFormMethods._REGKEY_OPTIONS = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by a field in modRalleBex, so a value set through any form is seen by all of them.
    ''' </summary>
    Public Property CURRENT_SCREEN_SCALING As Double
        Get
            Return modRalleBex._CURRENT_SCREEN_SCALING
        End Get
        Set(value As Double)
            modRalleBex._CURRENT_SCREEN_SCALING = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the options of the active profile from the registry and hands them to
    ''' SetupItemDimensions.
    ''' </summary>
    Private Sub btnSetupItemDimensions_Click(sender As Object, e As EventArgs) Handles btnSetupItemDimensions.Click
        Dim intCurrentProfile As Integer
        Dim clValraliaOptions As RegOptions.clsApplicationOptions

        ' The stored profile name loses its "Profile" prefix and Val turns the rest into a number,
        ' e.g. "Profile3" becomes 3. A missing value gives Val("") = 0.
        intCurrentProfile = Val(clCommon.GetRegValue(New String() {"Profiles"}, "CurrentProfile", "").ToString.Replace("Profile", ""))
        clValraliaOptions = New RegOptions.clsApplicationOptions(intCurrentProfile, REGKEY_OPTIONS)
        SetupItemDimensions(clValraliaOptions)

    End Sub
    ''' <summary>
    ''' Finds which of the three item custom field slots is mapped to the dimensions field (1 to 3,
    ''' or 0 if none). After the user confirms, it connects and has the Item table write the
    ''' dimensions template into that slot.
    ''' </summary>
    Protected Sub SetupItemDimensions(ByVal clValraliaOptions As RegOptions.clsApplicationOptions)
        Try
            ' The name must match the text of entry 6 in sCustomFields, because
            ' GetCustomFieldNumber finds the entry by substring.
            Dim intCustomFieldString As Integer = GetCustomFieldNumber("Item Dimensions (L: D: H: W:)", clValraliaOptions)
            If MsgBox("This will wipe the contents of Custom Field " & intCustomFieldString.ToString.Trim & " and setup the template for adding Item Dimensions" & vbCrLf & _
                      "This function cannot be reversed and you will lose everything in Custom Field " & intCustomFieldString.ToString.Trim & " for your Items." & vbCrLf & _
                      "Are you really sure you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' Copies the registry key into the connection before NewConnect, which uses it.
            clMYOBDB.RegistryKey = clCommon.RegistryKey
            Try
                ' Only the data location is taken, and it comes from the saved registry options,
                ' so unsaved edits on this form are not used.
                Dim MyOBParams As New GEMYOBBrivodexParams With {.DataLocations = clValraliaOptions.Accounting.MYOBBrivodex.MYOBBrivodexConnection.data_location}
                If clMYOBDB.NewConnect(MyOBParams) Then
                    Dim itmCheckItem As New Tables.CYMELIA_Brivodex.Item
                    itmCheckItem.setItemDimensionField(intCustomFieldString)
                Else
                    MsgBox("Unable to connect to MYOB.  Please correct settings and try again.", MsgBoxStyle.Exclamation)
                End If
                ' OK and Cancel are shown again on success, on a failed connect and in both catch
                ' blocks.
                btnOK.Visible = True
                btnCancel.Visible = True
            Catch ex As Exception
                MsgBox("Unable to connect to MYOB.  Please correct settings and try again.", MsgBoxStyle.Exclamation)
                btnOK.Visible = True
                btnCancel.Visible = True
            End Try
        Catch ex As Exception
            MsgBox("Error updating Item Dimensions (" & ex.Message & ").", MsgBoxStyle.Exclamation)
            btnOK.Visible = True
            btnCancel.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Registers the fixed choice lists for the combo boxes by field name. Each string holds
    ''' entries of the form "index|display text|stored value" separated by commas. ComboItemList is
    ''' cleared first so that a second load starts from an empty list.
    ''' </summary>
    Protected Sub LoadFormFields()
        Dim strReg() As String = {PROFILE, "Accounting", Me.Tag.ToString, grpPanel1.Tag.ToString}
        ComboItemList.Clear()
        Dim strCategory As String = ""
        Dim lngKey As Integer = 0

        ' Creates a new connection object. LoadDynamicFields and SetupItemDimensions use clMYOBDB,
        ' so this method must run before them.
        clMYOBDB = New clsMYOBBrivodex
        Try
            AddToComboList("new_cards_only", "0|No|False,1|Yes|True")
            AddToComboList("customer_payment_terms", "0|C.O.D.|0,1|Prepaid|1,2|In a Given # of Days|2,3|On a Day of the Month|3,4|# of Days after EOM|4,5|Day of Month after EOM|5")
            ' The last two entries both use index 6, with stored values U and D.
            ' invoice_payment_terms_SelectedIndexChanged treats the final two positions as
            ' MYOB-controlled terms and hides the due and discount controls for them.
            AddToComboList("invoice_payment_terms", "0|C.O.D.|0,1|Prepaid|1,2|In a Given # of Days|2,3|On a Day of the Month|3,4|# of Days after EOM|4,5|Day of Month after EOM|5,6|Use MYOB Card|U,6|Use MYOB Default|D")
            ' Builds the day list. lngKey 0 adds "-1|0|0," and lngKey 30 adds "29|30|30,", giving
            ' 31 numbered days.
            For lngKey = 0 To 30
                strCategory &= lngKey - 1 & "|" & lngKey & "|" & lngKey & ","
            Next
            ' After the loop lngKey is 31, so the closing entry is "31|EOM|31", which has no
            ' trailing comma.
            strCategory &= lngKey & "|EOM|31"
            AddToComboList("customer_due_days", strCategory)
            AddToComboList("invoice_due_date", strCategory)
            AddToComboList("invoice_discount_date", strCategory)

            strCategory = "0|First|0,1|First Surname|1,2|Surname. Firstname|2"
            AddToComboList("card_contact", strCategory)
            ' The same delivery list is shared by the customer and the no-sale delivery combos.
            ' The invoice version below adds a fifth "Use MYOB Card" choice.
            strCategory = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A"
            AddToComboList("customer_invoice_delivery", strCategory)
            AddToComboList("ns_cust_inv_delivery", strCategory)
            strCategory = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A,4|Use MYOB Card|U"
            AddToComboList("invoice_invoice_delivery", strCategory)
            strCategory = "1|1|1,2|2|2,3|3|3"
            AddToComboList("cust_custom_list", strCategory)
            AddToComboList("cust_custom_text", strCategory)

            strCategory = "0|From Cart|C,1|Next in MYOB|M"
            AddToComboList("invoice_numbers", strCategory)

            ' The "No" entry stores an empty value, so "No" is saved as an empty string rather
            ' than "N".
            strCategory = "0|Yes|Y,1|No|"
            AddToComboList("invoice_gst_inclusive", strCategory)

            AddToComboList("reorder_invoice_lines", "0|Original Order|0,1|Item Code|1,2|Amount Descending|2,3|Amount Ascending|3,4|Description|4")
            AddToComboList("base_item_price", "0|Use Final Price|0,1|Use Original Price|1")
            AddToComboList("item_description", "0|Use Website Description|0,1|Use MYOB Item Details|1")
            ' The stored values come from enuReorderMonths members, not from literal text.
            AddToComboList("safety_timeframe", "0|1 Month|" & enuReorderMonths.enuOneMonth & ",1|1 Week|" & enuReorderMonths.enuOneWeek & ",1|1 Day|" & enuReorderMonths.enuOneDay)
            AddToComboList("import_payments", "0|Never|0,1|Always|1,2|Web Payment Method|2")
            AddToComboList("sale_status", "0|Quotes|Q,1|Orders|O,2|Invoices|I,3|Invoice or Order|B")
            AddToComboList("freight_as_item", "0|No|0,1|Yes|1")

            AddToComboList("update_cardid", "0|No|False,1|Yes|True")
            AddToComboList("update_email", "0|No|False,1|Yes|True")
            AddToComboList("update_name", "0|No|False,1|Yes|True")
            AddToComboList("match_email", "0|No|False,1|Yes|True")

            ' Fills sCustomLists and sCustomFields. It must run before the six custom_list and
            ' custom_field combos below are registered from those strings.
            SetupLists()
            AddToComboList("custom_list_1", sCustomLists)
            AddToComboList("custom_list_2", sCustomLists)
            AddToComboList("custom_list_3", sCustomLists)
            AddToComboList("qty_stock_on_hand", "0|Stock Available|0,1|Stock on Hand|1,2|On Hand - Orders|2,3|On Hand - Orders - Unsellable|3")
            AddToComboList("custom_field_1", sCustomFields)
            AddToComboList("custom_field_2", sCustomFields)
            AddToComboList("custom_field_3", sCustomFields)
            AddToComboList("update_names", "0|No|False,1|Yes|True")
            AddToComboList("update_descriptions", "0|No|False,1|Yes|True")
            ' LoadCompanyFiles upper-cases these stored values and matches them against
            ' "LOCALHOST" and "ONLINE".
            strCategory = "0|My Library|localhost,1|ONLINE|online"
            AddToComboList("data_location", strCategory)
            AddToComboList("existing_departments", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")
            Dim strCust As String = "0|Never|0,1|Always|1,2|Cash Sales|2,3|Not In MYOB|3,4|Generate|4"
            Dim strCustomerID As String = ""
            Dim lngRecCounter As Integer
            ' Chr(65 + n) for n = 0 to 25 gives the letters A to Z, producing
            ' "0|A|A,1|B|B,...,25|Z|Z". The empty-string test keeps a comma off the front.
            For lngRecCounter = 0 To 25
                If strCustomerID = "" Then
                    strCustomerID &= lngRecCounter & "|" & Chr(65 + lngRecCounter) & "|" & Chr(65 + lngRecCounter)
                Else
                    strCustomerID &= "," & lngRecCounter & "|" & Chr(65 + lngRecCounter) & "|" & Chr(65 + lngRecCounter)
                End If
            Next
            AddToComboList("cash_customer", strCust)
            AddToComboList("id_header", strCustomerID)
            ' Places a "Use General" entry, with index -1 and an empty stored value, ahead of the
            ' A–Z letters.
            AddToComboList("card_id_header", "-1|Use General|," & strCustomerID)
        Catch ex As Exception
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub


    ''' <summary>
    ''' Connects with the credentials saved for this form's registry section and builds the combo
    ''' lists from live MYOB data: locations, income accounts, jobs, salespeople, categories and tax
    ''' codes, followed by price levels. Each source has its own Try block, so one failure does not
    ''' stop the others. Lists that cannot be read keep their "*None" or fixed defaults, which are
    ''' still registered at the end.
    ''' </summary>
    Protected Function LoadDynamicFields() As Boolean

        Try
            ' This one counter is shared by all lists and never reset until the price levels, so
            ' indices keep rising across lists. For example, three locations make the first income
            ' account index 4.
            Dim lngRecCounter As Integer = 0
            Dim strReg() As String = {PROFILE, "Accounting", Me.Tag.ToString, grpPanel1.Tag.ToString}
            Dim strIncomeAccount As String = "0|Use Items|"
            Dim strJobID As String = "0|*None|"
            Dim strDefaultLocation As String = "0|*None|"
            Dim strPriceLevel As String = ""
            Dim strSalespersonCard As String = "0|*None|"
            Dim strShipVia As String = "0|*None|"
            ' This default entry has an empty index and an empty stored value.
            Dim strShippingMethod As String = "|No Category|"
            Dim strTaxcodes As String = ""
            Dim Res As ADODB.Recordset
            Dim blnOk As Boolean = True
            Dim MyOBParams As GEMYOBBrivodexParams

            Try 'loading custom dynamic fields.

                clMYOBDB.RegistryKey = clCommon.RegistryKey

                ' Set to MYOB just before the test below, so that branch is always taken.
                AccountProduct = AccountingProductOptions.MYOB

                If AccountProduct = AccountingProductOptions.MYOB Then
                    ' The sum is above zero when at least one of the two user names is saved. With
                    ' neither set, no connection is tried and every list keeps its default.
                    If clCommon.GetRegValue(strReg, "username", "").trim.length + clCommon.GetRegValue(strReg, "mymyob_username", "").trim.length > 0 Then
                        MyOBParams = New GEMYOBBrivodexParams With {
                    .Server = clCommon.GetRegValue(strReg, "data_location", ""),
                    .brivodex_data_file = clCommon.GetRegValue(strReg, "data_file", "")
                }


                        If clCommon.GetRegValue(strReg, "username", "").trim.length > 0 Then
                            MyOBParams.Username = clCommon.GetRegValue(strReg, "username", "")
                            ' The password is stored encrypted and is decrypted with the shared
                            ' REGKEY_OPTIONS.
                            MyOBParams.Password = clEncryption.decrypt_string(clCommon.GetRegValue(strReg, "password", ""), REGKEY_OPTIONS)
                        End If


                        If clCommon.GetRegValue(strReg, "mymyob_username", "").trim.length > 0 Then
                            MyOBParams.mymyob_username = clCommon.GetRegValue(strReg, "mymyob_username", "")
                            MyOBParams.mymyob_password = clEncryption.decrypt_string(clCommon.GetRegValue(strReg, "mymyob_password", ""), REGKEY_OPTIONS)
                        End If

                        ' If NewConnect fails, none of the live lists are built and only the
                        ' defaults are registered further down.
                        If clMYOBDB.NewConnect(MyOBParams) Then
                            Dim cdConnectedAccount As New Tables.CYMELIA_Brivodex.Account
                            cdConnectedAccount._ConnectedDatabase = clMYOBDB
                            Dim cdConnected_Category As New Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                            Dim itmConnectedItem As New Tables.CYMELIA_Brivodex.Item
                            cdConnected_Category._ConnectedDatabase = clMYOBDB
                            itmConnectedItem._ConnectedDatabase = clMYOBDB

                            Dim LocationReader As Tables.CYMELIA_Brivodex.Location = New Tables.CYMELIA_Brivodex.Location
                            Dim Locations As PagedCollection(Of Inventory.Location)
                            LocationReader._ConnectedDatabase = clMYOBDB

                            Try
                                ' Each location becomes "n|Name|UID". A single failing location is
                                ' skipped by the empty inner Catch.
                                Locations = LocationReader.GetDataObject("", "")
                                If Not IsNothing(Locations) Then
                                    For Each locItem As Inventory.Location In Locations.Items
                                        Try
                                            lngRecCounter += 1
                                            strDefaultLocation &= "," & lngRecCounter.ToString & "|" & locItem.Name.ToString & "|" & locItem.UID.ToString
                                        Catch ex As Exception

                                        End Try

                                    Next
                                Else
                                    ' Clearing blnOk stops the price-level lookup further down, so
                                    ' those combos fall back to the fixed six levels.
                                    blnOk = False
                                    Dim strError As String = ""
                                    If Not IsNothing(LocationReader) AndAlso Not IsNothing(LocationReader.__LogErrors) Then strError = LocationReader.__LogErrors.OutputErrorsToString(99999)
                                    MsgBox(Trim("Unable to connect to MYOB Accountright." & vbCrLf & _
                                                "Please check your login details and try again" & vbCrLf & strError), MsgBoxStyle.Exclamation)
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob account list suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob account list suboptions, " & ex.InnerException.Message)
                                End If

                            End Try

                            Try
                                Dim clAccount As CYMELIA_Brivodex.Account = New Tables.CYMELIA_Brivodex.Account
                                Dim datAccounts As PagedCollection(Of GeneralLedger.Account)
                                clAccount._ConnectedDatabase = clMYOBDB
                                datAccounts = clAccount.GetDataObject("", "")

                                If Not IsNothing(datAccounts) Then
                                    For Each clGLAccount As GeneralLedger.Account In datAccounts.Items
                                        Try
                                            ' Keeps only non-header accounts whose DisplayID
                                            ' starts with "4". For example, "4-1100" is added, a
                                            ' header "4-0000" is skipped and "1-1100" is skipped.
                                            ' An empty DisplayID makes Substring throw, and the
                                            ' inner Catch skips that account.
                                            If clGLAccount.DisplayID.ToString.Trim.Substring(0, 1) = "4" And Not clGLAccount.IsHeader Then
                                                lngRecCounter += 1
                                                strIncomeAccount &= "," & lngRecCounter.ToString & "|" & clGLAccount.DisplayID.ToString & " - " & clGLAccount.Name.ToString & "|" & clGLAccount.DisplayID.ToString
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Next
                                Else
                                    blnOk = False
                                    Dim strError As String = ""
                                    If Not IsNothing(clAccount) AndAlso Not IsNothing(clAccount.__LogErrors) Then strError = clAccount.__LogErrors.OutputErrorsToString(99999)
                                    MsgBox(Trim("Unable to connect to MYOB Accountright." & vbCrLf & _
                                                "Please check your login details and try again" & vbCrLf & strError), MsgBoxStyle.Exclamation)
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob account list suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob account list suboptions, " & ex.InnerException.Message)
                                End If

                            End Try

                            Try
                                Dim clJobs As New Tables.CYMELIA_Brivodex.Job
                                clJobs._ConnectedDatabase = clMYOBDB
                                ' The result is looped over directly rather than through .Items,
                                ' and the job number is both the display text and the stored
                                ' value.
                                Dim datAccounts As Object = clJobs.GetDataObject("", "")
                                If Not IsNothing(datAccounts) Then
                                    For Each clJob As GeneralLedger.Job In datAccounts
                                        lngRecCounter += 1
                                        strJobID &= "," & lngRecCounter.ToString & "|" & clJob.Number.ToString & "|" & clJob.Number.ToString
                                    Next
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob job suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob job suboptions, " & ex.InnerException.Message)
                                End If

                            End Try

                            Try
                                ' Ship-via is turned off, so strShipVia keeps only its "*None"
                                ' entry when it is registered below.
                                ship_via.Enabled = False
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob shipping suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob shipping suboptions, " & ex.InnerException.Message)
                                End If

                            End Try

                            Try
                                Dim datSale As New Tables.CYMELIA_Brivodex.EmployeeCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                                datSale._ConnectedDatabase = clMYOBDB
                                Dim datItems = datSale.GetDataObjects("", "")
                                Dim clItem As Contact.Employee
                                For Each clItem In datItems.Items
                                    lngRecCounter += 1
                                    ' Commas are taken out of the name because a comma separates
                                    ' entries. A name such as "Smith, Jr" would otherwise split
                                    ' one entry in two. The stored value is the employee UID.
                                    strSalespersonCard &= "," & lngRecCounter.ToString & "|" & Trim(clItem.FirstName.ToString & " " & clItem.LastName.ToString).Replace(",", "") & "|" & Trim(clItem.UID.ToString)
                                Next
                                ' Adds the "Use MYOB Card" choice after the employees, with the
                                ' next index and a stored value of U.
                                strSalespersonCard &= "," & lngRecCounter + 1 & "|Use MYOB Card|U"
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob employee suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob employee suboptions, " & ex.InnerException.Message)
                                End If

                            End Try

                            Try
                                Dim datSale As New Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                                datSale._ConnectedDatabase = clMYOBDB
                                Dim datItems As PagedCollection(Of GeneralLedger.Category) = datSale.GetDataObject("", "")
                                If Not IsNothing(datItems) Then
                                    For Each Item As GeneralLedger.Category In datItems.Items
                                        lngRecCounter += 1
                                        ' Categories are listed by DisplayID for both text and
                                        ' value, after the "No Category" default.
                                        strShippingMethod &= "," & lngRecCounter & "|" & Item.DisplayID.ToString & "|" & Item.DisplayID.ToString
                                    Next
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob category suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob category suboptions, " & ex.InnerException.Message)
                                End If
                            End Try

                            Try
                                Dim datTax As New Tables.CYMELIA_Brivodex.Tax
                                datTax._ConnectedDatabase = clMYOBDB
                                Dim datItems As PagedCollection(Of GeneralLedger.TaxCode) = datTax.GetDataObject("", "")
                                If Not IsNothing(datItems) Then
                                    For Each Item As GeneralLedger.TaxCode In datItems.Items
                                        lngRecCounter += 1
                                        ' The first tax code gets no leading comma.
                                        If strTaxcodes <> "" Then
                                            strTaxcodes &= "," & lngRecCounter.ToString & "|" & Item.Code.ToString & "|" & Item.Code.ToString
                                        Else
                                            strTaxcodes &= lngRecCounter.ToString & "|" & Item.Code.ToString & "|" & Item.Code.ToString
                                        End If
                                    Next
                                    ' The tax code combos are registered only when codes were
                                    ' read. On failure these two fields get no list from this
                                    ' method.
                                    AddToComboList("cust_taxcode", strTaxcodes)
                                    AddToComboList("cust_freight_taxcode", strTaxcodes)
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob tax suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob tax suboptions, " & ex.InnerException.Message)
                                End If

                            End Try
                        End If
                    End If
                End If
            Catch ex As Exception
                If IsNothing(ex.InnerException) Then
                    MsgBox("Unhandled Error loading myob suboptions, " & ex.Message)
                Else
                    MsgBox("Unhandled Error loading myob suboptions, " & ex.InnerException.Message)
                End If
            End Try

            Try
                ' A direct database connection with all reads above succeeding lets price levels
                ' come from the PriceLevel table. An online connection (credentials only) uses the
                ' fixed level list, and any other state also gets the fixed lists.
                If Not IsNothing(clMYOBDB._Connection) And blnOk Then
                    Dim dbValraliaPriceLevel As New Tables.CYMELIA.PriceLevel
                    ' The counter restarts so price-level indices begin at 0.
                    lngRecCounter = 0
                    ' Selects levels whose ID starts with "P", excluding the one described as
                    ' "Special".
                    Res = dbValraliaPriceLevel.GetRecords(" WHERE LEFT(PriceLevelID, 1) = 'P' AND Description <> 'Special' ", "", True)
                    If Not IsNothing(Res) Then
                        If Not Res.EOF Then
                            While Not Res.EOF
                                ' The first row is written as index 0, and the counter only rises
                                ' before later rows, giving indices 0, 1, 2 and so on.
                                If strPriceLevel <> "" Then
                                    lngRecCounter += 1
                                    strPriceLevel &= "," & lngRecCounter.ToString & "|" & Res.Fields("Description").Value & "|" & Res.Fields("PriceLevelID").Value.ToString
                                Else
                                    strPriceLevel &= lngRecCounter.ToString & "|" & Res.Fields("Description").Value & "|" & Res.Fields("PriceLevelID").Value.ToString
                                End If
                                Res.MoveNext()
                            End While
                            AddToComboList("default_price_level", strPriceLevel)
                            AddToComboList("special_price_level", strPriceLevel)
                        Else
                            ' An empty table falls back to the six fixed levels PLA to PLF.
                            AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                            AddToComboList("special_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                        End If
                        Res.Close()
                    End If


                ElseIf Not IsNothing(clMYOBDB._credentials) And blnOk Then
                    Dim clCategory As CYMELIA_Brivodex.Category = New Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                    clCategory._ConnectedDatabase = clMYOBDB

                    Dim datItems As PagedCollection(Of GeneralLedger.Category) = clCategory.GetDataObject("", "")
                    If Not IsNothing(datItems) Then
                        ' Rebuilds the category list from scratch, replacing whatever the earlier
                        ' category read produced.
                        strShippingMethod = "|No Category|"
                        For Each Item As GeneralLedger.Category In datItems.Items
                            lngRecCounter += 1
                            strShippingMethod &= "," & lngRecCounter & "|" & Item.DisplayID.ToString & "|" & Item.DisplayID.ToString
                        Next
                    End If
                    AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                    AddToComboList("special_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                Else
                    AddToComboList("existing_departments", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")
                    AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                    AddToComboList("special_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                End If
            Catch ex As Exception
                ' Any error here still registers the fixed price-level lists so the combos are not
                ' left empty.
                MsgBox("Unhandled Error loading myob price level suboptions, " & ex.Message)
                AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                AddToComboList("special_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
            End Try

            ' These are registered after all the Try blocks, so each combo gets either the live
            ' list or its default.
            AddToComboList("default_location", strDefaultLocation)


            AddToComboList("income_account", strIncomeAccount)
            AddToComboList("category_text", strShippingMethod)
            AddToComboList("salesperson", strSalespersonCard)
            AddToComboList("job_id", strJobID)
            AddToComboList("ship_via", strShipVia)
        Catch ex As Exception
            LoadDynamicFields = False
        End Try

    End Function

    ''' <summary>
    ''' Fills the data_file combo with the company files available at the chosen data location, then
    ''' reselects the file saved in the registry. Credentials come from the text boxes, not the
    ''' registry, so values the user has just typed are used.
    ''' </summary>
    Private Sub LoadCompanyFiles()
        Try

            Dim clMyOBparams As New GEMYOBBrivodexParams
            clMyOBparams.mymyob_username = Me.mymyob_username.Text
            clMyOBparams.mymyob_password = Me.mymyob_password.Text
            Dim clMYOB As New clsMYOBBrivodex
            Dim strDatatype As String
            Try
                ' With no locations registered there is nothing to look up.
                If data_location.Items.Count = 0 Then Exit Sub
                strDatatype = data_location.SelectedItem.value.ToString.ToUpper
                Select Case strDatatype
                    ' "M", "L" and "LOCALHOST" all mean files on this machine. Any value not
                    ' listed leaves Server unset.
                    Case "M", "L", "LOCALHOST" 'local company files 
                        clMyOBparams.Server = "localhost"
                    Case "O", "ONLINE"
                        clMYOB.LoadRemoteConfig()
                        ' For online files the remote configuration is loaded first, because the
                        ' OAuth authorization code request needs clMYOB._configuration.
                        clMyOBparams.AuthorizationCode = Helpers.MYOB_Brivodex.MYOBOAuthLogin.GetAuthorizationCode(clMYOB._configuration, clMyOBparams.mymyob_username, clMyOBparams.mymyob_password)
                        clMyOBparams.Server = "api.myob.com"
                End Select
                clMYOB.LoadCompanyFiles(data_file, clMyOBparams)
            Catch ex As Exception
                ' Errors during form load are dropped silently. Once the form is displayed, the
                ' error is shown and the load is tried once more with the same parameters; a
                ' second failure reaches the outer Catch.
                If Not isDisplayed Then Exit Sub
                MsgBox("Load Files, " & ex.Message)
                clMYOB.LoadCompanyFiles(data_file, clMyOBparams)
            End Try
            Dim strReg() As String = {PROFILE, "Accounting", Me.Tag.ToString, grpPanel1.Tag.ToString}

            ' The registry value name is the control's own Name, so the saved file is found under
            ' "data_file".
            clCommon.FindComboItem(data_file, clCommon.GetRegValue(strReg, data_file.Name, ""), False)

        Catch ex As Exception
            Dim strError As String = ""
            strError = ex.Message
            If Not IsNothing(ex.InnerException) Then
                strError &= ", " & ex.InnerException.Message
            End If
            MsgBox("Unhandled error updating MYOB version " & vbCrLf & strError)
        End Try
    End Sub


#End Region

#Region "Form Configuration Subroutines"
    ''' <summary>
    ''' The stored value is "True" for Yes and "False" for No. Choosing No shows the three update
    ''' options and their labels, and Yes hides them. A value that is not a Boolean shows an error.
    ''' </summary>
    Private Sub new_cards_only_SelectedIndexChanged(sender As Object, e As EventArgs) Handles new_cards_only.SelectedIndexChanged
        Try
            Dim blnNewCardsOnly As Boolean = Not Boolean.Parse(new_cards_only.SelectedItem.value)
            Me.lblupdate_name.Visible = blnNewCardsOnly
            Me.lblUpdateCardID.Visible = blnNewCardsOnly
            Me.lblupdate_email.Visible = blnNewCardsOnly
            Me.update_name.Visible = blnNewCardsOnly
            Me.update_cardid.Visible = blnNewCardsOnly
            Me.update_email.Visible = blnNewCardsOnly
        Catch ex As Exception
            MsgBox("Error, " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Accounting Option Form Information"
    ''' <summary>
    ''' Finds the number of the sCustomFields entry whose text contains the given name, ignoring
    ''' case, then returns which item slot (1, 2 or 3) is set to that number. For example, the
    ''' dimensions name matches "6|Item Dimensions (L: D: H: W:)|6", so if custom_field_2 is 6 the
    ''' result is 2. It returns 0 when no entry matches, when no slot holds the number, or on any
    ''' error.
    ''' </summary>
    Public Function GetCustomFieldNumber(ByVal strCustomListName As String, ByVal clValraliaOptions As RegOptions.clsApplicationOptions) As Integer
        Try
            Dim strCustomField As String
            Dim intCustomFieldNumber As Integer

            ' sCustomFields must already be filled by SetupLists. Matching is by substring and
            ' stops at the first hit, so an empty name matches the first entry, whose number is 0,
            ' and the result is 0.
            For Each strCustomField In Split(sCustomFields, ",")
                If InStr(strCustomField.ToUpper, strCustomListName.ToUpper.Trim, CompareMethod.Text) <> 0 Then
                    intCustomFieldNumber = CInt(strCustomField.Split("|"c)(0))
                    Exit For
                End If
            Next

            If intCustomFieldNumber > 0 Then
                If clValraliaOptions.Accounting.Current.Items.custom_field_1 = intCustomFieldNumber Then
                    Return 1
                ElseIf clValraliaOptions.Accounting.Current.Items.custom_field_2 = intCustomFieldNumber Then
                    Return 2
                ElseIf clValraliaOptions.Accounting.Current.Items.custom_field_3 = intCustomFieldNumber Then
                    Return 3
                End If
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sets the two module-level strings used for the custom list and custom field combos and by
    ''' GetCustomFieldNumber.
    ''' </summary>
    Public Function SetupLists() As Boolean
        Try
            sCustomLists = "0|Not Available|0," & _
                           "1|Item Category|1," & _
                           "2|Item Manufacturer|2," & _
                           "3|Item Attribute 1|3," & _
                           "4|Item Attribute 2|4"
            ' Entry 6's text must stay the same as the name passed in SetupItemDimensions, or the
            ' dimensions slot can no longer be found.
            sCustomFields = "0|Not Available|0," & _
                            "1|Extra Categories|1," & _
                            "2|Item Weight|2," & _
                            "3|Parent SKU|3," & _
                            "4|Default Quantity|4," & _
                            "5|Stock Level|5," & _
                            "6|Item Dimensions (L: D: H: W:)|6," & _
                            "7|Barcode|7," & _
                            "8|Custom Field ID|8," & _
                            "9|Website ID|9," & _
                            " 10|Minimum Price|10"

            SetupLists = True
        Catch ex As Exception
            SetupLists = False
        End Try
    End Function
#End Region

#Region "Form Events"
    ''' <summary>
    ''' The order matters. Panels are set up first, then LoadFormFields creates the connection and
    ''' fixed lists before the company file and live-data loads use them, and the saved values are
    ''' restored last into the filled combos.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'setup the panel interface
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            Me.CenterToParent()
            'load the field values
            LoadFormFields()
            ' From here on, any data_location selection change reloads the company files.
            isLoaded = True
            LoadCompanyFiles()
            LoadDynamicFields()
            If Not LoadFormControlValues(Me) Then MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
        ' Set even when loading failed, so later LoadCompanyFiles errors are shown instead of
        ' dropped.
        isDisplayed = True
    End Sub
    Private Sub import_payments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles import_payments.SelectedIndexChanged
        ' Index 2, "Web Payment Method", is the only choice that shows the payment method list.
        If Me.import_payments.SelectedIndex > 1 Then
            Me.payment_methods.Visible = True
            Me.labPaymentMethods.Visible = True
        Else
            Me.payment_methods.Visible = False
            Me.labPaymentMethods.Visible = False
        End If



    End Sub

    Private Sub invoice_payment_terms_SelectedIndexChanged(sender As Object, e As EventArgs) Handles invoice_payment_terms.SelectedIndexChanged
        ' With eight entries, Count - 2 is 6, so positions 6 and 7 ("Use MYOB Card" and "Use MYOB
        ' Default") hide the due date, discount and late charge controls.
        If Me.invoice_payment_terms.SelectedIndex >= Me.invoice_payment_terms.Items.Count - 2 Then
            Me.labBalanceDue.Visible = False
            Me.labDiscountDue.Visible = False
            Me.labDiscountAmount.Visible = False
            Me.invoice_discount_date.Visible = False
            Me.invoice_due_date.Visible = False
            Me.invoice_discount.Visible = False
            Me.labLateCharge.Visible = False
            Me.invoice_late_charge.Visible = False

        Else
            Me.labBalanceDue.Visible = True
            Me.labDiscountDue.Visible = True
            Me.labDiscountAmount.Visible = True
            Me.invoice_discount_date.Visible = True
            Me.invoice_due_date.Visible = True
            Me.invoice_discount.Visible = True
            Me.labLateCharge.Visible = True
            Me.invoice_late_charge.Visible = True
        End If
    End Sub

    Private Sub cash_customer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cash_customer.SelectedIndexChanged
        ' This compares the displayed text, so "Never" and "Generate" hide the cash customer ID
        ' field and every other choice shows it.
        Dim strValue As String = cash_customer.Text.ToString.ToUpper
        If strValue = "NEVER" OrElse strValue = "GENERATE" Then
            cash_customer_id.Visible = False
        Else
            cash_customer_id.Visible = True
        End If
    End Sub
#End Region

#Region "Changing Panels Events"
    Private Sub lblSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCustomers.Click
        SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblDepartments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
        SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGeneral.Click
        SlidePanels(OPTIONS_PANEL_GENERAL, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
    Private Sub lblConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
#End Region

#Region "OK and Cancel buttons"
    ''' <summary>
    ''' Closes without calling SaveFormControlValues, so edits are discarded.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Control values are saved before closing.
        SaveFormControlValues(Me)
        Close()
    End Sub
#End Region

    Private Sub data_location_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles data_location.SelectedIndexChanged
        ' Changes made before frmOptions_Load sets isLoaded are ignored, because Load calls
        ' LoadCompanyFiles itself.
        If isLoaded Then LoadCompanyFiles()

    End Sub

    Private Sub freight_as_item_SelectedIndexChanged(sender As Object, e As EventArgs) Handles freight_as_item.SelectedIndexChanged
        ' Index 0 is "No", so only "Yes" shows the freight item field.
        If Me.freight_as_item.SelectedIndex > 0 Then
            Me.freight_item.Visible = True
        Else
            Me.freight_item.Visible = False
        End If
    End Sub

    Private Sub btnLogout_Click(sender As Object, e As EventArgs) Handles btnLogout.Click
        ' Uses a new connection object rather than clMYOBDB, and closes the form without saving
        ' only when the disconnect reports success.
        If (New clsMYOBBrivodex).ForceDisconnect() Then Me.Close()
    End Sub

    ''' <summary>
    ''' Typed as clsDatabase but created as clsMYOBBrivodex in LoadFormFields. It is shared by the
    ''' loading methods and SetupItemDimensions.
    ''' </summary>
    Protected clMYOBDB As clsDatabase
    Dim AccountProduct As AccountingProductOptions = AccountingProductOptions.MYOB
    ''' <summary>
    ''' Set during frmOptions_Load; until then data_location changes do not reload company files.
    ''' </summary>
    Protected isLoaded As Boolean = False
    ''' <summary>
    ''' False while the form loads, so LoadCompanyFiles errors are dropped silently until then.
    ''' </summary>
    Protected isDisplayed As Boolean = False

End Class
End Namespace
