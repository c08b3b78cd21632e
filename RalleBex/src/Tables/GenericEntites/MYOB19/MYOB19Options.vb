' Provides a MYOB accounting options form that lets the user edit connection, general, department,
' item, customer and sales settings spread over six sliding panels. On load, LoadFormFields
' registers a choice list for each combo box as a comma-separated string of "index|display|stored
' value" entries, then LoadFormControlValues fills the controls. If a username is saved in the
' registry, the lists are also filled from a live MYOB connection. That connection works either
' through an ADO recordset connection (_Connection) or through AccountRight SDK credentials
' (_credentials), and each lookup has its own branch for the two. OK saves the controls through
' SaveFormControlValues, and the Item Dimensions button reuses the clMYOBDB connection object that
' LoadFormFields creates.
Imports PrisaVel
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Sale
Imports ADODB
Imports RalleBex.Tables.CYMELIA.MISC_TABLES
Imports RalleBex.Tables.CYMELIA_Brivodex
Imports PrisaVel.SharedFunctions

Namespace Tables.GenericEntites.MYOB19
Public Class MYOB19Options
#Region "Declarations"
    ''' <summary>
    ''' Describes the form's buttons and first panel to the shared panel helpers; frmOptions_Load
    ''' assigns the three controls again just before SetupPanels, so the helpers use the form's
    ''' current control references.
    ''' </summary>
    Private FormObjects As OptionsFormObjects = New OptionsFormObjects With {
        .CancelButton = btnCancel,
        .OKButton = btnOK,
        .FullForm = Me,
        .FirstPanel = grpPanel1
        }
    ''' <summary>
    ''' Reads and writes a module-level field in modOptionFormMethods rather than per-form storage,
    ''' so every form using that module sees the same key; LoadFormFields passes it to decrypt the
    ''' saved password.
    ''' </summary>
    Public Property REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
        Set(value As PrisaVel.Crypting.EncryptionProperties)
            modOptionFormMethods._REGKEY_OPTIONS = value
        End Set
        Get
            Return modOptionFormMethods._REGKEY_OPTIONS
        End Get
    End Property
    ''' <summary>
    ''' Like REGKEY_OPTIONS, this forwards to a module-level field in modRalleBex, so the scaling
    ''' value is shared program-wide rather than held by this form.
    ''' </summary>
    Public Property CURRENT_SCREEN_SCALING As Double
        Set(value As Double)
            modRalleBex._CURRENT_SCREEN_SCALING = value
        End Set
        Get
            Return modRalleBex._CURRENT_SCREEN_SCALING
        End Get
    End Property
    ''' <summary>
    ''' Database object created in LoadFormFields as a clsMYOBClassic; SetupItemDimensions reuses
    ''' it, so it must not be called before the form has loaded.
    ''' </summary>
    Protected clMYOBDB As clsDatabase

    Private AccountProduct As AccountingProductOptions = AccountingProductOptions.MYOB
    ''' <summary>
    ''' Matches the six header labels (Connection to Sales) handled at the end of the class;
    ''' SetupPanels and every SlidePanels call receive this count.
    ''' </summary>
    Public Const OPTIONS_TOTAL_PANELS As Integer = 6
#End Region

    ''' <summary>
    ''' Builds an options object for the current profile and passes it on, so the custom field check
    ''' reads saved settings rather than unsaved edits on the form.
    ''' </summary>
    Private Sub btnSetupItemDimensions_Click(sender As Object, e As EventArgs) Handles btnSetupItemDimensions.Click
        Dim clUSOptions As RalleBex.RegOptions.clsApplicationOptions
        Dim iProfileNumber As Integer

        ' Strips the word "Profile" from the registry value and lets Val read the rest, e.g.
        ' "Profile3" gives 3; an empty or non-numeric value gives 0.
        iProfileNumber = Val(clCommon.GetRegValue({"Profiles"}, "CurrentProfile", "").ToString().Replace("Profile", ""))

        clUSOptions = New RalleBex.RegOptions.clsApplicationOptions(iProfileNumber, REGKEY_OPTIONS)
        SetupItemDimensions(clUSOptions)
    End Sub
    ''' <summary>
    ''' Finds which of the three item custom field slots holds "Item Dimensions", confirms with the
    ''' user, connects to MYOB with the saved settings and asks the Item table to rewrite that
    ''' field. Every outcome, including both catch blocks, makes OK and Cancel visible again.
    ''' </summary>
    Protected Sub SetupItemDimensions(clValraliaOptions As RalleBex.RegOptions.clsApplicationOptions)
        Dim iCustomField As Integer
        Dim clMYOBParams As GEMYOB19Params
        Try
            ' Returns the slot number 1, 2 or 3, or 0 when Item Dimensions is mapped to none of
            ' them or the lookup fails.
            iCustomField = Me.GetCustomFieldNumber("Item Dimensions (L: D: H: W:)", clValraliaOptions)
            If iCustomField = 0 Then
                MsgBox("Item Dimensions is not assigned to a Custom Field. Please assign it and save the options first.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' Answering No exits before any connection is made, so nothing is changed.
            If MsgBox("This will wipe the contents of Custom Field " & iCustomField.ToString().Trim & " and setup the template for adding Item Dimensions" & vbCrLf & "This function cannot be reversed and you will lose everything in Custom Field " & iCustomField.ToString().Trim & " for your Items." & vbCrLf & "Are you really sure you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            clMYOBDB.RegistryKey = clCommon.RegistryKey()
            Try
                Dim sPath() As String = {PROFILE, "Accounting", "MYOB19", "Connection"}

                ' Connection values come from the options object, not from the form's text boxes,
                ' so unsaved connection edits are not used here.
                clMYOBParams = New GEMYOB19Params() With {
                    .Location = clValraliaOptions.Accounting.MYOB19.MYOB19Connection.data_file.ToString(),
                    .EXELocation = clValraliaOptions.Accounting.MYOB19.MYOB19Connection.exe_file.ToString(),
                    .Username = clValraliaOptions.Accounting.MYOB19.MYOB19Connection.username.ToString(),
                    .Password = clValraliaOptions.Accounting.MYOB19.MYOB19Connection.password.ToString(),
                    .Driver = clValraliaOptions.Accounting.MYOB19.MYOB19Connection.driver}
                If clMYOBDB.NewConnect(clMYOBParams) Then
                    Dim clMyobItem As Tables.CYMELIA_19.Item
                    clMyobItem = New RalleBex.Tables.CYMELIA_19.Item
                    ' Only reached after NewConnect reports success; the Item object is created
                    ' fresh and handed just the slot number.
                    clMyobItem.setItemDimensionField(iCustomField)
                Else
                    MsgBox("Unable to connect to MYOB.  Please correct settings and try again.", MsgBoxStyle.Exclamation)
                End If
                ' Restores the dialog buttons after a normal run, including when the connection
                ' fails.
                btnOK.Visible = True
                btnCancel.Visible = True
            Catch Ex As Exception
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
    ''' Registers the choice list for every combo box. Fixed lists come first; the account, job,
    ''' shipping, employee, category, location and tax lists start from seed entries and have MYOB
    ''' records appended when a connection succeeds. Each lookup sits in its own Try, so one failing
    ''' query shows a message and the remaining lists still load. The accumulated strings are
    ''' registered at the end even if nothing was appended.
    ''' </summary>
    Protected Sub LoadFormFields()
        ' When no profile is set, the "{No Profile}" default produces "Profiles\{No Profile}",
        ' which the Replace reduces to an empty string, so PROFILE is empty.
        PROFILE = String.Join("", "Profiles\", clCommon.GetReg("Profiles", "CurrentProfile", "{No Profile}")).ToString().Replace("Profiles\{No Profile}", "")
        ' Registry path is profile, "Accounting", the form's Tag, then the first panel's Tag; the
        ' connection values read below come from this key.
        Dim sPath() As String = {PROFILE, "Accounting", Me.Tag.ToString(), grpPanel1.Tag.ToString()}

        Dim sTmp As String
        Dim iCount As Integer
        Dim iDay As Integer
        Dim clRS As Recordset
        Dim sIncomeAccs As String
        Dim sCostCentres As String
        Dim sCategories As String
        Dim sTax As String
        Dim sShipMethod As String
        Dim sEmployees As String
        Dim sIdHeader As String
        Dim iHeader As Integer
        Dim sPriceLevels As String
        Dim sLocations As String
        Dim sCashCustomer As String
        ' Clearing first prevents duplicate entries if this method runs more than once on the same
        ' form.
        ComboItemList.Clear()
        clCommon.LoadSQLDrivers(driver)

        sTmp = ""
        iCount = 0
        ' A new database object is created on every load, replacing any connection left from an
        ' earlier call.
        clMYOBDB = New clsMYOBClassic
        Try
            'load the combo box values, as these cannot change, they can be set here....
            AddToComboList("new_cards_only", "0|No|False,1|Yes|True")
            ' Each entry is "index|display text|stored value" and entries are separated by commas,
            ' so display text must not contain commas.
            AddToComboList("customer_payment_terms", "0|C.O.D.|0,1|Prepaid|1,2|In a Given # of Days|2,3|On a Day of the Month|3,4|# of Days after EOM|4,5|Day of Month after EOM|5")
            ' The last two entries share index 6 and store the codes U and D;
            ' invoice_payment_terms_SelectedIndexChanged hides the due and discount fields for
            ' these last two items.
            AddToComboList("invoice_payment_terms", "0|C.O.D.|0,1|Prepaid|1,2|In a Given # of Days|2,3|On a Day of the Month|3,4|# of Days after EOM|4,5|Day of Month after EOM|5,6|Use MYOB Card|U,6|Use MYOB Default|D")

            'invoice_due_date, invoice_discount_date
            iDay = 0
            ' Runs for iDay 0 to 30, writing iDay - 1 as the index and iDay as both text and
            ' value; e.g. iDay 0 gives "-1|0|0" and iDay 30 gives "29|30|30".
            Do While iDay <= 30
                sTmp = sTmp & (iDay - 1) & "|" & iDay & "|" & iDay & ","
                iDay = iDay + 1
            Loop
            ' The loop leaves iDay at 31, so the final entry is "31|EOM|31", stored as 31.
            sTmp = sTmp & iDay & "|EOM|31"
            AddToComboList("customer_due_days", sTmp)
            AddToComboList("invoice_due_date", sTmp)
            AddToComboList("invoice_discount_date", sTmp)

            'card_contact
            sTmp = "0|First|0,1|First Surname|1,2|Surname. Firstname|2"
            AddToComboList("card_contact", sTmp)

            'customer_invoice_delivery, ns_cust_inv_delivery
            sTmp = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A"
            AddToComboList("customer_invoice_delivery", sTmp)
            AddToComboList("ns_cust_inv_delivery", sTmp)
            'invoice_invoice_delivery
            sTmp = "0|To be Printed|P,1|To be Emailed|E,2|To be Printed and Emailed|B,3|Already Printed or Sent|A,4|Use MYOB Card|U"
            AddToComboList("invoice_invoice_delivery", sTmp)

            ' Indices start at 1 here, unlike most lists, and each index equals its text and
            ' stored value.
            sTmp = "1|1|1,2|2|2,3|3|3"
            AddToComboList("cust_custom_list", sTmp)
            AddToComboList("cust_custom_text", sTmp)

            'invoice_numbers
            sTmp = "0|From Cart|C,1|Next in MYOB|M"
            AddToComboList("invoice_numbers", sTmp)

            'invoice_gst_inclusive 
            sTmp = "0|Yes|Y,1|No|"
            ' Choosing No stores an empty value, while Yes stores Y.
            AddToComboList("invoice_gst_inclusive", sTmp)

            'reorder_invoice_lines
            AddToComboList("reorder_invoice_lines", "0|Original Order|0,1|Item Code|1,2|Amount Descending|2,3|Amount Ascending|3,4|Description|4")

            'base_item_price
            AddToComboList("base_item_price", "0|Use Final Price|0,1|Use Original Price|1")

            'item_description
            AddToComboList("item_description", "0|Use Website Description|0,1|Use MYOB Item Details|1")
            'import_payments
            AddToComboList("import_payments", "0|Never|0,1|Always|1,2|Web Payment Method|2")
            'sale_status
            AddToComboList("sale_status", "0|Quotes|Q,1|Orders|O,2|Invoices|I,3|Invoice or Order|B")
            'freight_as_item
            AddToComboList("freight_as_item", "0|No|0,1|Yes|1")
            AddToComboList("update_email", "0|No|False,1|Yes|True")
            AddToComboList("update_name", "0|No|False,1|Yes|True")
            AddToComboList("update_cardid", "0|No|False,1|Yes|True")
            AddToComboList("match_email", "0|No|False,1|Yes|True")

            ' Fills sCustomLists and sCustomFields, which must be set before the six custom list
            ' and field combos below are registered; GetCustomFieldNumber also searches
            ' sCustomFields.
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
            AddToComboList("existing_departments", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")

            ' Seeds the location list with a "*None" entry at index 0 that stores an empty value,
            ' so real locations start at index 1.
            sLocations = "0|*None|"
            sCashCustomer = "0|Never|0,1|Always|1,2|Cash Sales|2,3|Not In MYOB|3,4|Generate|4"
            sIdHeader = ""
            iHeader = 0
            ' Builds 26 entries for iHeader 0 to 25, with Chr(65 + iHeader) as both text and
            ' value, e.g. 0 gives "0|A|A" and 25 gives "25|Z|Z"; the empty check keeps a leading
            ' comma off the first entry.
            Do While iHeader <= 25
                If sIdHeader = "" Then
                    sIdHeader = sIdHeader & iHeader & "|" & Chr(65 + iHeader) & "|" & Chr(65 + iHeader)
                Else
                    sIdHeader = sIdHeader & "," & iHeader & "|" & Chr(65 + iHeader) & "|" & Chr(65 + iHeader)
                End If
                iHeader = iHeader + 1
            Loop

            ' Seed entries that stay in the lists when MYOB cannot be reached; each list below
            ' only appends to its seed.
            sIncomeAccs = "0|Use Items|"
            sCategories = "|No Category|"
            sPriceLevels = ""
            sCostCentres = "0|*None|"
            ' Besides "*None", the shipping list offers "Web Shipment Method", which stores -1.
            sShipMethod = "0|*None|,-1|Web Shipment Method|-1"

            sEmployees = "0|*None|"
            sTax = ""
            ' Lookups from MYOB run only when a username is saved for this profile; otherwise the
            ' seed lists are kept.
            Try
                clMYOBDB.RegistryKey = clCommon.RegistryKey()
                AccountProduct = AccountingProductOptions.MYOB
                If AccountProduct = AccountingProductOptions.MYOB Then
                    If clCommon.GetRegValue(sPath, "username", "") <> "" Then
                        Dim clMYOBParams As GEDBConnectionParams
                        clMYOBParams = New GEMYOB19Params() With {
                             .Location = clCommon.GetRegValue(sPath, "data_file", ""),
                             .EXELocation = clCommon.GetRegValue(sPath, "exe_file", ""),
                             .Username = clCommon.GetRegValue(sPath, "username", ""),
                             .Password = clEncryption.decrypt_string(clCommon.GetRegValue(sPath, "password", ""), REGKEY_OPTIONS),
                             .Driver = clCommon.GetRegValue(sPath, "driver", "")
                            }
                        ' Each lookup below sits inside this success branch, so a failed
                        ' connection leaves every list at its seed.
                        If clMYOBDB.NewConnect(clMYOBParams) Then
                            Dim clIncomeAccountsTable As New RalleBex.Tables.CYMELIA_19.Account
                            Dim clCostCentresTable As New Tables.CYMELIA.CostCentre("MYOB.CostCentres", "CostCentreID", "MYOB.CostCentres")
                            Dim clClassTable As New RalleBex.Tables.CYMELIA_19.Item
                            Dim clJobTable As New RalleBex.Tables.CYMELIA_19.Job("MYOB.Jobs", "JobNumber", "Myob.Import_Jobs")
                            Dim clShipToAddressTable As New RalleBex.Tables.CYMELIA.ShippingMethod
                            ' All table objects share the single connection held in clMYOBDB
                            ' instead of opening their own.
                            clIncomeAccountsTable._ConnectedDatabase = clMYOBDB
                            clCostCentresTable._ConnectedDatabase = clMYOBDB
                            clClassTable._ConnectedDatabase = clMYOBDB
                            clJobTable._ConnectedDatabase = clMYOBDB
                            clShipToAddressTable._ConnectedDatabase = clMYOBDB

                            Try
                                ' A non-null _Connection means recordsets can be queried; each
                                ' lookup below uses this same test, and for the later lists the
                                ' Else branches check _credentials and use the AccountRight SDK
                                ' instead.
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    Dim clLocationTable As New Tables.CYMELIA.Location
                                    Dim clLocationRS As Recordset
                                    Dim iLocationCount As Integer
                                    clLocationTable._ConnectedDatabase = clMYOBDB
                                    clLocationRS = clLocationTable.GetRecords()
                                    If Not clLocationRS.EOF Then
                                        While Not clLocationRS.EOF
                                            iLocationCount = iLocationCount + 1
                                            ' Commas in location names are turned into spaces
                                            ' because a comma would split the entry; the stored
                                            ' value is LocationIdentification and the index counts
                                            ' from 1.
                                            sLocations = String.Join("", sLocations, ",", iLocationCount.ToString(), "|", clLocationRS.Fields.Item("LocationName").Value.ToString().Replace(",", " "), "|", clLocationRS.Fields.Item("LocationIdentification").Value.ToString())
                                            clLocationRS.MoveNext()
                                        End While
                                    End If
                                Else
                                    ' Without a recordset connection no locations can be listed,
                                    ' so the combo is disabled and keeps only "*None".
                                    default_location.Enabled = False
                                End If
                            Catch ex As Exception
                                MsgBox("Unhandled Error loading myob location suboptions, " & ex.Message, MsgBoxStyle.Exclamation)
                            End Try
                            Try
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    iCount = 0
                                    ' Selects active accounts of type D whose number starts with
                                    ' 4; each entry shows "number - name" and stores the account
                                    ' number.
                                    clRS = clIncomeAccountsTable.GetRecords("WHERE AccountNumber LIKE '4%' AND IsInactive = 'N' AND AccountTypeID = 'D'", "", True)

                                    If Not clRS.EOF Then
                                        While Not clRS.EOF
                                            iCount = iCount + 1
                                            sIncomeAccs = sIncomeAccs & "," & iCount.ToString() & "|" & clRS.Fields.Item("AccountNumber").Value.ToString() & " - " & clRS.Fields.Item("AccountName").Value & "|" & clRS.Fields.Item("AccountNumber").Value.ToString()
                                            clRS.MoveNext()
                                        End While
                                    End If
                                ElseIf Not IsNothing(clMYOBDB._credentials) Then
                                    Dim clAccountTable As New Tables.CYMELIA_Brivodex.Account()
                                    clAccountTable._ConnectedDatabase = clMYOBDB

                                    ' The SDK returns a paged collection; only its Items are read,
                                    ' and the numbering continues from the current value of
                                    ' iCount.
                                    For Each clAccount As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account In CType(clAccountTable.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account)).Items
                                        Try
                                            ' Keeps non-header accounts whose DisplayID starts
                                            ' with 4. The per-account Try skips any account whose
                                            ' DisplayID cannot be read or is empty, instead of
                                            ' ending the whole loop.
                                            If (clAccount.DisplayID.ToString.Trim.Substring(0, 1) = "4" And clAccount.IsHeader = False) Then
                                                iCount = iCount + 1
                                                sIncomeAccs = sIncomeAccs & "," & iCount.ToString() & "|" & clAccount.DisplayID.ToString() & " - " & clAccount.Name.ToString & "|" & clAccount.DisplayID.ToString()
                                            End If
                                        Catch
                                        End Try
                                    Next
                                End If
                            Catch ex As Exception
                                ' Shows the inner exception's message when one exists, since the
                                ' outer message may only wrap it; the later lookups repeat this
                                ' pattern.
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob account list suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob account list suboptions, " & ex.InnerException.Message)
                                End If
                            End Try

                            Try
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    iCount = 0
                                    ' Active MYOB jobs fill sCostCentres, which is registered for
                                    ' the job_id combo, with the job number as both text and
                                    ' value.
                                    clRS = clJobTable.GetRecords("WHERE IsInactive = 'N'", "", True)
                                    If Not clRS.EOF Then
                                        While Not clRS.EOF
                                            iCount = iCount + 1
                                            sCostCentres = sCostCentres & "," & iCount.ToString() & "|" & clRS.Fields.Item("JobNumber").Value.ToString() & "|" & clRS.Fields.Item("JobNumber").Value.ToString()
                                            clRS.MoveNext()
                                        End While
                                    End If
                                ElseIf Not IsNothing(clMYOBDB._credentials) Then
                                    Dim clAccountTable As New Tables.CYMELIA_Brivodex.Job()
                                    clAccountTable._ConnectedDatabase = clMYOBDB

                                    For Each clJob As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job In CType(clAccountTable.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job)).Items
                                        iCount = iCount + 1
                                        sCostCentres = sCostCentres & "," & iCount.ToString() & "|" & clJob.Number.ToString() & "|" & clJob.Number.ToString()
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
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    iCount = 0
                                    ' Appends each shipping method name as both text and value
                                    ' after the two seed entries.
                                    clRS = clShipToAddressTable.GetRecords("1", "")

                                    If Not clRS.EOF Then
                                        While Not clRS.EOF
                                            iCount = iCount + 1
                                            sShipMethod = sShipMethod & "," & iCount.ToString() & "|" & clRS.Fields.Item("ShippingMethod").Value.ToString() & "|" & clRS.Fields.Item("ShippingMethod").Value.ToString()
                                            clRS.MoveNext()
                                        End While
                                        ' "Use MYOB Card" is added with the next index only when
                                        ' at least one shipping method was read.
                                        sShipMethod = sShipMethod & "," & (iCount + 1) & "|Use MYOB Card|U"
                                    End If
                                ElseIf Not IsNothing(clMYOBDB._credentials) Then
                                    'Brivodex does not provide shipping methods
                                    ship_via.Enabled = False
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob shipping suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob shipping suboptions, " & ex.InnerException.Message)
                                End If
                            End Try

                            Try
                                ' Employee cards are read only through a recordset connection;
                                ' under SDK credentials the salesperson combo is disabled instead.
                                Dim clEmployeeCardTable As New Tables.CYMELIA.EmployeeCard("MYOB.Employees", "CardRecordID", "Myob.Import_Employee_Cards")
                                clEmployeeCardTable._ConnectedDatabase = clMYOBDB
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    iCount = 0
                                    clRS = clEmployeeCardTable.GetRecords("", "", True)

                                    If Not clRS.EOF Then
                                        While Not clRS.EOF
                                            iCount = iCount + 1
                                            ' Shows "first last" trimmed with commas removed so
                                            ' the entry is not split, and stores the trimmed
                                            ' CardRecordID; "Use MYOB Card" follows only when
                                            ' employees were read.
                                            sEmployees = sEmployees & "," & iCount.ToString() & "|" & Trim(clRS.Fields.Item("Firstname").Value.ToString() & " " & clRS.Fields.Item("LastName").Value.ToString()).Replace(",", "") & "|" & Trim(clRS.Fields.Item("CardRecordID").Value.ToString())
                                            clRS.MoveNext()
                                        End While
                                        sEmployees = sEmployees & "," & (iCount + 1) & "|Use MYOB Card|U"
                                    End If
                                ElseIf Not IsNothing(clMYOBDB._credentials) Then

                                    salesperson.Enabled = False
                                End If
                            Catch ex As Exception
                                If IsNothing(ex.InnerException) Then
                                    MsgBox("Unhandled Error loading myob employee suboptions, " & ex.Message)
                                Else
                                    MsgBox("Unhandled Error loading myob employee suboptions, " & ex.InnerException.Message)
                                End If
                            End Try

                            Try
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    iCount = 0
                                    ' The category list is built from the cost centre table,
                                    ' showing "identification - name" and storing the
                                    ' identification.
                                    clRS = clCostCentresTable.GetRecords("", "", True)
                                    If Not clRS.EOF Then
                                        While Not clRS.EOF
                                            iCount = iCount + 1
                                            sCategories = sCategories & "," & iCount.ToString() & "|" & clRS.Fields.Item("CostCentreIdentification").Value.ToString() & " - " & clRS.Fields.Item("CostCentreName").Value & "|" & clRS.Fields.Item("CostCentreIdentification").Value.ToString()
                                            clRS.MoveNext()
                                        End While
                                    End If
                                ElseIf Not IsNothing(clMYOBDB._credentials) Then
                                    Dim clAccountTable As New Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                                    clAccountTable._ConnectedDatabase = clMYOBDB

                                    ' Under SDK credentials each category's DisplayID becomes both
                                    ' text and value.
                                    For Each clAccount As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category In CType(clAccountTable.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category)).Items
                                        iCount = iCount + 1
                                        sCategories = sCategories & "," & iCount.ToString() & "|" & clAccount.DisplayID.ToString() & "|" & clAccount.DisplayID.ToString()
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
                                If Not IsNothing(clMYOBDB._Connection) Then
                                    ' With a recordset connection, tax codes go straight into both
                                    ' tax combos through LoadComboItems instead of through
                                    ' AddToComboList.
                                    clRS = clMYOBDB.GetRecordset("SELECT Taxcode FROM MYOB.Taxcodes ORDER BY Taxcode;", "")
                                    If Not clRS.EOF Then
                                        ' The same recordset feeds both combos, and nothing here
                                        ' moves it back to the first record between the two calls.
                                        clCommon.LoadComboItems(cust_taxcode, clRS, "Taxcode", "Taxcode", "", "")
                                        clCommon.LoadComboItems(cust_freight_taxcode, clRS, "Taxcode", "Taxcode", "", "")
                                    End If
                                ElseIf Not IsNothing(clMYOBDB._credentials) Then
                                    Dim clTaxCodeTable As New RalleBex.Tables.CYMELIA_Brivodex.Tax()
                                    clTaxCodeTable._ConnectedDatabase = clMYOBDB

                                    For Each clTaxRecord As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode In CType(clTaxCodeTable.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode)).Items
                                        iCount = iCount + 1
                                        ' The empty check keeps a leading comma off the first tax
                                        ' entry, because sTax starts empty rather than with a
                                        ' seed.
                                        If sTax <> "" Then
                                            sTax = sTax & "," & iCount.ToString() & "|" & clTaxRecord.Code.ToString() & "|" & clTaxRecord.Code.ToString()
                                        Else
                                            sTax = sTax & iCount.ToString() & "|" & clTaxRecord.Code.ToString() & "|" & clTaxRecord.Code.ToString()
                                        End If
                                    Next

                                    ' Under SDK credentials the two tax combos are filled from the
                                    ' built string instead of directly from records.
                                    AddToComboList("cust_taxcode", sTax)
                                    AddToComboList("cust_freight_taxcode", sTax)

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
                ' Price levels run outside the connection block, so this list is always
                ' registered, from records or from the fixed six-level list.
                If Not IsNothing(clMYOBDB._Connection) Then
                    'price_levels
                    Dim clPriceLevelTable As New RalleBex.Tables.CYMELIA.PriceLevel()
                    iCount = 0
                    ' Reads levels whose ID starts with P, excluding the one described as Special;
                    ' each shows the description and stores the ID.
                    clRS = clPriceLevelTable.GetRecords(" WHERE LEFT(PriceLevelID, 1) = 'P' AND Description <> 'Special' ", "", True)
                    If Not clRS.EOF Then
                        While Not clRS.EOF
                            ' The first row is added with index 0 without incrementing; later rows
                            ' increment first, so indices run 0, 1, 2 and so on.
                            If sPriceLevels <> "" Then
                                iCount = iCount + 1
                                sPriceLevels = sPriceLevels & "," & iCount.ToString() & "|" & clRS.Fields.Item("Description").Value & "|" & clRS.Fields.Item("PriceLevelID").Value.ToString()
                            Else
                                sPriceLevels = sPriceLevels & iCount.ToString() & "|" & clRS.Fields.Item("Description").Value & "|" & clRS.Fields.Item("PriceLevelID").Value.ToString()
                            End If
                            clRS.MoveNext()
                        End While
                        Call AddToComboList("default_price_level", sPriceLevels)
                    Else
                        ' Fixed six levels storing PLA to PLF, used when the query returns no
                        ' rows.
                        Call AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                    End If
                    clRS.Close()
                ElseIf Not IsNothing(clMYOBDB._credentials) Then
                    ' Under SDK credentials, categories are fetched again only if none were
                    ' appended earlier, e.g. when the earlier category lookup failed.
                    If sCategories = "|No Category|" Then
                        Dim clAccountTable As New RalleBex.Tables.CYMELIA_Brivodex.Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                        clAccountTable._ConnectedDatabase = clMYOBDB

                        For Each clAccount As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category In CType(clAccountTable.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Category)).Items
                            iCount = iCount + 1
                            sCategories = sCategories & "," & iCount.ToString() & "|" & clAccount.DisplayID.ToString() & "|" & clAccount.DisplayID.ToString()
                        Next
                    End If
                    Call AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                Else
                    ' With neither a connection nor credentials, the departments list is
                    ' registered a second time along with the fixed price levels.
                    Call AddToComboList("existing_departments", "0|Should be overwritten|0,1|Should be Ignored|1,2|Do not sync|2")
                    Call AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
                End If
            Catch ex As Exception
                ' On a price level error the fixed six-level list is still registered, so the
                ' combo is never left without a list.
                MsgBox("Unhandled Error loading myob price level suboptions, " & ex.Message)
                Call AddToComboList("default_price_level", "0|Level 1|PLA,1|Level 2|PLB,2|Level 3|PLC,2|Level 4|PLD,2|Level 5|PLE,2|Level 6|PLF")
            End Try

            'default_location
            Call AddToComboList("default_location", sLocations)
            'cash_customer
            Call AddToComboList("cash_customer", sCashCustomer)
            'id_header
            Call AddToComboList("id_header", sIdHeader)
            'income_account
            Call AddToComboList("income_account", sIncomeAccs)


            ' The accumulated strings are registered whether or not MYOB was reached, so an
            ' unconnected form shows just the seed entries.
            Call AddToComboList("category_text", sCategories)

            Call AddToComboList("job_id", sCostCentres)

            Call AddToComboList("ship_via", sShipMethod)

            Call AddToComboList("salesperson", sEmployees)


        Catch ex As Exception
            ' Only errors outside the inner Try blocks reach here, such as in building the fixed
            ' lists.
            MsgBox("Unhandled Error loading myob options, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Finds the entry in sCustomFields whose text contains the given name, takes its index, then
    ''' reports which of the three item custom field settings holds that index. For example, "Item
    ''' Dimensions (L: D: H: W:)" matches "6|Item Dimensions (L: D: H: W:)|6", giving 6; if
    ''' custom_field_2 is 6, the result is 2. The result is 0 when nothing matches or an error
    ''' occurs.
    ''' </summary>
    Function GetCustomFieldNumber(ByVal strCustomListName As String, clValraliaOptions As RalleBex.RegOptions.clsApplicationOptions) As Integer
        Dim strSplit() As String
        Dim strCustomFields As String
        Dim strList As String
        Dim iField As Integer
        Try
            'Check to see if the custom field has not already been selected...
            strCustomFields = sCustomFields
            ' sCustomFields must already be filled by SetupLists; if it is empty the loop finds
            ' nothing and the result is 0.
            strSplit = Split(strCustomFields, ",", , CompareMethod.Binary)
            For Each strList In strSplit
                ' Matching ignores case on both sides and accepts a substring; the first matching
                ' entry wins.
                If InStr(strList.ToUpper, strCustomListName.ToUpper.Trim, CompareMethod.Text) <> 0 Then
                    ' The text before the first "|" is converted implicitly to Integer; a
                    ' non-numeric index throws and the catch returns 0.
                    iField = strList.Split("|")(0)
                    Exit For
                End If
            Next
            ' Index 0 is "Not Available", so it never maps to a slot; the three settings are
            ' checked in order 1, 2, 3.
            If iField > 0 Then
                If clValraliaOptions.Accounting.Current.Items.custom_field_1 = iField Then
                    Return 1
                ElseIf clValraliaOptions.Accounting.Current.Items.custom_field_2 = iField Then
                    Return 2
                ElseIf clValraliaOptions.Accounting.Current.Items.custom_field_3 = iField Then
                    Return 3
                End If
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sets the shared sCustomLists and sCustomFields strings in the same "index|text|value" format
    ''' used by AddToComboList; it always returns True unless the assignments throw.
    ''' </summary>
    Function SetupLists() As Boolean
        Try
            'Fill the combo lists...
            sCustomLists = "0|Not Available|0,1|Item Category|1,2|Item Manufacturer|2,3|Item Attribute 1|3,4|Item Attribute 2|4"
            ' Item Dimensions sits at index 6, which is the value SetupItemDimensions looks for
            ' through GetCustomFieldNumber.
            sCustomFields = "0|Not Available|0,1|Extra Categories|1,2|Item Weight|2,3|Parent SKU|3,4|Default Quantity|4,5|Stock Level|5,6|Item Dimensions (L: D: H: W:)|6,7|Barcode|7,8|Custom Field ID|8,9|Website ID|9, 10|Minimum Price|10"
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub general_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpPanel2.Enter

    End Sub

    ''' <summary>
    ''' Starts the dialog at the current path and filters for .MYO files.
    ''' </summary>
    Private Sub btnBrowseDataFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDataFile.Click
        With OpenFileDialog1
            .FileName = data_file.Text
            .Filter = "MYOB Files (*.MYO)|*.MYO|All Files (*.*)|*.*"
            .DefaultExt = "myo"
            .ShowDialog()

            ' The text box is updated only when the dialog leaves a non-empty file name, so an
            ' empty result leaves the path unchanged.
            If .FileName <> "" Then data_file.Text = .FileName

        End With
    End Sub

    ''' <summary>
    ''' Same pattern as the data file browser, filtered for .EXE files.
    ''' </summary>
    Private Sub btnBrowseEXEFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseEXEFile.Click
        With OpenFileDialog1
            .FileName = exe_file.Text
            .Filter = "Program Files (*.EXE)|*.EXE|All Files (*.*)|*.*"
            .DefaultExt = "exe"
            .ShowDialog()

            If .FileName <> "" Then
                exe_file.Text = .FileName
            End If

        End With
    End Sub

    ''' <summary>
    ''' Sets up the panels, centres the form, registers all combo lists, then loads the saved values
    ''' into the controls; any failure shows a single message and the form stays open.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1

            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)
            CenterToParent()

            ' LoadFormFields runs first, so the combo lists are registered before
            ' LoadFormControlValues is called.
            LoadFormFields()
            If Not LoadFormControlValues(Me) Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Index 2 is "Web Payment Method", the only choice that shows the payment method controls.
    ''' </summary>
    Private Sub import_payments_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles import_payments.SelectedIndexChanged
        If import_payments.SelectedIndex > 1 Then
            payment_methods.Visible = True
            labPaymentMethods.Visible = True
        Else
            payment_methods.Visible = False
            labPaymentMethods.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' With the eight registered terms, Count - 2 is 6, so the last two items, "Use MYOB Card" and
    ''' "Use MYOB Default", hide the due date, discount and late charge controls.
    ''' </summary>
    Private Sub invoice_payment_terms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles invoice_payment_terms.SelectedIndexChanged
        If invoice_payment_terms.SelectedIndex >= invoice_payment_terms.Items.Count - 2 Then
            labBalanceDue.Visible = False
            labDiscountDue.Visible = False
            labDiscountAmount.Visible = False
            invoice_discount_date.Visible = False
            invoice_due_date.Visible = False
            invoice_discount.Visible = False
            labLateCharge.Visible = False
            invoice_late_charge.Visible = False
        Else
            labBalanceDue.Visible = True
            labDiscountDue.Visible = True
            labDiscountAmount.Visible = True
            invoice_discount_date.Visible = True
            invoice_due_date.Visible = True
            invoice_discount.Visible = True
            labLateCharge.Visible = True
            invoice_late_charge.Visible = True
        End If
    End Sub

    Private Sub cash_customer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cash_customer.SelectedIndexChanged
        Dim sTemp As String
        sTemp = cash_customer.Text.ToString.ToUpper
        ' The test uses the display text, so "Never" and "Generate" hide the cash customer ID, and
        ' "Always", "Cash Sales" and "Not In MYOB" show it.
        If sTemp = "NEVER" OrElse sTemp = "GENERATE" Then
            cash_customer_id.Visible = False
        Else
            cash_customer_id.Visible = True
        End If
    End Sub

    Private Sub lblSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSales.Click
        ' Panels are numbered in header order: Connection 1, General 2, Departments 3, Items 4,
        ' Customers 5, Sales 6.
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

    ''' <summary>
    ''' Closes without saving anything edited on the form.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves every control value before closing; the save result is not checked.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveFormControlValues(Me)
        Me.Close()
    End Sub

    Private Sub freight_as_item_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles freight_as_item.SelectedIndexChanged
        ' Index 0 is "No", so any later choice shows the freight item control.
        If freight_as_item.SelectedIndex > 0 Then
            freight_item.Visible = True
        Else
            freight_item.Visible = False
        End If
    End Sub

    Private Sub new_cards_only_SelectedIndexChanged(sender As Object, e As EventArgs) Handles new_cards_only.SelectedIndexChanged
        Try
            Dim bNewCardsOnly As Boolean
            ' The stored value is "True" or "False", from the list registered for new_cards_only;
            ' the result is inverted so the update controls show only when new cards only is No. A
            ' value that cannot be parsed shows an error message instead.
            bNewCardsOnly = Not Boolean.Parse(new_cards_only.SelectedItem.value)
            lblupdate_name.Visible = bNewCardsOnly
            lblUpdateCardID.Visible = bNewCardsOnly
            lblupdate_email.Visible = bNewCardsOnly
            update_name.Visible = bNewCardsOnly
            update_cardid.Visible = bNewCardsOnly
            update_email.Visible = bNewCardsOnly
        Catch ex As Exception
            MsgBox("Error," & ex.Message)
        End Try
    End Sub
End Class
End Namespace
