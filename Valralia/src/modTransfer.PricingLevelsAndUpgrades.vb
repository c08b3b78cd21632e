' Copies customer price levels from MYOB cards to NetSuite, builds random strings, reads the
' configured Magento website IDs, moves registry settings of older profiles into the newer layout,
' and finds custom field slots. The price level update turns active MYOB cards into a lookup from
' card ID to level, then searches NetSuite customers and writes each one's level back, retrying on
' exceptions and showing progress on the caller's progress bar and status label. The profile
' upgrade starts in CheckOldVersion, which calls UpgradeProfile. UpgradeProfile collects
' old-to-new registry mappings from accounting-system, general and custom DLL sources, copies each
' value through TransferRegKey, then runs the cart-specific upgrade. The module-level sProfile is
' the registry root for all of this code.
Imports System.Collections
Imports RalleBex.Tables
Imports RalleBex.Tables.CymeLia
Imports RalleBex.Tables.CYMELIA_19
Imports RalleBex.Tables.CYMELIABrivodex
Imports RalleBex.Tables.Netsuite
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex.com.netsuite.webservices

Imports RalleBex.QBS
Imports RalleBex.QBS.QBXML
Imports RalleBex.Tables.GenericEntites.GEAccountingSystem.AccountingSystemType

Imports System.Web
Imports RalleBex
Imports UnifiedShoppingCarts

Imports UnifiedShoppingCarts.clsCommonDatabaseTable.CommonDatabaseTable
Imports IxraVel
Imports PrisaVel
Imports RalleBex.Tables.StructureGeneration
Imports RalleBex.Tables.GenericEntites

Imports System.Management
Imports System.IO
Imports RalleBex.Transactions
Partial Module modTransfer


    ''' <summary>
    ''' Returns True only when no NetSuite update failed. If an exception escapes the outer Try, a
    ''' message box is shown and the function returns the default Boolean, False.
    ''' </summary>
    Public Function UpdateCustomerPricingLevels(ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As Boolean
        Dim sErrors As String = ""
        Dim iSucceded As Integer = 0
        Dim iFailed As Integer = 0

        Try
            'get current levels from the customer cards
            Dim ScreenlevelValues As New Specialized.NameValueCollection
            ' The lookup is a NameValueCollection, so these integers are stored as strings: "PLA"
            ' is held as "1", "PLD" as "2". Cards whose PriceLevelID is not one of these keys are
            ' given level 1 below.
            ScreenlevelValues.Add("PLA", 1)
            ScreenlevelValues.Add("PLB", 3)
            ScreenlevelValues.Add("PLC", 3)
            ScreenlevelValues.Add("PLD", 2)
            ScreenlevelValues.Add("PLE", 7)
            ScreenlevelValues.Add("PLF", 1)

            lblStatusLabel.Text = "Updating Customer Levels (Getting cards from MYOB)"
            Application.DoEvents()
            Dim myCustomers As New CYMELIA_19.CustomerCard
            myCustomers._ConnectedDatabase = MYOB_Database
            ' Only active cards are read. How the last two arguments are used is up to
            ' GetSimpleRecords.
            Dim customerData As ADODB.Recordset = myCustomers.GetSimpleRecords("WHERE IsInactive = 'N'", "", True)

            ' Keyed by CardIdentification, which later matches the NetSuite customer's externalId.
            ' If the same card ID appeared twice, NameValueCollection.Add would join both values
            ' with a comma rather than replace the first.
            Dim groupData As New Specialized.NameValueCollection
            Do Until customerData.EOF = True
                'update all the ADODB field values so they are not memo fields
                If IsNothing(ScreenlevelValues.Item(customerData.Fields("PriceLevelID").Value)) Then
                    ' Example: a card with PriceLevelID "PLD" and CardIdentification "C100" stores
                    ' "2" under "C100", while an unmapped level such as "PLX" stores "1".
                    groupData.Add(customerData.Fields("CardIdentification").Value, 1)
                Else
                    groupData.Add(customerData.Fields("CardIdentification").Value, ScreenlevelValues.Item(customerData.Fields("PriceLevelID").Value))
                End If
                ' The recordset must be advanced by hand, or the EOF test never becomes true.
                customerData.MoveNext()
            Loop

            'get current levels from netsuite
            Dim NetsuiteCustomers As New NetSuiteTables.NetsuiteCustomer
            NetsuiteCustomers._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
            lblStatusLabel.Text = "Updating Customer Levels (Getting Customers from Netsuite)"
            Application.DoEvents()
            Dim searchCusts As New CustomerSearchBasic
            'search price level none of pricelevels 1-9
            searchCusts.priceLevel = New SearchMultiSelectField
            ' noneOf selects customers whose price level is none of the internal IDs added below,
            ' so customers already on one of levels 1 to 9 are not fetched.
            searchCusts.priceLevel.[operator] = SearchMultiSelectFieldOperator.noneOf
            searchCusts.priceLevel.operatorSpecified = True
            Dim priceLevels() As RecordRef = Nothing
            ' Builds the nine RecordRefs with internal IDs 1 through 9. AddToArray grows the array
            ' starting from Nothing.
            For i As Integer = 1 To 9
                Dim price As New RecordRef
                price.internalId = i
                clCommon.AddToArray(Of RecordRef)(priceLevels, price)
            Next
            searchCusts.priceLevel.searchValue = priceLevels
            'End search customers for update
            Dim NetcustomerList As List(Of Customer) = NetsuiteCustomers.getCustomers(searchCusts, True)

            ' One progress step per fetched customer. The increment guard below keeps Value from
            ' going past this Maximum.
            FormProgressBar.Maximum = NetcustomerList.Count

            FormProgressBar.Visible = True
            FormProgressBar.Value = 0

            For Each netCustomer As Customer In NetcustomerList
                Dim iCountry As Integer = 0
                'Create a Customer Record
                Dim UpdateSuiteCustomer As New Customer
                UpdateSuiteCustomer.internalId = netCustomer.internalId
                UpdateSuiteCustomer.priceLevel = New RecordRef
                ' NetSuite customers with no matching MYOB card, by externalId, get price level 1.
                ' Matched ones get the card's value, e.g. "2" for a "PLD" card.
                If IsNothing(groupData(netCustomer.externalId)) Then
                    UpdateSuiteCustomer.priceLevel.internalId = 1
                Else
                    UpdateSuiteCustomer.priceLevel.internalId = groupData(netCustomer.externalId)
                End If

                'Try to update the price level 3 times
                Dim ItemWriteresponse As WriteResponse = Nothing
                ' Only an exception triggers another attempt, for at most three. A response that
                ' comes back, whether it succeeded or not, ends the loop through Exit Do after one
                ' try.
                Do
                    iCountry += 1
                    Try
                        'Add in the item record
                        ItemWriteresponse = NetsuiteDB._NetsuiteConnection.RunUpdate(UpdateSuiteCustomer)
                        ' A rejected update is counted once as failed, but each StatusDetail adds
                        ' its own line to sErrors.
                        If ItemWriteresponse.status.isSuccess = False Then
                            For Each MyStatusdetail As StatusDetail In ItemWriteresponse.status.statusDetail
                                ' The inner Try discards an exception raised while building the
                                ' message, such as a missing first or last name, so that error
                                ' text is lost while the failure count still rises.
                                Try
                                    If IsNothing(netCustomer.companyName) = False Then
                                        sErrors = sErrors + "Error updating price level of customer" + netCustomer.companyName.ToString + "(" + netCustomer.internalId.ToString + "): " & MyStatusdetail.code & " - " + MyStatusdetail.message + vbCrLf
                                    Else
                                        sErrors = sErrors + "Error updating price level of customer " + netCustomer.firstName.ToString + " " + netCustomer.lastName.ToString + "(" + netCustomer.internalId.ToString + "): " & MyStatusdetail.code & " - " + MyStatusdetail.message + vbCrLf
                                    End If
                                Catch ex As Exception

                                End Try
                            Next
                            iFailed += 1
                        Else
                            iSucceded += 1
                        End If
                        Exit Do
                    Catch ex As Exception
                        ' After the third exception the customer is counted as failed. Before
                        ' that, the loop runs again with the same record.
                        If iCountry >= 3 Then
                            iFailed += 1
                            Exit Do
                        Else
                            'Try again
                        End If
                    End Try
                Loop
                ' Without this guard, setting Value past Maximum would raise an exception and end
                ' the whole run.
                If FormProgressBar.Value < FormProgressBar.Maximum Then
                    FormProgressBar.Value += 1
                End If

                lblStatusLabel.Text = "Updating Customers Pricing Levels (" & FormProgressBar.Value & "/" & FormProgressBar.Maximum & "), Succeeded: " & iSucceded & ", Failed: " & iFailed
                ' DoEvents repaints the label and bar and lets a cancel click set bolGlobalCancel.
                ' The flag is checked after each customer, so the customer in progress is always
                ' finished first.
                Application.DoEvents()
                If bolGlobalCancel = True Then
                    Exit For
                End If
            Next


            ' The warnings dialog opens after every run, including a cancelled one, with sErrors
            ' possibly empty.
            Dim objWarning As New frmWarnings
            objWarning.ShowEmail = False
            objWarning.StringOnlyOutputErrors = sErrors
            objWarning.ShowDialog()
            Return iFailed = 0
        Catch ex As Exception
            MsgBox("Failure, " & ex.Message)
        End Try


    End Function
    ''' <summary>
    ''' Returns iLength characters drawn from 63 allowed ones, or an empty string if iLength is
    ''' below 1 or an exception occurs.
    ''' </summary>
    Public Function GetRandomString(ByVal iLength As Integer) As String
        Try
            'MESSAGE: SO Mage API isnt able to handle random passwords with special charchters besides dashes and underscores so we filter the random password a little
            Dim strFinalPassword As String = ""
            Dim rNum As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            ' A VB upper bound of 3 gives a 4-byte buffer, exactly what BitConverter.ToUInt32
            ' reads.
            Dim bRandom(3) As Byte
            Dim iCount As Integer
            Dim strAllowedChars As String = ""
            ' The loop runs over the codes from "-" to "z" and keeps "-", 0-9, A-Z and a-z, in
            ' that order. That is 1 + 10 + 26 + 26 = 63 characters, so index 0 is "-" and index 1
            ' is "0".
            For iAllowedChars = Asc("-") To Asc("z")
                Select Case True
                    Case iAllowedChars = Asc("-")
                        strAllowedChars = strAllowedChars & ChrW(iAllowedChars)
                    Case iAllowedChars >= Asc("0") And iAllowedChars <= Asc("9")
                        strAllowedChars = strAllowedChars & ChrW(iAllowedChars)
                    Case iAllowedChars >= Asc("A") And iAllowedChars <= Asc("Z")
                        strAllowedChars = strAllowedChars & ChrW(iAllowedChars)
                    Case iAllowedChars >= Asc("a") And iAllowedChars <= Asc("z")
                        strAllowedChars = strAllowedChars & ChrW(iAllowedChars)
                End Select
            Next
            For iCount = 1 To iLength
                rNum.GetBytes(bRandom)
                ' Each character takes four fresh random bytes as a UInt32, reduced modulo 63.
                ' Example: a value of 130 gives 130 Mod 63 = 4, which selects "3".
                strFinalPassword = strFinalPassword & strAllowedChars.Substring(CInt(BitConverter.ToUInt32(bRandom, 0) Mod CUInt(strAllowedChars.Length)), 1)
            Next
            Return strFinalPassword
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when no Magento cart is configured or parsing throws. The Magento2 settings
    ''' take priority over Magento1.
    ''' </summary>
    Public Function getMagentoWebsiteIDs() As Dictionary(Of String, String)
        Try

            Dim strWebsiteIDs() As String
            Dim websiteCriteria As String = ""
            Dim websiteID As String = ""
            If IsNothing(VALRALIA_OPTIONS.ShoppingCart.Magento2) = False Then
                websiteID = VALRALIA_OPTIONS.ShoppingCart.Magento2.GetConnectionOpt.website_id
            ElseIf IsNothing(VALRALIA_OPTIONS.ShoppingCart.Magento1) = False Then
                websiteID = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.website_id
            Else
                Return Nothing
            End If

            ' website_id is a comma list whose entries are either "website" or "website:store".
            ' Example: "1:2,3" gives {"1" -> "2", "3" -> ""}.
            strWebsiteIDs = websiteID.Split(",")
            Dim webStores As New Dictionary(Of String, String)
            For Each sID As String In strWebsiteIDs
                If InStr(sID, ":") > 0 Then
                    Dim sStores() As String = sID.Split(":")
                    ' Only the first two colon-separated parts are used. A repeated website ID
                    ' makes Dictionary.Add throw, so the function then returns Nothing.
                    webStores.Add(sStores(0), sStores(1))
                    If websiteCriteria = "" Then
                        websiteCriteria = sStores(0)
                    Else
                        websiteCriteria = websiteCriteria & "," & sStores(0)
                    End If
                Else
                    webStores.Add(sID, "")
                    If websiteCriteria = "" Then
                        websiteCriteria = sID
                    Else
                        websiteCriteria = websiteCriteria & "," & sID
                    End If
                End If
            Next
            Return webStores
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A root "version" below 4 counts as old. A missing value defaults to "3", and non-numeric
    ''' text becomes 0 through Val. The prompt is only shown when a General\version value also
    ''' exists.
    ''' </summary>
    Public Function CheckOldVersion() As Boolean
        Try
            'Check if this profile is from a previous version of the software, this is intended for key updates in registry
            If CInt(Val(clCommon.GetRegValue(New String() {sProfile}, "version", "3"))) < 4 Then
                If clCommon.GetRegValue(New String() {sProfile, "General"}, "version", "") <> "" Then
                    'Check if user wanted to convert
                    If MsgBox("This profile appears to be from an older version of Valralia." & vbCrLf & _
                            "In order to use in this version it will need to be upgrade." & vbCrLf & _
                            "Warning, You will not be able to use this profile in older versions if you upgrade!" & vbCrLf & _
                            "Would you like to convert it to the later version?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        'run the upgrades procedures
                        Return UpgradeProfile()
                    Else
                        End
                    End If
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when every registry copy and the cart upgrade report success. The Boolean
    ''' result is typed as Object because the declaration has no As clause.
    ''' </summary>
    Private Function UpgradeProfile()
        Try
            Dim sRegUpgrades As New List(Of RalleBex.RegistryUpgrades.UpgradeMapping)
            Dim OldPath As String = sProfile
            Dim NewPath As String = sProfile & "Accounting\MYOB19\"
            Dim sAccountingProduct As String = clCommon.GetRegValue(New String() {sProfile, "General"}, "accounting_product", "").ToString.ToUpper.Trim
            Dim sMyobVersion As Object = clCommon.GetRegValue(New String() {OldPath, "MYOB"}, "myob_version", "")
            Dim AccountingSystem As GEAccountingSystem.AccountingSystemType
            'reg transitions
            Select Case True
                Case sAccountingProduct = "NETSUITE"
                    AccountingSystem = NETSUITE
                Case sMyobVersion = MYOB_VERSION_19
                    AccountingSystem = MYOB_19
                Case Else 'for old installations with MYOB
                    AccountingSystem = MYOB_ASIA
            End Select
            'update the changes so the system does not prompt the update in later versions
            clCommon.SaveReg(sProfile & "Accounting", "accounting_product", AccountingSystem)
            Select Case AccountingSystem
                Case MYOB_19, MYOB_ASIA
                    Dim upgrades19 As New MYOB19Upgrades With {.OldPath = OldPath}
                    'update the accounting section of the code
                    If AccountingSystem = MYOB_ASIA Then
                        NewPath = sProfile & "Accounting\MYOBBrivodex\"
                        ' The MYOB_ASIA path swaps in MYOBHUxleyUpgrades, which can be held in the
                        ' MYOB19Upgrades variable, and sends its sections under MYOBBrivodex
                        ' instead of MYOB19.
                        upgrades19 = New MYOBHUxleyUpgrades With {.OldPath = OldPath}
                    End If
                    ' Each getMapping call pairs a section's old properties with their new names
                    ' under NewPath. The list only collects mappings, and no registry value
                    ' changes until the loop below.
                    sRegUpgrades.AddRange(upgrades19.getMapping(upgrades19.ConnectionUpgrades, "Connection", NewPath))
                    sRegUpgrades.AddRange(upgrades19.getMapping(upgrades19.GeneralUpgrades, "General", NewPath))
                    sRegUpgrades.AddRange(upgrades19.getMapping(upgrades19.CustomerUpgrades, "Customers", NewPath))
                    sRegUpgrades.AddRange(upgrades19.getMapping(upgrades19.ItemUpgrades, "Items", NewPath))
                    sRegUpgrades.AddRange(upgrades19.getMapping(upgrades19.SalesUpgrades, "Sales", NewPath))
                Case NETSUITE
                    Dim upgradesNetsuite As New NetsuiteUpgrades With {.OldPath = OldPath}
                    NewPath = sProfile & "Accounting\Netsuite\"
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.ConnectionUpgrades, "Connection", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.DepartmentUpgrades, "Departments", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.GeneralUpgrades, "General", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.CustomerUpgrades, "Customers", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.ItemUpgrades, "Items", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.ManufacturerUpgrades, "Manufacturers", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.SalesUpgrades, "Sales", NewPath))
                    sRegUpgrades.AddRange(upgradesNetsuite.getMapping(upgradesNetsuite.DashboardUpgrades, "Dashboard", NewPath))
            End Select
            Dim GeneralUpgrades As New GeneralUpgrades With {.OldPath = OldPath}
            ' Transfer and logging settings keep sProfile as their new root instead of an
            ' accounting subfolder.
            sRegUpgrades.AddRange(GeneralUpgrades.getMapping(GeneralUpgrades.TransferUpgrades, "Transfers", sProfile))
            sRegUpgrades.AddRange(GeneralUpgrades.getMapping(GeneralUpgrades.LoggingUpgrades, "Logging", sProfile))

            ' Custom DLL mappings are added to the same list by reference, so they are copied in
            ' the same pass.
            GetCustomUpgrades(sRegUpgrades)
            'process the registry settings
            Dim BolCompleted As Boolean = True
            ' Every mapping is attempted. A failure only clears BolCompleted and does not stop the
            ' later copies.
            For Each opt As RalleBex.RegistryUpgrades.UpgradeMapping In sRegUpgrades
                If TransferRegKey(opt.OldPath, opt.OldProperty, opt.NewPath, opt.NewProperty) = False Then
                    BolCompleted = False
                End If
            Next
            OldPath = sProfile & "Cart"
            'Get cart type and do the cart update
            Dim cartUpgrades As UnifiedShoppingCarts.clsGECartRegistryUpgrades = Nothing
            Select Case CStr(clCommon.GetRegValue(New String() {OldPath}, "cart_type", "")).ToUpper.Trim
                Case "MAGENTO"
                    ' Only the first character of magento_version is tested. "1.9" picks the
                    ' Magento 1 upgrader, and any other value, including empty, picks Magento 2.
                    If Val(Left(clCommon.GetRegValue(New String() {OldPath}, "magento_version", ""), 1)) = 1 Then
                        cartUpgrades = New GEMagento1RegistryUpgrades
                    Else
                        cartUpgrades = New GEMagento2RegistryUpgrades
                    End If
                Case "OPENCART"
                    cartUpgrades = New GEOpencartRegistryUpgrades
                Case "OSCOMMERCE"
                    cartUpgrades = New GEOsCommerceRegistryUpgrades
                Case "VIRTUEMART"
                    cartUpgrades = New GEVirtuemartRegistryUpgrades
                Case "WOOCOMMERCE"
                    cartUpgrades = New GEWooCommerceRegistryUpgrades
                Case "ZENCART"
                    cartUpgrades = New GEZencartRegistryUpgrades
                Case Else
                    'no cart type set, just end the update
                    Return BolCompleted
            End Select
            ' The cart upgrader gets the profile root and does its own moves. Its False result
            ' marks the whole upgrade incomplete.
            If cartUpgrades.UpgradeRegistryEntries(sProfile) = False Then
                BolCompleted = False
            End If

            Return BolCompleted
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Scans custom_path for DLLs whose name, without extension and upper-cased, is enabled in
    ''' VALRALIA_OPTIONS.Customs. No Return is ever reached, so the Boolean result is always False,
    ''' and callers use the list that was passed in.
    ''' </summary>
    Public Function GetCustomUpgrades(ByRef SettingsUpgrades As List(Of RalleBex.RegistryUpgrades.UpgradeMapping)) As Boolean
        Try
            Dim strCustomPath As String = clCommon.GetRegValue(New String() {sProfile, "Custom"}, "custom_path", "")
            If Directory.Exists(strCustomPath) Then

                For Each sFile As String In Directory.GetFiles(strCustomPath, "*.dll")
                    Try
                        ' Example: a file named "Sample.dll" gives "SAMPLE", the part before the
                        ' last dot, upper-cased.
                        Dim sCustomName As String = clCommon.ExtractName(sFile).ToUpper.Substring(0, clCommon.ExtractName(sFile).LastIndexOf("."))
                        If VALRALIA_OPTIONS.Customs.is_enabled(sCustomName) = True Then
                            Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(sFile)
                            Dim aTypes() As Type = oAssembly.GetTypes()
                            For i As Integer = 0 To aTypes.Length - 1
                                Select Case True
                                    ' The type name is compared case-insensitively. The instance
                                    ' is used late-bound, so its CustomUpgrades member must return
                                    ' a Dictionary(Of String, String) or the file's Catch skips
                                    ' it.
                                    Case aTypes(i).Name.ToUpper = "CustomRegistryUpgrades".ToUpper
                                        'we have found our recipe interface, so create an instance of it
                                        Dim customUpgrades As Object = Activator.CreateInstance(aTypes(i))
                                        SettingsUpgrades.AddRange(getCustomMapping(customUpgrades.CustomUpgrades))

                                End Select
                            Next
                        End If
                    Catch ex As Exception
                        'this custom has an error, its probably easier to ignore this

                    End Try
                Next
            End If
        Catch ex As Exception
            'Failure
        End Try
    End Function
    ''' <summary>
    ''' Each key is an old path relative to sProfile, optionally with subkeys, and each value is the
    ''' new property name under sProfile &amp; "Custom". Example: "Sales\status_id" gives old path
    ''' sProfile &amp; "Sales\" and property "status_id".
    ''' </summary>
    Public Function getCustomMapping(ByVal sMap As Dictionary(Of String, String)) As List(Of RalleBex.RegistryUpgrades.UpgradeMapping)
        Dim newMap As New List(Of RalleBex.RegistryUpgrades.UpgradeMapping)
        For Each oProperty As KeyValuePair(Of String, String) In sMap
            Dim OldPath As String = sProfile
            Dim KeyPath As String = ""
            If InStr(oProperty.Key, "\") > 0 Then
                KeyPath = oProperty.Key.Substring(0, oProperty.Key.LastIndexOf("\"))
                OldPath = OldPath & KeyPath & "\"
            End If
            ' Right removes the KeyPath prefix, leaving "\status_id". Replace then strips the
            ' backslash. A key with no backslash is used unchanged, with OldPath left at sProfile.
            Dim sProperty As String = Right(oProperty.Key, Len(oProperty.Key) - Len(KeyPath)).Replace("\", "")
            newMap.Add(New RalleBex.RegistryUpgrades.UpgradeMapping With {.OldPath = OldPath, .OldProperty = sProperty, .NewPath = sProfile & "Custom", .NewProperty = oProperty.Value})
        Next

        Return newMap
    End Function
    ''' <summary>
    ''' Copies a single value. The old path is split on backslashes into the segment array
    ''' GetRegValue expects, with "" as the default. Any exception during the read or the write
    ''' returns False.
    ''' </summary>
    Private Function TransferRegKey(ByVal sOldPath As String, ByVal sOldProperty As String, ByVal sNewPath As String, ByVal sNewProperty As String) As Boolean
        Try
            clCommon.SaveReg(sNewPath, sNewProperty, clCommon.GetRegValue(sOldPath.Split("\"), sOldProperty, ""))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps a custom list name to item custom field slot 1, 2 or 3, or returns 0 when no entry
    ''' matches, its number is not one of the three configured fields, or parsing fails.
    ''' </summary>
    Public Function GetCustomFieldNumberID(ByVal strCustomListName As String) As Integer
        Try
            Dim sField As String
            Dim iCustomFieldNumber As Integer
            Dim sCustomFieldNumber() As String
            ' sCustomFields holds comma-separated "number|name" entries. The first entry whose
            ' text contains the trimmed name, ignoring case, wins.
            sCustomFieldNumber = Split(sCustomFields, ",")
            For Each sField In sCustomFieldNumber
                If InStr(sField.ToUpper, strCustomListName.ToUpper.Trim, CompareMethod.Text) Then
                    'We have found our value so return it
                    iCustomFieldNumber = CInt(sField.Split("|")(0))
                    Exit For
                End If
            Next
            ' The slots are checked in order 1, 2, 3, so if two slots share the same number the
            ' lower slot is returned.
            If iCustomFieldNumber > 0 Then
                If VALRALIA_OPTIONS.Accounting.Current.Items.custom_field_1 = iCustomFieldNumber Then
                    Return 1
                ElseIf VALRALIA_OPTIONS.Accounting.Current.Items.custom_field_2 = iCustomFieldNumber Then
                    Return 2
                ElseIf VALRALIA_OPTIONS.Accounting.Current.Items.custom_field_3 = iCustomFieldNumber Then
                    Return 3
                End If
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
