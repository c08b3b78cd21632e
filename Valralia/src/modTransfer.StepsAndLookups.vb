' Supports a transfer run by reconnecting a dropped MySQL connection, keeping a step-progress list
' view up to date, moving and listing profiles stored in the registry, shifting dates between
' timezones, and looking up per-customer values in the accounting database. The lookup entry
' points first test whether the record ID parses as an Integer and pass only integer IDs on to the
' database-backed helpers. Several helpers read a whole table into a module-level
' NameValueCollection on their first call and answer every later call from it, so results reflect
' the data as it stood at that first call. Most methods catch exceptions and return a neutral
' value instead of throwing.
Imports ADODB
Imports RalleBex.Common
Imports RalleBex.geConnectionParams
Imports RalleBex.Tables
Imports RalleBex.Tables.CYMELIA
Imports System.Security.Cryptography
Imports Microsoft.Win32

Partial Module modTransfer


    ' This is the default resolution compensation of 100 pixels.
    ' This means that we will shift all y coords by +- 100 pixels.

    Public Function CheckConnectionIsValid(ByVal oConnectionParams As RalleBex.geConnectionParams, ByRef bolConnectFailed As Boolean, ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef tscurrentstatus As IxraVel.TransferStatus, ByRef LogErrors As RalleBex.clsErrorLogging) As Boolean
        ' Only parameters whose runtime type name is "GEMysqlParams" are checked; any other type
        ' returns True at once. When the connection is not open, one reconnect is tried. A failure
        ' sets the ByRef flags and the module-wide bolGlobalCancel so the run stops, and returns
        ' False. An exception reaches the empty Catch, so the function ends without a Return and
        ' yields its default, False.
        Try
            If oConnectionParams.GetType().Name = "GEMysqlParams" Then

                If MYSQLDB._Connection_V2.State <> ConnectionState.Open Then
                    pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connecting
                    If Not MYSQLDB.NewConnect(oConnectionParams) Then

                        bolConnectFailed = True
                        bolGlobalCancel = True
                        tscurrentstatus = IxraVel.TransferStatus.CANCELLED
                        LogErrors.AddGenericError(Nothing, "modTransfer", Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.ERR, "Lost connection to MySQL Server, unable to reconnect")
                        Return False

                    Else

                        pwProgressWindow.CartConnectionImage.Image = My.Resources.plugs_connected
                        ' DoEvents lets the progress window repaint the connected image before the
                        ' transfer goes on.
                        Application.DoEvents()
                        LogErrors.AddGenericError(Nothing, "modTransfer", Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.FYI, "Lost connection to MySQL Server, reconnected")
                    End If
                End If
            End If
            Return True
        Catch ex As Exception

        End Try
    End Function

    Private Function ChangeStep(intStepID As Integer, lsvView As ComponentOwl.BetterListView.BetterListView, Optional tsCurrentStatus As IxraVel.TransferStatus = IxraVel.TransferStatus.NotSet) As Boolean

        ' intStepID is 1-based. Item intStepID-1 gets the image for the step just finished, and
        ' item intStepID, if it exists, is marked as processing. For example, with 3 items
        ' ChangeStep(2) sets the image on item 1 and marks item 2 as processing, while
        ' ChangeStep(3) marks nothing, because 3 < 3 is false. An intStepID out of range throws
        ' and falls through to the default False.
        Try
            With lsvView
                ' The status maps to an image: NotSet gives the passed image, SUCCESS gives the
                ' skipped image, and any other value gives the failed image.
                Select Case tsCurrentStatus
                    Case IxraVel.TransferStatus.NotSet
                        .Items(intStepID - 1).ImageIndex = _PASSED_IMAGE
                    Case IxraVel.TransferStatus.SUCCESS
                        .Items(intStepID - 1).ImageIndex = _SKIPPED_IMAGE
                    Case Else
                        .Items(intStepID - 1).ImageIndex = _FAILED_IMAGE
                End Select

                If intStepID < .Items.Count Then
                    .Items(intStepID).ImageIndex = _PROCESSING_IMAGE
                End If
                Application.DoEvents()
            End With

            Return True

        Catch ex As Exception


        End Try

    End Function
    Public Function SetupSteps(strProgressList() As String, ByRef lsvProgress As ComponentOwl.BetterListView.BetterListView) As Boolean
        ' Rebuilds the list from scratch, so any earlier items and columns are discarded. There is
        ' one row per string, in array order, which makes row index + 1 the step number ChangeStep
        ' expects.
        Try
            With lsvProgress
                Dim s As String
                Dim item1 As ComponentOwl.BetterListView.BetterListViewItem

                .Items.Clear()
                Dim colHeader As New ColumnHeader
                colHeader.Text = "MyHeader"
                colHeader.Name = "MyColumn1"
                colHeader.Width = .Width / 2

                .Columns.Clear()
                .Columns.Add(colHeader)
                ' This fixed width replaces the half-width value set on the header above.
                .Columns(0).Width = 200

                For Each s In strProgressList
                    item1 = New ComponentOwl.BetterListView.BetterListViewItem

                    .Items.Add(s)
                Next


                ' Set the view to Details
                .View = ComponentOwl.BetterListView.BetterListViewView.Details

            End With

            Application.DoEvents()

            Return True

        Catch ex As Exception


        End Try
    End Function
    Public Function GetCategoryID(Optional ByVal MYOB_Category As Integer = 0, Optional ByVal MagentoCategoryID As Integer = 0, Optional ByVal iProductID As Integer = 0) As Integer

        Dim strTemp As String

        ' The first argument takes priority. If it is positive, the second is never looked at, and
        ' if both are 0 the loop matches nothing and returns 0. The ";" and "," delimiters in the
        ' search patterns stop partial matches, so a search for 7 does not match "category-17;".
        Try

            If IsNothing(varCategoryIDList) Then
                Return 0
            End If

            For Each myvar As String In varCategoryIDList

                If MYOB_Category > 0 Then
                    ' Looking for a Magento ID here, based on the MYOB_Category passed in
                    If InStr(myvar, "category-" & MYOB_Category & ";") Then
                        ' Returns whatever comes before the first comma. For example, with an
                        ' entry "12,category-7;" and a first argument of 7, strTemp is "12" and
                        ' the result is 12. A non-numeric prefix returns 0.
                        strTemp = myvar.Substring(0, myvar.IndexOf(","))
                        If IsNumeric(strTemp) Then
                            Return Integer.Parse(strTemp)
                        Else
                            Return 0
                        End If
                    End If
                ElseIf MagentoCategoryID > 0 AndAlso InStr(myvar, "," & MagentoCategoryID & ";") Then
                    Try
                        ' Takes the text between the first "-" and the next ",". For example, with
                        ' an entry "category-7,12;" and MagentoCategoryID 12, strTemp is "7" and
                        ' the result is 7. A non-numeric value, or an entry with no "-", returns
                        ' -1.
                        strTemp = Split(Split(myvar, "-")(1), ",")(0)
                        If IsNumeric(strTemp) Then
                            Return Integer.Parse(strTemp)
                        Else
                            Return -1
                        End If
                    Catch ex As Exception
                        Return -1
                    End Try

                End If
            Next

            Return 0

        Catch ex As Exception
            Return 0
        End Try

    End Function
    Public Sub CheckResolution()
        Dim iHeight As Integer

        iHeight = Screen.PrimaryScreen.Bounds.Height


        ' Only an exact 1366x768 primary screen sets the compensation. Every other resolution
        ' leaves RESOLUTION_COMPENSATION as it was.
        If Screen.PrimaryScreen.Bounds.Width = 1366 And iHeight = 768 Then
            RESOLUTION_COMPENSATION = 100
        End If

    End Sub
    Public Function getProfiles(ByRef cmbComboBox As ComboBox) As Boolean
        Dim sProfiles As String
        Dim sReg() As String
        Dim item As String

        ' If no profile keys are found, ChangeToProfileSetup is run to move the older flat
        ' settings into Profiles\Profile1, and the list is read again. If it is still missing or
        ' empty, the user is told and End stops the whole application.
        sReg = clCommon.getRegKeyList(Registry.CurrentUser, "Profiles")

        If sReg Is Nothing Then
            ChangeToProfileSetup()
            sReg = clCommon.getRegKeyList(Registry.CurrentUser, "Profiles")
            If sReg Is Nothing OrElse sReg.Count = 0 Then
                MsgBox("Unable To setup profiles, please contact Contoso Support" & vbCrLf)
                End
            End If
        End If

        sProfiles = ""

        For Each item In sReg
            ' Mono's registry hands key names back in lower case; the rest of the program spells them "ProfileN".
            item = Replace(item, "Profile", "Profile", Compare:=CompareMethod.Text)
            'Get the profile name and guid together
            sProfiles = sProfiles & clCommon.GetRegValue({"Profiles", item}, ("Profile_Name"), item) & "," & item & ";"
        Next

        clCommon.LoadComboItemsFromArray(cmbComboBox, clCommon.Chop(sProfiles).Split(";"), "Profile" & PROFILE_ID)

    End Function
    Public Function ChangeToProfileSetup() As Boolean

        ' Runs only when the Profiles key is missing, so calling it again once setup is done
        ' changes nothing. Each of the ten listed top-level keys that exists is copied value by
        ' value under Profiles\Profile1 and then deleted. A failed CreateKey returns False
        ' straight away, which can leave the migration half done.
        Try
            Dim strRegValue() As String
            Dim item As String

            'Check if Profiles key is there, if not create it
            If Not clCommon.RegKeyExists(Registry.CurrentUser, "Profiles") Then
                'Create the Profiles Key
                If Not clCommon.CreateKey(Registry.CurrentUser, "", "Profiles") Then
                    Return False
                End If

                'Create a Profile1 key
                If Not clCommon.CreateKey(Registry.CurrentUser, "Profiles", "Profile1") Then
                    Return False
                End If


                'Get all Reg value names from PC
                For Each SubKey As String In Split("General;CUSTOM;FTP;MySQL;MYOB;Cart;Log;Gowifi;Pricing;CRM", ";")
                    If clCommon.RegKeyExists(Registry.CurrentUser, SubKey) Then
                        strRegValue = clCommon.getRegValueList(Registry.CurrentUser, SubKey)

                        'Create the subkey under Profile1
                        If Not clCommon.CreateKey(Registry.CurrentUser, "Profiles\Profile1", SubKey) Then
                            Return False
                        End If


                        For Each item In strRegValue
                            clCommon.moveRegValue(Registry.CurrentUser, SubKey, item, "Profiles\Profile1\" & SubKey)
                        Next
                        clCommon.deleteRegKey(Registry.CurrentUser, SubKey)
                    End If
                Next


            End If

            Return True

        Catch ex As Exception

            Return False

        End Try
    End Function
    Public Function ConvertToLocalTime(ByVal dSourceDate As Date, Optional sSrcTimezone As String = "GMT") As Object

        Try

            ' Converts from the "GMT Standard Time" zone to the machine's local zone, but only
            ' when the adjust_timezone option is set. If that zone ID is not found, or the
            ' conversion fails, the date comes back unchanged.
            If VALRALIA_OPTIONS.Transfers.adjust_timezone.Value Then
                Return TimeZoneInfo.ConvertTimeBySystemTimeZoneId(dSourceDate, "GMT Standard Time", TimeZoneInfo.Local.Id)
            Else
                Return dSourceDate
            End If


        Catch ex As Exception

            Return dSourceDate

        End Try


    End Function

    Public Function ConvertToGMT(ByVal dSourceDate As Date, Optional sSrcTimezone As String = "GMT") As Object

        Try

            ' Unlike ConvertToLocalTime, this reads the flag from the registry under the current
            ' profile's General key, with "0" as the default. VB converts the string to Boolean,
            ' so "0" is False and a non-zero number is True. A string that cannot convert throws,
            ' and the input date is returned.
            If clCommon.GetReg(sProfile & "General", "adjust_timezone", "0") Then
                ' ToUniversalTime treats a date of Unspecified kind as local time.
                Return dSourceDate.ToUniversalTime
            Else
                Return dSourceDate
            End If


        Catch ex As Exception

            Return dSourceDate

        End Try


    End Function
    Public Function getDeliveryStatus(ByVal sRecordID As String) As String

        ' IsInteger guards the implicit String-to-Integer conversion in the call below.
        If IsInteger(sRecordID) Then
            Return getDeliveryStatusMYOB19(sRecordID)
        Else
            Return ""
        End If

    End Function
    Private Function getDeliveryStatusMYOB19(ByVal iRecordID As Integer) As String

        Dim sQuery As String

        Dim sDeliveryStatusID_temp As String
        Dim oRS As Recordset


        sDeliveryStatusID_temp = VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_invoice_delivery

        Try
            ' check the type of export to be executed, lookup or actual value

            Select Case sDeliveryStatusID_temp
                ' With "U" the delivery ID comes from the customer's own record. The whole
                ' customer table is cached on the first such call, keyed "C" plus the
                ' CardRecordID, and a customer missing from the cache gives "".
                Case "U" ' Get it default value out of the customer record as specified

                    If nvcExistingMYOBCustomers Is Nothing Then
                        sQuery = "Select CardRecordID, InvoiceDeliveryID FROM MYOB.Customers ORDER BY CardRecordID"

                        oRS = MYOB_Database.GetRecordset(sQuery)
                        nvcExistingMYOBCustomers = New Specialized.NameValueCollection

                        Do Until oRS.EOF

                            nvcExistingMYOBCustomers.Add("C" & (oRS.Fields("CardRecordID").Value).ToString, (oRS.Fields("InvoiceDeliveryID").Value).ToString)
                            Application.DoEvents()
                            oRS.MoveNext()

                        Loop
                    End If

                    ' GetValues returns Nothing for a missing key, and (0) takes the first value
                    ' stored under that key.
                    If Not nvcExistingMYOBCustomers.GetValues(("C" & iRecordID)) Is Nothing Then
                        Return nvcExistingMYOBCustomers.GetValues("C" & iRecordID)(0)
                    End If

                    Return ""

                ' Any other setting value, including an empty one, is returned as the delivery
                ' status itself.
                Case Else ' Gotta be a blank default or someone's typed something in

                    ' return whatever the setting holds
                    Return sDeliveryStatusID_temp

            End Select


        Catch ex As Exception

            ' return whatever the setting holds
            Return sDeliveryStatusID_temp

        End Try

    End Function
    ''' <summary>
    ''' IsNumeric alone accepts values such as "3.5" or "99999999999". The TryParse step then
    ''' rejects anything that does not fit an Int32, so both of those give False.
    ''' </summary>
    Public Function IsInteger(ByVal sNumber As String) As Boolean
        Try

            Dim iTemp As Integer

            If IsNumeric(sNumber) Then
                If Integer.TryParse(sNumber, iTemp) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function getShipVia(ByVal sRecordID As String) As String

        ' Record IDs that parse as Integer use the MYOB19 lookup. All others go to the Brivodex
        ' lookup, which always returns "".
        If IsInteger(sRecordID) Then
            Return getShipViaMYOB19(sRecordID)
        Else
            Return getShipViaMYOBBrivodex(sRecordID)
        End If

    End Function
    Private Function getShipViaMYOB19(ByVal iRecordID As Integer) As String

        Dim sQuery As String
        Dim oRS As Recordset
        Dim sShipVia_Temp As String
        Dim iShipViaID As Integer

        sShipVia_Temp = VALRALIA_OPTIONS.Accounting.Current.Sales.ship_via
        iShipViaID = iRecordID
        Try
            ' check the type of export to be executed, lookup or actual value

            Select Case sShipVia_Temp
                ' This is a two-stage lookup. The customer's ShippingMethodID comes from one
                ' cache, keyed "C" plus the CardRecordID, and the method name comes from a second
                ' cache, keyed "SM" plus the ID. Each cache is loaded once.
                Case "U" ' Get it default value out of the customer record as specified

                    If nvcExistingMYOBCustomerShipping Is Nothing Then
                        sQuery = "Select CardRecordID, ShippingMethodID FROM MYOB.Customers ORDER BY CardRecordID"

                        oRS = MYOB_Database.GetRecordset(sQuery)
                        nvcExistingMYOBCustomerShipping = New Specialized.NameValueCollection

                        Do Until oRS.EOF

                            nvcExistingMYOBCustomerShipping.Add("C" & (oRS.Fields("CardRecordID").Value).ToString, (oRS.Fields("ShippingMethodID").Value).ToString)
                            Application.DoEvents()
                            oRS.MoveNext()

                        Loop
                    End If

                    If Not nvcExistingMYOBCustomerShipping.GetValues(("C" & iRecordID)) Is Nothing Then
                        ' The cached value is a String assigned to an Integer. An empty or
                        ' non-numeric value throws, and the Catch returns "".
                        iShipViaID = nvcExistingMYOBCustomerShipping.GetValues("C" & iRecordID)(0)
                    Else
                        Return ""
                    End If
                Case "*None"
                    Return ""
                Case Else ' Gotta be a blank default or someone's typed something in

                    ' return whatever the setting holds
                    Return sShipVia_Temp

            End Select

            ' An ID of 0 or less means no method, so the shipping-method table is not loaded.
            If iShipViaID > 0 Then
                ' Now get the ship method based on the ship method ID.

                If nvcShippingMethods Is Nothing Then
                    sQuery = "Select * FROM MYOB.ShippingMethods ORDER BY ShippingMethodID"

                    oRS = MYOB_Database.GetRecordset(sQuery)
                    nvcShippingMethods = New Specialized.NameValueCollection

                    Do Until oRS.EOF

                        nvcShippingMethods.Add("SM" & (oRS.Fields("ShippingMethodID").Value).ToString, (oRS.Fields("ShippingMethod").Value).ToString)
                        Application.DoEvents()
                        oRS.MoveNext()

                    Loop
                End If

                If Not nvcShippingMethods.GetValues(("SM" & iShipViaID)) Is Nothing Then
                    Return nvcShippingMethods.GetValues("SM" & iShipViaID)(0)
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        Catch ex As Exception

            Return ""

        End Try

    End Function
    ' Use this procedure to return the ID of the Pricing Level
    ' Based on the shopper group name as passed in
    Public Function GetPricingLevel(sShopperGroupName As String) As String

        Try

            Dim price As PriceLevel

            ' A blank or whitespace-only name returns "0", since the return type turns 0 into a
            ' String. A Nothing name throws and the Catch also returns "0".
            If Not sShopperGroupName.Trim.Length > 0 Then
                Return 0
            End If
            ' if nothing is in the collection lets set it up ready for this and subsequent lookups
            If nvcPricingLevels Is Nothing Then
                price = New PriceLevel
                price._ConnectedDatabase = MYOB_Database

                Dim orsData As Recordset = price.GetRecords
                nvcPricingLevels = New Specialized.NameValueCollection
                Dim iPricing As Integer = 0

                ' step through the MYOB price levels and build them into the collection
                Do Until orsData.EOF

                    ' Only create items from pricing levels
                    If Left(orsData.Fields("PriceLevelID").Value.ToString, 2) = "PL" Then
                        iPricing = iPricing + 1
                        nvcPricingLevels.Add("PL" & orsData.Fields("Description").Value.ToString, iPricing)
                    End If


                    Application.DoEvents()
                    orsData.MoveNext()

                Loop
            End If


            ' The NameValueCollection default constructor compares keys case-insensitively, so
            ' "retail" finds "Retail".
            If Not nvcPricingLevels.GetValues(("PL" & sShopperGroupName)) Is Nothing Then
                Return nvcPricingLevels.GetValues(("PL" & sShopperGroupName))(0)
            End If
            Return 0
        Catch ex As Exception
            ' return no pricing level
            Return 0

        End Try
    End Function
    Public Function getShipViaMYOBBrivodex(ByVal sRecordID As String) As String
        Return ""
    End Function
    Public Function getSalesperson(ByVal sRecordID As String) As SalesPerson
        ' Only the integer path queries the database. The non-integer path returns a newly
        ' constructed SalesPerson.
        If IsInteger(sRecordID) Then
            Return getSalesPersonMYOB19(sRecordID)
        Else
            Return getSalespersonMYOBBrivodex(sRecordID)
        End If
    End Function
    Private Function getSalesPersonMYOB19(ByVal iRecordID As String) As SalesPerson


        Dim oRS As Recordset

        Dim sSalesPerson_ID_Temp As String
        Dim sSalespersonFromRecord As String = ""
        Dim SalesPersonToUse As New SalesPerson


        sSalesPerson_ID_Temp = VALRALIA_OPTIONS.Accounting.Current.Sales.salesperson

        Try

            ' check the type of export to be executed, lookup or actual value
            Select Case True
                ' A numeric setting names one employee directly, so iRecordID is replaced with
                ' that ID and every customer gets the same salesperson. With "U", each customer's
                ' assigned salesperson is looked up through a join.
                Case IsNumeric(sSalesPerson_ID_Temp)
                    sSalespersonFromRecord = "Select CardRecordID, E.Lastname, E.Firstname FROM MYOB.Employees As E WHERE CardRecordID = " & sSalesPerson_ID_Temp & " "
                    iRecordID = Val(sSalesPerson_ID_Temp)
                Case sSalesPerson_ID_Temp = "U" ' Get it default value out of the customer record as specified
                    sSalespersonFromRecord = "Select C.CardRecordID, C.SalespersonID, E.Lastname, E.Firstname FROM MYOB.Customers As C JOIN MYOB.Employees As E On C.SalespersonID = E.EmployeeID ORDER BY C.CardRecordID"
                Case Else ' Gotta be a blank default or someone's typed something in
                    Return SalesPersonToUse
            End Select

            ' now find the Salesperson ID or first name based on the setting and the order
            If nvcExistingMYOBCustomerSalesperson Is Nothing Then

                oRS = MYOB_Database.GetRecordset(sSalespersonFromRecord)
                nvcExistingMYOBCustomerSalesperson = New Specialized.NameValueCollection

                Do While Not oRS.EOF
                    ' Lastname and Firstname are stored in one value, separated by a tab.
                    nvcExistingMYOBCustomerSalesperson.Add("C" & (oRS.Fields("CardRecordID").Value).ToString, (oRS.Fields("Lastname").Value).ToString & ControlChars.Tab & oRS.Fields("Firstname").Value)
                    Application.DoEvents()
                    oRS.MoveNext()

                Loop
            End If

            If Not nvcExistingMYOBCustomerSalesperson.GetValues(("C" & iRecordID)) Is Nothing Then

                ' The cache holds Lastname and Firstname separated by a tab, which is split back here.
                SalesPersonToUse.LastName = nvcExistingMYOBCustomerSalesperson.GetValues("C" & iRecordID)(0).Split(ControlChars.Tab)(0)
                SalesPersonToUse.FirstName = nvcExistingMYOBCustomerSalesperson.GetValues("C" & iRecordID)(0).Split(ControlChars.Tab)(1)

            End If

            Return SalesPersonToUse
        Catch ex As Exception
            ' Whatever was set on SalesPersonToUse before the exception is returned.
            Return SalesPersonToUse
        End Try

    End Function
    Private Function getSalespersonMYOBBrivodex(ByVal sRecordID As String) As SalesPerson
        Return New SalesPerson
    End Function
    Public Function getPaymentStatus(ByVal sRecordID As String) As MYOBTerms
        ' Only a positive integer ID reaches the database lookup. Non-integer, zero and negative
        ' IDs get a newly constructed MYOBTerms.
        If IsInteger(sRecordID) Then
            If Val(sRecordID) > 0 Then
                Return getPaymentStatusMYOB19(sRecordID)
            Else
                Return New MYOBTerms
            End If
        Else
            Return New MYOBTerms
        End If
    End Function

End Module
