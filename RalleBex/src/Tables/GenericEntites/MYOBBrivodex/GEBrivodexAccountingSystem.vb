' Connects the program's generic accounting-system layer to MYOB AccountRight data. Each read or
' write builds a CYMELIA_Brivodex helper (customer card, custom list, item, tax, sale, location or
' employee), gives it this object's _ConnectedDatabase, and converts between the helper's records
' and the generic GE entities. Department, manufacturer and tax-code lists are cached in fields
' and loaded lazily, as are the salesperson, card, email and shipping lookups used by the sales
' defaults. Read methods mostly wrap failures in a new exception, while write methods return False
' and copy the helper's log entries into _LogErrors. PutSale relies on the salesperson, ship-via
' and other values that LoadSaleDefaults places in the sale parameters.
Imports ADODB
Imports RalleBex.Tables.GenericEntites.MYOBBrivodex
Imports RalleBex.Tables.CYMELIA

Namespace Tables.GenericEntites.MYOBBrivodex
    ''' <summary>
    ''' Every data call copies _ConnectedDatabase into a fresh helper, so the connection must be
    ''' assigned before any Get or Put method is used; the cached lists below persist for the life
    ''' of the instance.
    ''' </summary>
    Public Class GEBrivodexAccountingSystem
        Inherits GEAccountingSystem

#Region "Lists"
        ''' <summary>
        ''' Department cache. GetDepartments rebuilds it and GetDepartment resets it to an empty
        ''' list. GetItems loads it only while it is Nothing and then hands it to the item query.
        ''' </summary>
        Protected clDepartments As List(Of GEDepartment)
        ''' <summary>
        ''' Manufacturer cache. GetManufacturers and GetManufacturer both reset it; GetItems loads
        ''' it only while it is Nothing and a manufacturer list ID is given.
        ''' </summary>
        Protected clManufacturers As List(Of GEManufacturer)
        ''' <summary>
        ''' Tax-code cache. GetTaxCodes fills it once and returns it on every later call;
        ''' PutCustomer and PutSale attach it to the record being stored.
        ''' </summary>
        Protected clTaxCodes As List(Of GETax)
#End Region

        ''' <summary>
        ''' Sets the display name, the accounting-system type and the logo that identify this
        ''' implementation to the generic layer.
        ''' </summary>
        Public Sub New()
            _AccountingName = "MYOB Accountright Live"
            _AccountingSystemID = GEAccountingSystem.AccountingSystemType.AccountrightBrivodex
            _Logo = My.Resources.accounting_myob_brivodex
        End Sub

#Region "Customer"
        ''' <summary>
        ''' Card object used only by PutCustomer, which replaces it with a new instance on every
        ''' call.
        ''' </summary>
        Protected clMYOBCustomer As CYMELIA_Brivodex.CustomerCard
        ''' <summary>
        ''' Runs the same query as GetCustomers and keeps only the first match. An empty or Nothing
        ''' result gives Nothing, and any failure is rethrown wrapped with the original as the inner
        ''' exception.
        ''' </summary>
        Public Overrides Function GetCustomer(oParams As GECustomerParams) As GECustomerEntity
            Dim clMasters As New CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")

            clMasters._ConnectedDatabase = Me._ConnectedDatabase
            Try
                Dim clCustomers As List(Of GECustomerEntity)
                clCustomers = clMasters.GetGenericCustomers(oParams)
                If Not IsNothing(clCustomers) AndAlso clCustomers.Count > 0 Then
                    GetCustomer = clCustomers(0)
                Else
                    GetCustomer = Nothing
                End If
            Catch ex As Exception
                Throw New Exception($"Unable to load Customer", ex)
            End Try
        End Function

        ''' <summary>
        ''' Returns whatever list the card helper builds from oParams, including Nothing, and wraps
        ''' any exception.
        ''' </summary>
        Public Overrides Function GetCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)
            Dim clMasters As New CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")

            clMasters._ConnectedDatabase = Me._ConnectedDatabase

            Try
                Return clMasters.GetGenericCustomers(oParams)
            Catch ex As Exception
                Throw New Exception($"Unable to load Customers", ex)
            End Try
        End Function
        ''' <summary>
        ''' Maps a generic customer onto a MYOB customer card and stores it. Returns True on
        ''' success. On a failed store it copies the available error entries into _LogErrors and
        ''' returns False, or throws if no entries can be found.
        ''' </summary>
        Public Overrides Function PutCustomer(NewCustomer As GECustomerEntity) As Boolean
            Try
                ' These throws are inside the Try, so the Catch at the end rewraps them as an
                ' "Unhandled Error" exception carrying the customer's entity number.
                If IsNothing(Me._ConnectedDatabase) Then
                    Throw New Exception($"Unable to Save Customer, no DB Connection set")
                End If
                If IsNothing(NewCustomer) Then
                    Throw New Exception($"Unable to Save Customer, no customer record received")
                End If

                ' Both branches build a new card, so no field values from a previous save are
                ' carried into this one.
                If IsNothing(clMYOBCustomer) Then
                    clMYOBCustomer = New CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                Else
                    clMYOBCustomer = New CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                End If

                ' Tax codes are fetched once and reused. If the fetch fails, the list stays
                ' Nothing and the next save tries again.
                If IsNothing(clTaxCodes) Then
                    clTaxCodes = Me.GetTaxCodes(New GETaxParams)
                End If

                clMYOBCustomer._ConnectedDatabase = Me._ConnectedDatabase

                ' The card is filled from the generic customer before the tax list is attached and
                ' before Store is called.
                clMYOBCustomer.LoadFromGECustomer(NewCustomer)
                clMYOBCustomer._TaxCodeList = clTaxCodes
                If clMYOBCustomer.Store(False, "", False) Then
                    Return True
                Else
                    ' The card's own log is preferred. Its entries are appended one at a time into
                    ' this object's _LogErrors.LogEntries array.
                    If Not IsNothing(clMYOBCustomer.__LogErrors) Then
                        If Not IsNothing(clMYOBCustomer.__LogErrors.LogEntries) Then
                            For Each oEntry In clMYOBCustomer.__LogErrors.LogEntries
                                Call clCommon.AddToArray(_LogErrors.LogEntries, oEntry)
                            Next
                        Else
                            Throw New Exception($"Unable to Save Customer to MYOB")
                        End If
                    Else
                        ' When the card has no log object, the connection's log is used instead.
                        ' If neither source holds entries, the save is reported by throwing.
                        If IsNothing(Me._ConnectedDatabase._LogErrors) Then
                            Throw New Exception($"Unable to Save Customer to MYOB")
                        Else
                            If Not IsNothing(Me._ConnectedDatabase._LogErrors.LogEntries) Then
                                For Each oEntry In Me._ConnectedDatabase._LogErrors.LogEntries
                                    Call clCommon.AddToArray(_LogErrors.LogEntries, oEntry)
                                Next
                            Else
                                Throw New Exception($"Unable to Save Customer to MYOB")
                            End If
                        End If
                    End If
                    ' Reached only after entries were copied, so a False return always comes with
                    ' logged reasons.
                    Return False
                End If
            Catch ex As Exception
                ' The entity number is used only to make the wrapped error message identify the
                ' customer; it stays blank when the customer or its number is Nothing.
                Dim sName As String = ""
                If Not IsNothing(NewCustomer) Then
                    If Not IsNothing(NewCustomer.entity_number) Then
                        sName = NewCustomer.entity_number
                    End If
                End If
                Throw New Exception($"Unhandled Error: Unable to Save Customer {sName}", ex)
            End Try
        End Function

        ''' <summary>
        ''' Asks the customer card helper to link an internal card ID with an external ID, using the
        ''' same error-reporting path as PutCustomer.
        ''' </summary>
        Public Overrides Function setCardExternalID(sInternalID As String, sExternalID As String) As Boolean
            ' This local variable shadows the clMYOBCustomer field, so the card object cached by
            ' PutCustomer is left untouched.
            Dim clMYOBCustomer As New CYMELIA_Brivodex.CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
            Try
                If IsNothing(Me._ConnectedDatabase) Then
                    Throw New Exception($"Unable to Update Card ID, no DB Connection set")
                End If

                clMYOBCustomer._ConnectedDatabase = Me._ConnectedDatabase
                If clMYOBCustomer.setCardID(sInternalID, sExternalID) Then
                    Return True
                Else
                    If Not IsNothing(clMYOBCustomer.__LogErrors) Then
                        If Not IsNothing(clMYOBCustomer.__LogErrors.LogEntries) Then
                            For Each oEntry In clMYOBCustomer.__LogErrors.LogEntries
                                Call clCommon.AddToArray(_LogErrors.LogEntries, oEntry)
                            Next
                        Else
                            Throw New Exception($"Unable to Update Card ID")
                        End If
                    Else
                        If IsNothing(Me._ConnectedDatabase._LogErrors) Then
                            Throw New Exception($"Unable to Update Card ID")
                        Else
                            If Not IsNothing(Me._ConnectedDatabase._LogErrors.LogEntries) Then
                                For Each oEntry In Me._ConnectedDatabase._LogErrors.LogEntries
                                    Call clCommon.AddToArray(_LogErrors.LogEntries, oEntry)
                                Next
                            Else
                                Throw New Exception($"Unable to Update Card ID")
                            End If
                        End If
                    End If
                    Return False
                End If
            Catch ex As Exception
                Throw New Exception($"Unhandled Error: Unable to update Card ID", ex)
            End Try
        End Function

#End Region

#Region "Department"

        ''' <summary>
        ''' Reads the custom-list ID from oParams.ItemCategory; a zero ID gives Nothing. Otherwise
        ''' only the first record returned for that list is loaded into a department.
        ''' </summary>
        Public Overrides Function GetDepartment(oParams As GEDepartmentParams) As GEDepartment
            ' Replacing the cache with an empty list means a later GetItems sees a non-Nothing
            ' list and does not reload departments.
            clDepartments = New List(Of GEDepartment)
            Dim clLists As New CYMELIA_Brivodex.CustomList With {._ConnectedDatabase = _ConnectedDatabase}
            Dim iCategoryListID As Integer
            Try
                iCategoryListID = oParams.ItemCategory
                If iCategoryListID = 0 Then
                    Return Nothing
                End If

                iCategoryListID = oParams.ItemCategory
                If iCategoryListID = 0 Then
                    Return Nothing
                End If

                Dim clRecordset As ADODB.Recordset
                ' Item-type custom-list records for the chosen list ID; an empty recordset (EOF at
                ' once) gives Nothing.
                clRecordset = clLists.GetRecords(CYMELIA.ListTypes.Item, iCategoryListID, "", False)

                If clRecordset.EOF Then
                    Return Nothing
                End If
                ' Only the recordset's current (first) row is read; further rows are ignored.
                Dim clDepartment As New GEMYOBBrivodexDepartment
                If clDepartment.LoadRecordset(clRecordset) Then
                    Return clDepartment
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New Exception($"Unable to load Department", ex)
            End Try
        End Function

        ''' <summary>
        ''' Loads every department row for the profile into clDepartments and returns that list.
        ''' Rows that fail to load are skipped.
        ''' </summary>
        Public Overrides Function GetDepartments(oParams As GEParams) As List(Of GEDepartment)
            Dim clLists As New CYMELIA_Brivodex.CustomList With
            {
                .Profile = oParams.Profile,
                .AppName = "Valralia",
                ._ConnectedDatabase = _ConnectedDatabase
            }

            Try
                Dim iCategoryListID As Integer = 0
                ' A missing or zero ItemCategory returns Nothing before the cache is touched, so
                ' clDepartments keeps its previous value.
                If Not IsNothing(oParams.ItemCategory) Then
                    iCategoryListID = oParams.ItemCategory
                End If
                If iCategoryListID = 0 Then
                    Return Nothing
                End If
                ' The cache is rebuilt from scratch, so departments from an earlier call do not
                ' accumulate.
                clDepartments = New List(Of GEDepartment)
                Dim clDepartmentsRecordset As ADODB.Recordset = clLists.getDepartments(oParams)
                If Not IsNothing(clDepartmentsRecordset) Then
                    ' An empty recordset returns Nothing but leaves clDepartments as the new empty
                    ' list.
                    If clDepartmentsRecordset.EOF Then
                        Return Nothing
                    End If
                    While Not clDepartmentsRecordset.EOF
                        Dim clDepartment As New GEMYOBBrivodexDepartment
                        ' A row that LoadRecordset rejects is skipped, not treated as an error.
                        If clDepartment.LoadRecordset(clDepartmentsRecordset) Then
                            clDepartments.Add(clDepartment)
                        End If
                        clDepartmentsRecordset.MoveNext()
                        ' DoEvents keeps the Windows Forms message loop running while long lists
                        ' are read.
                        Application.DoEvents()
                    End While
                    Return clDepartments
                Else
                    ' A Nothing recordset is reported as an exception that names the list ID, and
                    ' the Catch below wraps it.
                    Throw New Exception("Can't retreive department list from MYOB, using list " & iCategoryListID)
                End If
            Catch ex As Exception
                Throw New Exception($"Unable to load Departments", ex)
            End Try
        End Function

#End Region

#Region "Item"

        Public Overrides Function GetItem(oParams As GEItemParams) As GEItem
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Loads items from MYOB, first making sure the department and manufacturer lists are
        ''' available to resolve item categories and makers. Returns Nothing on failure, with the
        ''' reason logged rather than thrown.
        ''' </summary>
        Public Overrides Function GetItems(oParams As GEItemParams) As List(Of GEItem)
            Dim clMYOBItem As New CYMELIA_Brivodex.Item
            clMYOBItem._ConnectedDatabase = Me._ConnectedDatabase

            Try

                ' GetDepartments gets the same parameters. It can leave clDepartments as Nothing,
                ' for example when ItemCategory is zero.
                If IsNothing(clDepartments) Then
                    Call Me.GetDepartments(oParams)
                End If
                ' Manufacturers load only when none are cached and ManufacturerListID is above
                ' zero. The call passes ItemManufacturer, which GetManufacturers uses as its list
                ' ID.
                If IsNothing(clManufacturers) AndAlso (Not IsNothing(oParams.ManufacturerListID) AndAlso oParams.ManufacturerListID > 0) Then
                    Call Me.GetManufacturers(New GEManufacturerParams With {.ManufacturerListID = oParams.ManufacturerListID, .ItemManufacturer = oParams.ItemManufacturer, .Profile = oParams.Profile})
                End If

                ' Caller-supplied category and manufacturer lists take priority; the caches fill
                ' only empty slots.
                If IsNothing(oParams.Categories) Then
                    oParams.Categories = clDepartments
                End If
                If IsNothing(oParams.Manufacturers) Then
                    oParams.Manufacturers = clManufacturers
                End If

                Dim clItem As New GEMYOBBrivodexItem
                ' The helper runs the item query using the filled-in parameters.
                Dim clItems As List(Of GEItem) = clMYOBItem.GetGenericItems(oParams)
                ' A Nothing result comes with the helper's log entries copied into _LogErrors, and
                ' Nothing is still returned.
                If IsNothing(clItems) Then
                    If Not IsNothing(clMYOBItem.__LogErrors) Then
                        If Not IsNothing(clMYOBItem.__LogErrors.LogEntries) Then
                            For Each oEntry In clMYOBItem.__LogErrors.LogEntries
                                Call clCommon.AddToArray(_LogErrors.LogEntries, oEntry)
                            Next
                        End If
                    End If
                End If

                GetItems = clItems

            Catch ex As Exception
                ' Exceptions are logged as major errors rather than rethrown, so callers must
                ' check for Nothing.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MajorError, $"Unhandled error loading Items", "")
                Return Nothing

            End Try
        End Function

        ''' <summary>
        ''' Builds the filter conditions for the item query: active, sold items that have a value in
        ''' the category custom list, and, when a sync date is given, only items modified since
        ''' then.
        ''' </summary>
        Public Overrides Function GetItemCriteria(iCategoryListID As Integer, iParentSkuFieldID As Integer, dLastSyncdate As Date?) As List(Of String)
            Try
                Dim sCriteria As New List(Of String)
                sCriteria.Add("IsActive eq true")
                sCriteria.Add("IsSold eq true")
                ' With list 2 and parent-SKU field 5 the condition is "(CustomList2 ne null or
                ' CustomField5 ne null)"; with no parent-SKU field it is just "CustomList2 ne
                ' null".
                If iParentSkuFieldID > 0 Then
                    sCriteria.Add($"(CustomList{iCategoryListID.ToString} ne null or CustomField{iParentSkuFieldID.ToString} ne null)")
                Else
                    sCriteria.Add($"CustomList{iCategoryListID.ToString} ne null")
                End If
                If Not IsNothing(dLastSyncdate) Then


                    ' The sync date is formatted and parsed again. Date.Parse gives an
                    ' unspecified-kind value, which ToUniversalTime treats as local time and
                    ' shifts to UTC.
                    Dim dSyncDate As Date = Date.Parse(clCommon.MYSQLDateTime(dLastSyncdate.Value))
                    Dim dSyncGMT As Date = dSyncDate.ToUniversalTime
                    ' Spaces in the formatted UTC text are replaced by "T" before it is wrapped in
                    ' the datetime'...' literal.
                    sCriteria.Add("LastModified ge datetime'" & $"{clCommon.MYSQLDateTime(dSyncGMT)}".Trim.Replace(" ", "T") & "'")

                End If
                Return sCriteria

            Catch ex As Exception
                ' Any failure returns an empty list, so the query runs without these conditions
                ' rather than failing.
                Return New List(Of String)
            End Try

        End Function

        ''' <summary>
        ''' Builds a single condition selecting sales dated on or after dEarliestDate, formatted by
        ''' clCommon.MYSQLDate; a failure gives an empty list.
        ''' </summary>
        Public Overrides Function getAccountingSalesCriteria(dEarliestDate As Date) As List(Of String)
            Try
                Dim clCriteria As New List(Of String)
                clCriteria.Add($"Date ge datetime'{clCommon.MYSQLDate(dEarliestDate)}'")

                Return clCriteria
            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Function

        ''' <summary>
        ''' Surcharge items are active, sold and not inventoried, which separates them from the
        ''' stock items that GetItemCriteria selects.
        ''' </summary>
        Public Overrides Function GetSurchargeCriteria() As List(Of String)
            Try
                Dim sCriteria As New List(Of String)
                sCriteria.Add("IsActive eq true")
                sCriteria.Add("IsSold eq true")
                sCriteria.Add("IsInventoried eq false")
                Return sCriteria

            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Function

        Public Overrides Function PutItem(NewItem As GEItem) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Fills clItem.mainImage.encoded_image from MYOB. Returns True when there is no main image
        ''' to fetch, and False only if fetching or assigning fails.
        ''' </summary>
        Public Overrides Function getItemPhoto(ByRef clItem As GEItem) As Boolean
            Try
                ' An item with no main image counts as success, since there is nothing to
                ' download.
                If IsNothing(clItem.mainImage) Then
                    Return True
                End If

                Dim clItemMasters As New CYMELIA_Brivodex.Item
                clItemMasters._ConnectedDatabase = Me._ConnectedDatabase

                ' The photo is looked up by the image's uid, and the returned string is stored
                ' unchanged on the item's image object.
                Dim sImageData As String = clItemMasters.getPhoto(clItem.mainImage.uid)
                clItem.mainImage.encoded_image = sImageData
                Return True

            Catch ex As Exception
                Return False

            End Try
        End Function


#End Region

#Region "Manufacturer"

        ''' <summary>
        ''' Like GetDepartment, but the list ID comes from oParams.ItemManufacturer. The first
        ''' record becomes a manufacturer, and clManufacturers is reset to empty as a side effect.
        ''' </summary>
        Public Overrides Function GetManufacturer(oParams As GEManufacturerParams) As GEManufacturer
            clManufacturers = New List(Of GEManufacturer)

            Dim clLists As New CYMELIA_Brivodex.CustomList With {._ConnectedDatabase = _ConnectedDatabase}
            Dim iManufacturerListID As Integer
            Dim sCriteria As String
            Try
                iManufacturerListID = oParams.ItemManufacturer
                If iManufacturerListID = 0 Then
                    Return Nothing
                End If

                iManufacturerListID = oParams.ItemManufacturer
                If iManufacturerListID = 0 Then
                    Return Nothing
                End If

                sCriteria = "WHERE CustomListID = " & iManufacturerListID

                Dim clRecordset As ADODB.Recordset
                clRecordset = clLists.GetRecords(CYMELIA.ListTypes.Item, iManufacturerListID, "", False)

                If clRecordset.EOF Then
                    Return Nothing
                End If
                Dim clManufacturer As New GEMYOBBrivodexManufacturer
                If clManufacturer.LoadRecordset(clRecordset) Then
                    ' The external ID is copied from the CustomListID column of the row just
                    ' loaded.
                    clManufacturer.externalIdField = clRecordset.Fields!CustomListID.Value
                    Return clManufacturer
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New Exception($"Unable to load Manufacturer", ex)
            End Try
        End Function

        ''' <summary>
        ''' Loads every manufacturer row for the profile into clManufacturers and returns it. A zero
        ''' ItemManufacturer or an empty recordset gives Nothing.
        ''' </summary>
        Public Overrides Function GetManufacturers(oParams As GEManufacturerParams) As List(Of GEManufacturer)
            clManufacturers = New List(Of GEManufacturer)
            Try
                Dim clLists As New CYMELIA_Brivodex.CustomList With
                {
                   .Profile = oParams.Profile,
                   .AppName = "Valralia",
                   ._ConnectedDatabase = _ConnectedDatabase
               }
                Try
                    Dim iCategoryListID As Integer = 0
                    ' ItemManufacturer, not ManufacturerListID, decides whether anything is
                    ' loaded.
                    If Not IsNothing(oParams.ItemManufacturer) Then
                        iCategoryListID = oParams.ItemManufacturer
                    End If
                    If iCategoryListID = 0 Then
                        Return Nothing
                    End If
                    clManufacturers = New List(Of GEManufacturer)
                    Dim clManufacturersRecordset As ADODB.Recordset = clLists.getManufacturers(oParams)
                    If Not IsNothing(clManufacturersRecordset) Then
                        If clManufacturersRecordset.EOF Then
                            Return Nothing
                        End If
                        While Not clManufacturersRecordset.EOF
                            Dim clManufacturer As New GEMYOBBrivodexManufacturer
                            If clManufacturer.LoadRecordset(clManufacturersRecordset) Then
                                clManufacturers.Add(clManufacturer)
                            End If
                            clManufacturersRecordset.MoveNext()
                            Application.DoEvents()
                        End While
                        Return clManufacturers
                    Else
                        Throw New Exception("Can't retrieve Manufacturer list from MYOB, using list " & iCategoryListID)
                    End If
                Catch ex As Exception
                    Throw New Exception($"Unable to load Manufacturers", ex)
                End Try
            Catch ex As Exception
                Throw New Exception($"Unable to load Manufacturers", ex)
            End Try
        End Function
        ''' <summary>
        ''' Fills _PriceLevelMap from "&lt;TempPath&gt;\&lt;Profile&gt;pricelevelmap.txt", the file
        ''' setPricingLevels writes. Keys are PriceLevelA to PriceLevelF. Without the file, each
        ''' level maps to its own name under both its PriceLevel and PL key.
        ''' </summary>
        Protected Overrides Function LoadPriceLevels(oParams As GEParams) As Boolean
            Try
                Dim bReturn As Boolean = True

                '1.  Read the price Level Map into a name-value collection
                If clCommon.FileExists(oParams.TempPath & "\" & oParams.Profile & "pricelevelmap.txt") Then
                    Dim strDump As System.IO.StreamReader
                    Try
                        strDump = System.IO.File.OpenText(oParams.TempPath & "\" & oParams.Profile & "pricelevelmap.txt")
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to open Price Level Map  (" & oParams.TempPath & "\" & oParams.Profile & "pricelevelmap.txt) for reading", "")
                        Return False
                    End Try

                    Dim line As String
                    Dim iPricelevelMap As Integer
                    Dim iErrors As Integer = 0
                    ' Clearing first means a reload from the file replaces the map rather than
                    ' adding to it.
                    _PriceLevelMap.Clear()

                    ' The counter starts at 64 and is raised before each use, so the first key
                    ' uses Chr(65) = "A" and the last uses Chr(70) = "F".
                    iPricelevelMap = 64
                    ' At most six lines are read. Extra lines are ignored, and keys follow line
                    ' order, not the text before the pipe.
                    While strDump.Peek <> -1 And iPricelevelMap < 70
                        iPricelevelMap += 1
                        Try
                            line = strDump.ReadLine
                            If (InStr(line, "|") > 0) Then
                                ' A first line of "PriceLevelA|Retail" stores "Retail" under
                                ' PriceLevelA. A line with no pipe maps its level to its own name.
                                _PriceLevelMap.Add("PriceLevel" & Chr(iPricelevelMap), line.Split("|")(1))
                            Else
                                _PriceLevelMap.Add("PriceLevel" & Chr(iPricelevelMap), "PriceLevel" & Chr(iPricelevelMap))
                            End If

                        Catch ex As Exception
                            iErrors += 1
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to read " & iErrors & " from Price Level Map", "")
                            bReturn = False
                        End Try
                    End While
                    ' If the file has fewer than six lines, the remaining levels are padded with
                    ' identity entries, so all six keys exist after a successful read.
                    While iPricelevelMap < 70
                        iPricelevelMap += 1
                        _PriceLevelMap.Add("PriceLevel" & Chr(iPricelevelMap), "PriceLevel" & Chr(iPricelevelMap))
                    End While

                    Try
                        strDump.Close()
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to close  Price Level Map (" & oParams.TempPath & "\" & oParams.Profile & "magento_category_cache.txt) after reading", "")
                        Return False
                    End Try
                Else
                    ' Without the file, both key styles are added. For example, "PLC" and
                    ' "PriceLevelC" both map to "PriceLevelC".
                    If IsNothing(_PriceLevelMap) Then
                        _PriceLevelMap = New Dictionary(Of String, String)
                    End If

                    For iPLevel As Integer = 65 To 70
                        _PriceLevelMap.Add("PriceLevel" & Chr(iPLevel), "PriceLevel" & Chr(iPLevel))
                        _PriceLevelMap.Add("PL" & Chr(iPLevel), "PriceLevel" & Chr(iPLevel))

                    Next
                End If

                Return bReturn

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, $"Unhandled Error", "")
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Writes the current price-level map to
        ''' "&lt;TempPath&gt;\&lt;Profile&gt;pricelevelmap.txt" as six lines in the "key|value" form
        ''' that LoadPriceLevels reads back. Returns False if the file cannot be opened or closed.
        ''' </summary>
        Public Overrides Function setPricingLevels(oParams As GEParams) As Boolean
            Try

                Dim bReturn As Boolean = True

                Dim strDump As System.IO.StreamWriter
                Try
                    strDump = New System.IO.StreamWriter(oParams.TempPath & "\" & oParams.Profile & "pricelevelmap.txt")
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to open Price Level Map  (" & oParams.TempPath & "\" & oParams.Profile & "pricelevelmap.txt) for writing", "")
                    Return False
                End Try

                Dim line As String
                Dim iPricelevelMap As Integer


                iPricelevelMap = 65
                While iPricelevelMap <= 70

                    Try
                        ' A missing key raises an exception, and the level's own name is written
                        ' instead, so the file always has exactly six lines.
                        line = _PriceLevelMap("PriceLevel" & Chr(iPricelevelMap))
                    Catch ex As Exception
                        line = "PriceLevel" & Chr(iPricelevelMap)
                    End Try

                    ' For example, a map entry PriceLevelB → "Wholesale" is written as
                    ' "PriceLevelB|Wholesale".
                    strDump.WriteLine("PriceLevel" & Chr(iPricelevelMap) & "|" & line)

                    iPricelevelMap += 1
                End While

                Try
                    strDump.Close()
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to close  Price Level Map (" & oParams.TempPath & "\" & oParams.Profile & "pricelevelmap.txt) after writing", "")
                    bReturn = False
                End Try

                Return bReturn

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, $"Unhandled Error", "")
                Return False
            End Try
        End Function

#End Region

#Region "Payment"


        ''' <summary>
        ''' Returns the payment list built by the customer-payment helper. A Nothing result or any
        ''' failure becomes an exception wrapped twice with the same message.
        ''' </summary>
        Public Overrides Function GetPayments(oParams As GEPaymentParams) As List(Of GEPayment)
            Dim clPayments As New List(Of GEPayment)
            Try
                ' This helper comes from the CYMELIA namespace rather than CYMELIA_Brivodex,
                ' unlike the other helpers here.
                Dim clCustomerPayments As New CYMELIA.CustomerPayment("MYOB.CustomerPayment", "AccountNumber", "MYOB.Import_Categories")
                clCustomerPayments._ConnectedDatabase = Me._ConnectedDatabase

                Try
                    clPayments = clCustomerPayments.GetGenericPayments(oParams)
                    If Not IsNothing(clPayments) Then
                        Return clPayments
                    Else
                        Throw New Exception("Can't retrieve Payments list from MYOB")
                    End If
                Catch ex As Exception
                    Throw New Exception($"Unable to load Payments", ex)

                End Try
            Catch ex As Exception
                Throw New Exception($"Unable to load Payments", ex)
            End Try

        End Function

#End Region

#Region "Tax Codes"

        ''' <summary>
        ''' Returns the cached list whenever it exists, so oParams only affects the first successful
        ''' load.
        ''' </summary>
        Public Overrides Function GetTaxCodes(oParams As GETaxParams) As List(Of GETax)
            If Not IsNothing(clTaxCodes) Then
                Return clTaxCodes
            End If

            Dim clMYOBTax As New CYMELIA_Brivodex.Tax
            clMYOBTax._ConnectedDatabase = Me._ConnectedDatabase
            Try
                clTaxCodes = clMYOBTax.GetGenericItems(oParams)
                Return clTaxCodes
            Catch ex As Exception
                ' On failure it returns Nothing and leaves the cache empty, so the next call
                ' queries again.
                Return Nothing
            End Try
        End Function


#End Region

#Region "Sales"
#Region "Importing Sales"

        Public Overrides Function GetSale(oParams As GESaleParams) As GESale
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns the generic sales that the sale helper builds from oParams.
        ''' </summary>
        Public Overrides Function GetSales(oParams As GESaleParams) As List(Of GESale)
            Dim clMYOBSale As New CYMELIA_Brivodex.BrivodexSale("MYOB.Sales", "SaleID", "MYOB.Sales", New Object)
            clMYOBSale._ConnectedDatabase = Me._ConnectedDatabase
            Try
                Return clMYOBSale.getGenericSales(oParams)

            Catch ex As Exception

                ' The rethrown exception copies ex's message and takes ex's own inner exception,
                ' so ex itself is not part of the new chain.
                Throw New Exception(ex.Message, ex.InnerException)

            End Try
        End Function
#End Region

#Region "Puting Sales"

        ''' <summary>
        ''' Converts a generic website order into a MYOB item sale, one line per item, and stores
        ''' it. Returns True when stored; every failure is logged and gives False rather than an
        ''' exception.
        ''' </summary>
        Public Overrides Function PutSale(oWebsiteOrder As GESale, oParams As GESaleParams) As Boolean
            Try
                Dim iItems As Integer = 0

                Dim clSale As CYMELIA_Brivodex.BrivodexSale = Nothing
                Dim clLine As CYMELIA_Brivodex.BrivodexItemSaleLine = Nothing

                ' A non-empty service list marks the order as a service sale. A non-empty item
                ' list then overrides that, and only that case creates a sale object.
                If Not IsNothing(oWebsiteOrder.service_list) Then
                    If oWebsiteOrder.service_list.Count > 0 Then
                        oWebsiteOrder.sale_type = GESaleType.ServiceSale
                    End If
                End If
                If Not IsNothing(oWebsiteOrder.item_list) Then
                    If oWebsiteOrder.item_list.Count > 0 Then
                        clSale = New CYMELIA_Brivodex.ItemSale
                        clLine = New CYMELIA_Brivodex.BrivodexItemSaleLine
                        oWebsiteOrder.sale_type = GESaleType.ItemSale
                    End If
                End If

                ' With no item lines there is no sale object, so service-only or empty orders are
                ' logged and rejected here.
                If IsNothing(clSale) Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MajorError, $"No sale lines detected, unable to determine sale type", $"Order: {oWebsiteOrder.document_number}")
                    Return False
                End If

                clSale._ConnectedDatabase = Me._ConnectedDatabase

                ' Tax codes must be present before Store, which receives them through
                ' _TaxCodeList.
                If IsNothing(clTaxCodes) Then
                    clTaxCodes = GetTaxCodes(New GETaxParams)
                End If

                With oWebsiteOrder
                    ' With header "W" and document number "1234", "000000" & "1234" gives
                    ' "0000001234", and Right(…, 7) gives "0001234", so external_id becomes
                    ' "W0001234". An existing external_id is kept.
                    If IsNothing(.external_id) AndAlso Not IsNothing(.document_number) Then
                        .external_id = oParams.Header & Right("000000" & .document_number, 7)
                    End If
                    ' The job number from the parameters is only a fallback for orders without
                    ' one.
                    If IsNothing(.job_number) Then
                        .job_number = oParams.JobID
                    End If
                End With

                For iItems = 0 To oWebsiteOrder.item_list.Count - 1
                    If Not IsNothing(oWebsiteOrder.item_list(iItems).item_bin_location_name) Then
                    End If
                Next

                ' These values come from the parameters that LoadSaleDefaults prepares: sale
                ' status, salesperson and ship-via.
                oWebsiteOrder.sale_status = oParams.SaleStatus

                If Not IsNothing(oParams.SalesPerson) Then
                    With oWebsiteOrder
                        .salesperson_id = oParams.SalesPerson.ID
                        .salesperson_first_name = oParams.SalesPerson.FirstName
                        .salesperson_last_name = oParams.SalesPerson.LastName
                    End With
                End If

                ' An empty ShipVia, which getShipVia also returns for "*None", leaves the order's
                ' own shipping method in place.
                If oParams.ShipVia <> "" Then
                    oWebsiteOrder.shipping_method_name = oParams.ShipVia
                End If

                ' Lines are reordered before conversion, so the MYOB line order follows
                ' ReorderLines and the ReorderInvoiceLines setting.
                oWebsiteOrder.item_list = Me.ReorderLines(oWebsiteOrder.item_list, oParams.ReorderInvoiceLines)

                clLine._ConnectedDatabase = Me._ConnectedDatabase
                ' Only the first line object is loaded from the sale header. Each line is then
                ' filled from its item, and the same parameters and this system object are passed
                ' so it can resolve codes.
                If clLine.LoadFromGESale(oWebsiteOrder, Me, oParams, _LogErrors) Then
                    For Each clItem As GESaleItem In oWebsiteOrder.item_list
                        If clLine.LoadFromGESaleItem(clItem, Me, oParams) Then
                            ' Any line with a positive AmountPaid makes the sale record a payment
                            ' as well.
                            If clLine.AmountPaid > 0 Then
                                clSale.AddPayment = True
                            End If
                            clSale.AddLine(clLine)

                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to load lines from sale " & _ConnectedDatabase._Connection.Errors(0).Description, $"Order: {oWebsiteOrder.document_number}")
                            Return False
                        End If
                        ' For item sales a new line object is created for the next item rather
                        ' than refilling the one just added; it then gets its connection on the
                        ' next line.
                        Select Case oWebsiteOrder.sale_type
                            Case GESaleType.ItemSale
                                clLine = New CYMELIA_Brivodex.BrivodexItemSaleLine
                            Case GESaleType.ServiceSale
                        End Select
                        clLine._ConnectedDatabase = Me._ConnectedDatabase

                    Next

                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to load sale from generic record", $"Order: {oWebsiteOrder.document_number}")
                    Return False
                End If

                ' The sale's log is cleared before storing, so only errors from this Store are
                ' copied to _LogErrors if it fails.
                clSale.__LogErrors.ResetLog()
                clSale._TaxCodeList = Me.clTaxCodes
                ' On failure, the sale's log entries and the connection's first error description
                ' are both added to _LogErrors before False is returned.
                If clSale.Store(True, "", False) Then
                    Return True

                Else
                    If Not IsNothing(clSale.__LogErrors) Then
                        If Not IsNothing(clSale.__LogErrors.LogEntries) Then
                            For Each oEntry In clSale.__LogErrors.LogEntries
                                Call clCommon.AddToArray(_LogErrors.LogEntries, oEntry)
                            Next
                        End If
                    End If

                    If Not IsNothing(Me._ConnectedDatabase._Connection) Then
                        If Not IsNothing(Me._ConnectedDatabase._Connection.Errors) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, _ConnectedDatabase._Connection.Errors(0).Description, $"Order: {oWebsiteOrder.document_number}")
                        End If
                    End If

                    Return False
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving sale to MYOB", $"Order: {oWebsiteOrder.document_number}")
                Return False

            End Try
        End Function
#End Region

        ''' <summary>
        ''' Copies the MYOB sales and customer options into the sale parameters, runs the base
        ''' defaults, then resolves the salesperson, ship-via, printing status, job and category for
        ''' this sale. Any failure gives False.
        ''' </summary>
        Public Overrides Function LoadSaleDefaults(ByRef clWebsiteSale As GESale, ByRef oParams As GESaleParams, clValraliaOptions As RegOptions.clsApplicationOptions) As Boolean
            Try
                Dim sFilePath As String = PROFILE & "\"
                ' These five values are set before the base call, so the base LoadSaleDefaults
                ' runs with them already in oParams.
                oParams.CouponItem = clValraliaOptions.Accounting.MYOBBrivodex.Sales.coupon_item
                oParams.FreightAsItem = clValraliaOptions.Accounting.MYOBBrivodex.Sales.freight_as_item
                oParams.FreightItem = clValraliaOptions.Accounting.MYOBBrivodex.Sales.freight_item
                oParams.DefaultTaxCode = clValraliaOptions.Accounting.MYOBBrivodex.Customers.cust_taxcode
                oParams.CustomerTaxCode = clValraliaOptions.Accounting.MYOBBrivodex.Customers.cust_taxcode

                MyBase.LoadSaleDefaults(clWebsiteSale, oParams, clValraliaOptions)


                ' Locations are loaded only when the caller has not supplied them.
                If IsNothing(oParams.LocationList) Then
                    oParams.LocationList = Me.LoadLocations(oParams)

                End If
                Dim clSalesPerson As SalesPerson
                Dim sShipVia As String


                ' The configured salesperson value is resolved against the sale's customer; "U"
                ' means the salesperson on the customer's card.
                clSalesPerson = Me.getSalesperson(clValraliaOptions.Accounting.MYOBBrivodex.Sales.salesperson, clWebsiteSale.customer_entity)
                oParams.SalesPerson = clSalesPerson

                sShipVia = Me.getShipVia(clValraliaOptions.Accounting.MYOBBrivodex.Sales.ship_via, clWebsiteSale.customer_entity, oParams)
                oParams.ShipVia = sShipVia

                ' Printing status uses the same "U" convention: take it from the customer's card,
                ' otherwise use the configured value.
                clWebsiteSale.printing_status = getDeliveryStatus(clValraliaOptions.Accounting.MYOBBrivodex.Sales.invoice_invoice_delivery, clWebsiteSale.customer_entity, oParams)
                ' A configured job ID is applied only when the sale has no job number yet.
                If IsNothing(clWebsiteSale.job_number) And Not IsNothing(clValraliaOptions.Accounting.MYOBBrivodex.Sales.job_id) Then
                    clWebsiteSale.job_number = clValraliaOptions.Accounting.MYOBBrivodex.Sales.job_id
                End If
                clWebsiteSale.category_name = clValraliaOptions.Accounting.MYOBBrivodex.Sales.category_text
                Return True

            Catch ex As Exception
                Return False

            End Try
        End Function
        ''' <summary>
        ''' Builds _TaxCodeList as tax code → rate from every MYOB tax code. Returns False without a
        ''' connection or on any error, such as a repeated code.
        ''' </summary>
        Protected Overrides Function LoadTaxRates(oParams As GESaleParams) As Boolean
            Try
                If Not IsNothing(_ConnectedDatabase) Then
                    Dim sTaxCodeFileName As String
                    If Not IsNothing(oParams.DefaultTaxCode) Then
                        sTaxCodeFileName = oParams.DefaultTaxCode
                    End If
                    Dim clMTax As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode)


                    Dim clMYOBTax As New CYMELIA_Brivodex.Tax
                    clMYOBTax._ConnectedDatabase = Me._ConnectedDatabase

                    ' The full paged collection of tax codes is requested with empty arguments.
                    clMTax = clMYOBTax.GetDataObject("", "")

                    ' When no codes come back, _TaxCodeList keeps whatever it held before and the
                    ' method still returns True.
                    If clMTax.Count > 0 Then
                        _TaxCodeList = New Dictionary(Of String, Double)
                        For Each oVal In clMTax.Items()
                            _TaxCodeList.Add(oVal.Code, oVal.Rate)
                            Application.DoEvents()

                        Next


                    End If
                Else
                    Return False
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try


        End Function
        ''' <summary>
        ''' Returns MYOB locations keyed by LocationIdentification. It gives an empty dictionary
        ''' when there is no connection or on any error, such as two locations with the same
        ''' identification.
        ''' </summary>
        Protected Function LoadLocations(oParams As GESaleParams) As Dictionary(Of String, CYMELIA.Location)
            Try
                Dim clLocations As New Dictionary(Of String, CYMELIA.Location)
                If Not IsNothing(Me._ConnectedDatabase) Then
                    Dim clMLocations As New CYMELIA_Brivodex.Location
                    clMLocations._ConnectedDatabase = Me._ConnectedDatabase

                    ' The lookup uses a new, empty GESaleParams, so nothing in oParams filters the
                    ' locations.
                    Dim clMLocs As List(Of CYMELIA.Location) = clMLocations.getLocations(New GESaleParams)

                    For Each clLoc As CYMELIA.Location In clMLocs
                        clLocations.Add(clLoc.LocationIdentification, clLoc)
                    Next

                Else
                    Return clLocations
                End If
                Return clLocations
            Catch ex As Exception
                Return New Dictionary(Of String, CYMELIA.Location)
            End Try

        End Function
        ''' <summary>
        ''' Resolves the configured salesperson value. A known employee UID returns that employee,
        ''' and "U" returns the employee whose UID is on the customer's card. Anything else gives
        ''' Nothing, and an exception gives an empty SalesPerson object.
        ''' </summary>
        Public Overrides Function getSalesperson(sSalesPersonID As String, clCustomerEntity As GECustomerEntity) As SalesPerson
            Dim clSalesPerson As New SalesPerson


            ' The employee list is loaded once. If loading fails, the list stays Nothing and the
            ' method returns Nothing.
            If IsNothing(_SalesPersonIDList) Then
                Me.LoadSalesPersonIDList()
            End If

            If IsNothing(_SalesPersonIDList) Then
                Return Nothing
            End If


            Try


                Dim bMYOB As Boolean = True
                ' bMYOB is True, so each comparison with it is the same as testing the condition
                ' alone. Here, an ID that is itself an employee UID is returned directly.
                If bMYOB = Me._SalesPersonIDList.ContainsKey(sSalesPersonID) Then
                    Return Me._SalesPersonIDList(sSalesPersonID)
                End If

                ' "U" takes the salesperson from the customer's card; the card list is loaded on
                ' first use.
                If bMYOB = (sSalesPersonID = "U") Then
                    If IsNothing(_CardIDList) Then
                        If Not Me.LoadCardList() Then
                            Return Nothing
                        End If
                    End If

                    ' The card is found by entity_number, and its sales_person_id must also be a
                    ' known employee UID, otherwise the result is Nothing.
                    If Me._CardIDList.ContainsKey(clCustomerEntity.entity_number) Then
                        If Me._SalesPersonIDList.ContainsKey(Me._CardIDList(clCustomerEntity.entity_number).sales_person_id) Then
                            Return Me._SalesPersonIDList(Me._CardIDList(clCustomerEntity.entity_number).sales_person_id)
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                ' Unlike the other misses, an exception returns a new, empty SalesPerson rather
                ' than Nothing.
                Return clSalesPerson

            End Try
        End Function

        ''' <summary>
        ''' Rebuilds _SalesPersonIDList from MYOB employee records, keyed by the employee UID as
        ''' text. Returns False when no collection comes back or on any error.
        ''' </summary>
        Protected Overrides Function LoadSalesPersonIDList() As Boolean

            Try
                ' The dictionary is replaced before loading, so after a failure it may be empty or
                ' partly filled rather than Nothing.
                _SalesPersonIDList = New Dictionary(Of String, GEAccountingSystem.SalesPerson)


                Dim clSalesPersons As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee)
                Dim clMCustomerCard As New CYMELIA_Brivodex.EmployeeCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
                clMCustomerCard._ConnectedDatabase = Me._ConnectedDatabase

                clSalesPersons = clMCustomerCard.GetDataObjects("", "")


                If Not IsNothing(clSalesPersons) Then

                    For Each oCard In clSalesPersons.Items
                        Dim clSalesPerson As New SalesPerson

                        ' The UID's string form is both the key and the ID, and it matches the
                        ' sales_person_id looked up in getSalesperson.
                        clSalesPerson.ID = (oCard.UID.ToString)
                        clSalesPerson.LastName = oCard.LastName
                        clSalesPerson.FirstName = oCard.FirstName
                        _SalesPersonIDList.Add(clSalesPerson.ID, clSalesPerson)
                        Application.DoEvents()


                    Next
                Else
                    Return False

                End If
                Return True
            Catch ex As Exception
                Return False

            End Try
        End Function
        ''' <summary>
        ''' Resolves the ship-via setting. "U" takes the customer's shipping method from the MYOB
        ''' customer table, "*None" gives an empty string, and any other value is returned as given.
        ''' Errors give an empty string.
        ''' </summary>
        Public Overrides Function getShipVia(sShipVia As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
            ' The card internal ID is looked up before the Try, so a failure here reaches the
            ' caller instead of returning "".
            Dim sCustomerInternalID As String = Me.getAccountingCardInternalID(clCustomerEntity, False, oParams)
            Try
                Dim sReturn As String
                If sShipVia = "U" Then
                    Dim iShippingMethod As Integer

                    ' The customer-to-shipping-method table is read once and kept in this
                    ' collection for later calls.
                    If IsNothing(nvcExistingMYOBCustomerShipping) Then
                        Dim clRS As ADODB.Recordset
                        clRS = _ConnectedDatabase.GetRecordset("SELECT CardRecordID, ShippingMethodID FROM MYOB.Customers ORDER BY CardRecordID", "")
                        nvcExistingMYOBCustomerShipping = New Specialized.NameValueCollection
                        While Not clRS.EOF
                            ' Keys are "C" plus the CardRecordID, so customer record 42 is stored
                            ' as "C42" with its ShippingMethodID as text.
                            nvcExistingMYOBCustomerShipping.Add("C" & clRS.Fields!CardRecordID.Value.ToString, clRS.Fields("ShippingMethodID").Value.ToString)
                            Application.DoEvents()
                            clRS.MoveNext()
                        End While

                    End If

                    ' A customer not in the table, or one with no method (zero or less), gets an
                    ' empty string.
                    If Not IsNothing(nvcExistingMYOBCustomerShipping.GetValues("C" & sCustomerInternalID)) Then

                        iShippingMethod = CInt(nvcExistingMYOBCustomerShipping.GetValues("C" & sCustomerInternalID)(0))

                        If iShippingMethod > 0 Then
                            If IsNothing(nvcShippingMethods) Then

                                Dim clRS As ADODB.Recordset
                                clRS = _ConnectedDatabase.GetRecordset("SELECT * FROM MYOB.ShippingMethods ORDER BY ShippingMethodID", "")
                                nvcShippingMethods = New Specialized.NameValueCollection
                                While Not clRS.EOF
                                    ' Method names are cached once under "SM" plus the ID; a
                                    ' customer with method 3 is resolved through the key "SM3".
                                    nvcShippingMethods.Add("SM" & clRS.Fields("ShippingMethodID").Value.ToString, clRS.Fields("ShippingMethod").Value.ToString)
                                    Application.DoEvents()

                                    clRS.MoveNext()
                                End While

                            End If
                            If Not IsNothing(nvcShippingMethods.GetValues("SM" & iShippingMethod)) Then
                                sReturn = nvcShippingMethods.GetValues("SM" & iShippingMethod)(0)
                            Else
                                sReturn = ""
                            End If
                        Else
                            sReturn = ""
                        End If

                    Else
                        sReturn = ""
                    End If
                Else
                    If sShipVia = "*None" Then
                        sReturn = ""
                    Else
                        sReturn = sShipVia
                    End If

                End If
                Return sReturn
            Catch ex As Exception
                Return ""
            End Try
        End Function
        ''' <summary>
        ''' Returns the printing status from the customer's card when sValue is "U", otherwise
        ''' sValue itself. A customer missing from the card list raises an exception, and the Catch
        ''' turns it into "".
        ''' </summary>
        Public Overrides Function getDeliveryStatus(sValue As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String

            Dim sCustomerInternalID As String = Me.getAccountingCardInternalID(clCustomerEntity, False, oParams)
            Try
                ' The card list is loaded on first use. If it fails to load, the result is Nothing
                ' rather than "".
                If sValue = "U" Then
                    If IsNothing(_CardIDList) Then
                        If Not Me.LoadCardList() Then
                            Return Nothing
                        End If
                    End If
                    Return _CardIDList(clCustomerEntity.entity_number).printing_status
                Else
                    Return sValue

                End If
            Catch ex As Exception
                Return ""
            End Try
        End Function


        ''' <summary>
        ''' Loads customers matching sCriteria and indexes them twice: by entity number, and by
        ''' lower-cased email. Returns False on any error.
        ''' </summary>
        Protected Overrides Function LoadCardList(Optional ByVal sCriteria As List(Of String) = Nothing) As Boolean
            Try
                ' GetCustomers throws on failure, and the Catch below turns that into False.
                Dim clCustomers As List(Of GECustomerEntity) = Me.GetCustomers(New GECustomerParams With {.Criteria = sCriteria})
                Dim sCardId As GECustomerEntity


                ' Both dictionaries are replaced only when customers came back. A Nothing list
                ' makes the For Each raise an exception, which the Catch turns into False.
                If Not IsNothing(clCustomers) Then
                    _CardIDList = New Dictionary(Of String, GECustomerEntity)
                    _CardEmailList = New Dictionary(Of String, GECustomerEntity)
                End If


                For Each sCardId In clCustomers

                    ' Cards numbered "*NONE" in any letter case are left out, and for a repeated
                    ' entity number the first card is kept.
                    If Not IsNothing(sCardId.entity_number) AndAlso sCardId.entity_number.ToUpper <> "*NONE" Then
                        If Not _CardIDList.ContainsKey(sCardId.entity_number) Then
                            _CardIDList.Add(sCardId.entity_number, sCardId)
                        End If
                    End If

                    ' The billing email is lower-cased and trimmed, and it is added before the
                    ' customer email. When both emails hold the same address, the key points to
                    ' the first card that has it.
                    If Not IsNothing(sCardId.billing_email) Then
                        If Not _CardEmailList.ContainsKey(CStr(sCardId.billing_email.ToLower.Trim)) Then
                            _CardEmailList.Add(CStr(sCardId.billing_email.ToLower.Trim), sCardId)
                        End If
                    End If
                    ' The customer email is lower-cased but not trimmed, so an address with
                    ' surrounding spaces is stored under a different key from its trimmed billing
                    ' form.
                    If Not IsNothing(sCardId.customer_email) Then

                        If Not _CardEmailList.ContainsKey(CStr(sCardId.customer_email.ToLower)) Then
                            _CardEmailList.Add(CStr(sCardId.customer_email.ToLower), sCardId)
                        End If
                    End If
                    Application.DoEvents()
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Looks up one customer by DisplayID through GetCustomer. Any exception is swallowed and
        ''' gives Nothing.
        ''' </summary>
        Protected Overrides Function LoadSingleCard(sCardIdentification As String) As GECustomerEntity
            Try

                Dim Params = New GECustomerParams
                ' Single quotes are doubled for the quoted filter literal, so O'Neil becomes
                ' 'O''Neil'; Nothing becomes an empty string.
                Dim sSafeIdentification As String = If(sCardIdentification, "").Replace("'", "''")
                Params.Criteria.Add($"DisplayID eq '{sSafeIdentification}'")
                Return Me.GetCustomer(Params)

            Catch ex As Exception
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Looks up one customer that has any address whose Email equals sEmail, taking the first
        ''' match. Errors give Nothing.
        ''' </summary>
        Protected Overrides Function LoadSingleCardByEmail(sEmail As String) As GECustomerEntity
            Try

                Dim Params = New GECustomerParams
                Dim sSafeEmail As String = If(sEmail, "").Replace("'", "''")
                ' The email is escaped the same way, so only an exact match in the address's Email
                ' field is found.
                Params.Criteria.Add($"Addresses/any(x: x/Email eq '{sSafeEmail}')")
                Return Me.GetCustomer(Params)

            Catch ex As Exception
            End Try
            Return Nothing
        End Function

#End Region

    End Class


End Namespace
