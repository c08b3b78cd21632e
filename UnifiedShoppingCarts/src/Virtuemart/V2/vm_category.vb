' Maps one Virtuemart category row and converts categories to and from the generic department
' entities. getItems wraps every row in a GEVMDepartment. SaveRecord finds a department by the key
' kept in external_id, then creates the category row, its language row and its parent map row in
' that order, removing what it already stored if a later step fails. RemoveOldSpecialCategories
' prunes per-product special categories, then runs orphan clean-ups on the language and
' calc-category tables and ends with vm_calcs.RemoveOldSpecials. Each construction writes its
' prefix to modVirtuemart.JOOMLA_TABLE_HEADER, and the helper objects here are constructed with
' JOOMLA_TABLE_HEADER.
Option Strict Off
Option Explicit On

Imports System.Data
Imports RalleBex

Namespace Virtuemart.V2
    ''' <summary>
    ''' One row of the prefixed virtuemart_categories table, keyed by virtuemart_category_id; the
    ''' properties mirror its columns.
    ''' </summary>
    Public Class vm_category
        Inherits RalleBex.Tables.vmTable

        '---------------------------
        ' Declarations
        '---------------------------

        Private _virtuemart_category_id As Integer?
        Private _virtuemart_vendor_id As Integer?
        Private _category_template As String
        Private _category_layout As String
        Private _category_product_layout As String
        Private _products_per_row As String
        Private _limit_list_step As String
        Private _limit_list_initial As Integer?
        Private _hits As Integer?
        Private _cat_params As String
        Private _metarobot As String
        Private _metaauthor As String
        Private _ordering As Integer?
        Private _published As Integer?
        Private _has_children As Integer?
        Private _has_medias As Integer?
        Private _created_on As Date?
        Private _created_by As Integer?
        Private _modified_on As Date?
        Private _modified_by As Integer?
        Private _locked_on As Date?
        Private _locked_by As Integer?

        Private _external_id As String

        Public Property virtuemart_category_id() As Integer?
            Get
                Return _virtuemart_category_id
            End Get
            Set(ByVal Value As Integer?)
                _virtuemart_category_id = Value
            End Set
        End Property

        Public Property virtuemart_vendor_id() As Integer?
            Get
                Return _virtuemart_vendor_id
            End Get
            Set(ByVal Value As Integer?)
                _virtuemart_vendor_id = Value
            End Set
        End Property

        Public Property category_template() As String
            Get
                Return _category_template
            End Get
            Set(ByVal Value As String)
                _category_template = Value
            End Set
        End Property

        Public Property category_layout() As String
            Get
                Return _category_layout
            End Get
            Set(ByVal Value As String)
                _category_layout = Value
            End Set
        End Property

        Public Property category_product_layout() As String
            Get
                Return _category_product_layout
            End Get
            Set(ByVal Value As String)
                _category_product_layout = Value
            End Set
        End Property

        Public Property products_per_row() As String
            Get
                Return _products_per_row
            End Get
            Set(ByVal Value As String)
                _products_per_row = Value
            End Set
        End Property

        Public Property limit_list_step() As String
            Get
                Return _limit_list_step
            End Get
            Set(ByVal Value As String)
                _limit_list_step = Value
            End Set
        End Property

        Public Property limit_list_initial() As Integer?
            Get
                Return _limit_list_initial
            End Get
            Set(ByVal Value As Integer?)
                _limit_list_initial = Value
            End Set
        End Property

        Public Property hits() As Integer?
            Get
                Return _hits
            End Get
            Set(ByVal Value As Integer?)
                _hits = Value
            End Set
        End Property

        Public Property cat_params() As String
            Get
                Return _cat_params
            End Get
            Set(ByVal Value As String)
                _cat_params = Value
            End Set
        End Property

        Public Property metarobot() As String
            Get
                Return _metarobot
            End Get
            Set(ByVal Value As String)
                _metarobot = Value
            End Set
        End Property

        Public Property metaauthor() As String
            Get
                Return _metaauthor
            End Get
            Set(ByVal Value As String)
                _metaauthor = Value
            End Set
        End Property

        Public Property ordering() As Integer?
            Get
                Return _ordering
            End Get
            Set(ByVal Value As Integer?)
                _ordering = Value
            End Set
        End Property

        Public Property published() As Integer?
            Get
                Return _published
            End Get
            Set(ByVal Value As Integer?)
                _published = Value
            End Set
        End Property

        Public Property has_children() As Integer?
            Get
                Return _has_children
            End Get
            Set(ByVal Value As Integer?)
                _has_children = Value
            End Set
        End Property

        Public Property has_medias() As Integer?
            Get
                Return _has_medias
            End Get
            Set(ByVal Value As Integer?)
                _has_medias = Value
            End Set
        End Property

        Public Property created_on() As Date?
            Get
                Return _created_on
            End Get
            Set(ByVal Value As Date?)
                _created_on = Value
            End Set
        End Property

        Public Property created_by() As Integer?
            Get
                Return _created_by
            End Get
            Set(ByVal Value As Integer?)
                _created_by = Value
            End Set
        End Property

        Public Property modified_on() As Date?
            Get
                Return _modified_on
            End Get
            Set(ByVal Value As Date?)
                _modified_on = Value
            End Set
        End Property

        Public Property modified_by() As Integer?
            Get
                Return _modified_by
            End Get
            Set(ByVal Value As Integer?)
                _modified_by = Value
            End Set
        End Property

        Public Property locked_on() As Date?
            Get
                Return _locked_on
            End Get
            Set(ByVal Value As Date?)
                _locked_on = Value
            End Set
        End Property

        Public Property locked_by() As Integer?
            Get
                Return _locked_by
            End Get
            Set(ByVal Value As Integer?)
                _locked_by = Value
            End Set
        End Property

        Public Property external_id() As String
            Get
                Return _external_id
            End Get
            Set(ByVal Value As String)
                _external_id = Value
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes go to the same prefixed virtuemart_categories table. Storing the prefix
        ''' module-wide means the instance built last sets it for everyone.
        ''' </summary>
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_categories", "virtuemart_category_id", sTableHeader & "virtuemart_categories", Nothing)

            modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Looks up a category by its external_id column. Returns the id of the first matching row,
        ''' or 0 when there is none or the query returns Nothing. An exception is raised to the caller.
        ''' </summary>
        Public Function GetRecordID(sExternalID As String) As Integer
            Try
                ' Backslashes are doubled before single quotes, so an id such as a'b becomes a''b
                ' inside the literal.
                Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE `external_id` = '" & _
                        Replace(Replace(sExternalID, "\", "\\"), "'", "''") & "';"

                Dim oResult As DataTable = GetDataTable(sSQL)
                If IsNothing(oResult) = False Then
                    ' The loop returns on its first row, so if several rows share an external_id,
                    ' whichever row the database returns first wins.
                    For Each oRow As DataRow In oResult.Rows()
                        Return oRow("id")
                    Next
                    Return 0
                Else
                    Return 0
                End If

            Catch ex As Exception
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Loads every category through GetDataRecords and wraps each row in a GEVMDepartment. If
        ''' any row fails LoadDataRow, or anything throws, the whole call returns Nothing instead of
        ''' the rows already built.
        ''' </summary>
        Public Overloads Function getItems(ByVal oParams As RalleBex.GEItemParams, ByRef _LogErrors As clsErrorLogging) As List(Of RalleBex.Tables.GenericEntites.GEDepartment)
            Try
                Dim arGroups As New List(Of RalleBex.Tables.GenericEntites.GEDepartment)
                Dim oDT As DataTable = GetDataRecords("", "", True)
                Dim grDepartment As UnifiedShoppingCarts.Virtuemart.V2.GEVMDepartment


                For Each oRow As DataRow In oDT.Rows

                    grDepartment = New UnifiedShoppingCarts.Virtuemart.V2.GEVMDepartment

                    If grDepartment.LoadDataRow(oRow) = True Then
                        ' A published value above 0 counts as active, so 1 gives True and 0 gives
                        ' False.
                        grDepartment.isActiveField = Val(oRow("published")) > 0
                        arGroups.Add(grDepartment)
                    Else
                        Return Nothing
                    End If

                Next

                Return arGroups

            Catch ex As Exception
                Return Nothing

            End Try

        End Function

        ''' <summary>
        ''' Caches the default vendor id for this instance. 0 means it has not been looked up yet,
        ''' and a failed lookup leaves it at 0 or below, so the next save tries again.
        ''' </summary>
        Dim _iVendorID As Integer = 0
        ''' <summary>
        ''' The bNewRecord argument is replaced by the external_id lookup below, so the caller's
        ''' value does not decide anything. Returns True when an existing category is skipped under
        ''' UseExistingCategory; otherwise returns the result of the store chain. Failures are
        ''' logged to _LogErrors and give False.
        ''' </summary>
        Public Shadows Function SaveRecord(ByVal grDepartment As RalleBex.Tables.GenericEntites.GEDepartment, bNewRecord As Boolean, ByVal oParams As RalleBex.GEDepartmentParams, _
                                          ByRef _LogErrors As clsErrorLogging) As Boolean
            Try
                Dim bStoredRecord As Boolean = True
                Dim oDepartmnet As New UnifiedShoppingCarts.Virtuemart.V2.vm_category(JOOMLA_TABLE_HEADER)
                Dim oDepartmentLang As New UnifiedShoppingCarts.Virtuemart.V2.vm_category_en_gb(JOOMLA_TABLE_HEADER)
                Dim oDepartmnetCategory As New UnifiedShoppingCarts.Virtuemart.V2.vm_category_categories(JOOMLA_TABLE_HEADER)

                Dim bUseExistingCategories As Boolean = False
                ' ExistingCategories is read only when it is set; otherwise an existing match goes
                ' on to the Store below.
                If Not IsNothing(oParams.ExistingCategories) Then
                    bUseExistingCategories = (oParams.ExistingCategories = ExistingCategoryOptions.UseExistingCategory)
                End If

                If _iVendorID <= 0 Then
                    Dim oVendor As New UnifiedShoppingCarts.Virtuemart.V2.vm_vendor(JOOMLA_TABLE_HEADER)
                    oVendor._ConnectedDatabase = Me._ConnectedDatabase
                    _iVendorID = oVendor.getDefaultVendorID
                    ' Without a default vendor no category is written: the problem is logged and
                    ' False is returned.
                    If _iVendorID <= 0 Then
                        Call _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.ErrorWarning, "Unable to add Department, can't find a default vendor", "Name: " & grDepartment.displayNameField & "")
                        Return False
                    End If
                End If



                With oDepartmnet
                    ._ConnectedDatabase = Me._ConnectedDatabase
                    ' Looks the category up by the department's internal id, which is the value
                    ' kept in the external_id column (see below); no match gives 0.
                    ._virtuemart_category_id = .GetRecordID(grDepartment.internalIdField)
                    ' GetRecordID returns 0 for no match; a failed query raises its error.
                    bNewRecord = (._virtuemart_category_id <= 0)

                    ' With UseExistingCategory, an existing category is left untouched and counted
                    ' as a success.
                    If bUseExistingCategories And bNewRecord = False Then
                        Return True
                    End If

                    ' Only new rows get a creation date, published = 1 and the cached vendor id.
                    If bNewRecord Then
                        .external_id = grDepartment.externalIdField
                        .created_on = modUnifiedMagento.clCommon.MYSQLDateTime(Now)
                        .modified_on = Now
                        .published = 1
                        .virtuemart_vendor_id = _iVendorID
                    End If

                    ' The external_id column stores the department's internal id, the same key
                    ' GetRecordID searched on above, so a later save of this department finds this
                    ' row.
                    ._external_id = grDepartment.internalIdField
                End With

                ' If the category store fails, nothing else has been written yet, so the error is
                ' logged and False returned with no clean-up needed.
                If oDepartmnet.Store(False, "", False) = True Then
                    ' Language and map rows are created only for new categories; saving an
                    ' existing one stops after the category row and returns True.
                    If bNewRecord Then
                        With oDepartmentLang
                            ._ConnectedDatabase = Me._ConnectedDatabase
                            .virtuemart_category_id = .GetRecordID(oDepartmnet.virtuemart_category_id.Value)
                            ' Name and description both take the trimmed display name, and the
                            ' slug is the lower-cased result of MakeSKUSafe on that name.
                            .category_name = grDepartment.displayNameField.Trim
                            .category_description = grDepartment.displayNameField.Trim
                            .slug = modUnifiedMagento.clCommon.MakeSKUSafe(.category_name).ToLower
                            ' If the language row fails, the category row just stored is removed,
                            ' so no category is left without its text.
                            If .Store(True, "", False) = False Then
                                Call oDepartmnet.Remove()
                                Call _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.ErrorFatal, _
                                                                   "Error saving category, couldn't save the category text", "Name: (" & grDepartment.displayNameField & ")")
                                bStoredRecord = False
                            Else
                                'Check to see if the department (category) that has been loaded has a parent.
                                With oDepartmnetCategory
                                    ._ConnectedDatabase = Me._ConnectedDatabase
                                    ' The map row is written only when CheckID returns False, and
                                    ' it makes the new category a child of parent 0.
                                    If .CheckID(oDepartmnet.virtuemart_category_id.Value) = False Then
                                        .category_parent_id = 0
                                        .category_child_id = oDepartmnet.virtuemart_category_id
                                        .ordering = 0
                                        ' A failed map store removes the language row and then the
                                        ' category row, undoing the two earlier stores in reverse
                                        ' order.
                                        If .Store(True, "", False) = False Then
                                            Call oDepartmentLang.Remove()
                                            Call oDepartmnet.Remove()
                                            Call _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, _
                                                                               RalleBex.ErrorSeverity.ErrorFatal, "Error saving category, couldn't save the category map", "Name: (" & grDepartment.displayNameField & ")")
                                            bStoredRecord = False
                                        End If
                                    End If

                                End With
                            End If
                        End With

                    End If


                Else
                    Call _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.ErrorWarning, "Unable to add Department", "Name: " & grDepartment.displayNameField & "")
                    Return False
                End If

                Return bStoredRecord

            Catch ex As Exception
                ' Unexpected errors are logged with the exception and reported as False; rows
                ' stored before the error are not removed here.
                Call _LogErrors.AddGenericErrorOld(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, _
                                                   RalleBex.ErrorSeverity.ErrorWarning, "Unhandled Error ", "Name: " & grDepartment.displayNameField)
                Return False

            End Try

        End Function

        ''' <summary>
        ''' For each product id given, keeps the first special category whose cat_params names that
        ''' id and deletes every other product_special_category row. An empty array, or ids with no
        ''' match, delete all of them. Example: ids "12" and "15", finding category 40 for 12 and
        ''' nothing for 15, give a DELETE with NOT IN (40). Any failure or exception gives False.
        ''' </summary>
        Public Function RemoveOldSpecialCategories(sProductIDs() As String) As Boolean
            Try
                Dim bReturn As Boolean = True
                Dim sCatIDs As String = ""
                Dim sSQL As String = ""

                For Each sProd In sProductIDs
                    ' Backslashes are doubled before single quotes so MySQL reads the id
                    ' literally. The closing double quote in the pattern keeps id 12 from matching
                    ' a category for product 123.
                    sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _OUTPUT_TABLE & " WHERE cat_params LIKE '%product_special_category%' " & _
                                " AND cat_params LIKE '%virtuemart_product_id=""" & Replace(Replace(sProd, "\", "\\"), "'", "''") & """%' "
                    Dim oResult As DataTable = GetDataTable(sSQL)

                    ' A Nothing result throws here and the Catch returns False. Only Rows(0) is
                    ' kept, so a second special category for the same product is deleted below.
                    If oResult.Rows().Count > 0 Then
                        If sCatIDs = "" Then
                            sCatIDs = oResult.Rows(0)("id")
                        Else
                            sCatIDs = sCatIDs & "," & oResult.Rows(0)("id")
                        End If
                    End If
                Next

                sSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE cat_params LIKE '%product_special_category%' "
                ' Without kept ids the NOT IN clause is left off, because an empty IN list is not
                ' valid SQL; the delete then removes every special category.
                If sCatIDs.Trim <> "" Then
                    sSQL = sSQL & "AND virtuemart_category_id NOT IN (" & sCatIDs & ");"
                End If
                bReturn = ExecuteSQL(sSQL, False)

                ' The clean-ups run in order, each only if the step before returned True: orphan
                ' language rows first, then orphan calc-category links, then
                ' vm_calcs.RemoveOldSpecials with the same product ids.
                If bReturn = True Then
                    Dim oCatLang As New vm_category_en_gb(JOOMLA_TABLE_HEADER)
                    oCatLang._ConnectedDatabase = _ConnectedDatabase
                    bReturn = oCatLang.RemoveOrphans
                End If
                If bReturn = True Then
                    Dim oCalcCats As New vm_calc_categories(JOOMLA_TABLE_HEADER)
                    oCalcCats._ConnectedDatabase = _ConnectedDatabase
                    bReturn = oCalcCats.RemoveOrphans
                End If
                If bReturn = True Then
                    ' The calc helper gets the same connection, so the rule pruning uses the same
                    ' database as the category delete.
                    Dim oCalc As New UnifiedShoppingCarts.Virtuemart.V2.vm_calcs(JOOMLA_TABLE_HEADER)
                    oCalc._ConnectedDatabase = _ConnectedDatabase
                    bReturn = oCalc.RemoveOldSpecials(sProductIDs)
                End If

                Return bReturn
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' For a positive id the pattern has no leading %, so cat_params must begin with
        ''' type="product_special_category" followed directly by the product id and a pipe; for 12,
        ''' a category for 123 does not match. For 0 or a negative id it instead searches the
        ''' language table for a name containing SPECIAL but not category.
        ''' </summary>
        Public Overridable Function getSpecialCategoryID(iProductID As Integer) As Integer
            Try
                Dim sSQL As String = ""

                If iProductID > 0 Then
                    sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & _
                                "  WHERE cat_params Like 'type=""product_special_category""|virtuemart_product_id=""" & iProductID & """|%'"
                Else
                    sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(JOOMLA_TABLE_HEADER & "virtuemart_categories_en_gb") & _
                                "  WHERE category_name LIKE '%SPECIAL%' AND category_name NOT LIKE '%category%'"
                End If

                ' Returns the first row's id, or 0 when nothing matches, the result is Nothing, or
                ' an error is caught.
                Dim oResult As DataTable = GetDataTable(sSQL)

                If IsNothing(oResult) = False Then
                    If oResult.Rows.Count > 0 Then
                        Return (oResult.Rows(0)("id"))
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Function

    End Class
End Namespace
