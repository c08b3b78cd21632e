Imports RalleBex

''' <summary>
''' Moves customers between VirtueMart shopper groups according to their pricing level.
''' UpdateCustomers resolves a level to a group name, and UpdateVM2_Customers writes the shopper
''' group links.
''' </summary>
Public Class clsVM_to_NS_TransferPricingLevels
    Inherits clsTransferPricingLevels
    ''' <summary>
    ''' Comma-separated shopper group ids that LoadMatchingShopperGroups fills on first use. ""
    ''' means not loaded yet, and "0" is stored after a failed load. It limits which existing group
    ''' links UpdateVM2_Customers may overwrite.
    ''' </summary>
    Protected matching_shopper_groups As String = ""

    Public Overrides ReadOnly Property IsEnabled As Boolean ' To Disable this option return false 
        Get
            Return False ' This Transfer is not working 
        End Get
    End Property

    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            Return IxraVel.TransferStatus.SUCCESS
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Function

    ''' <summary>
    ''' A positive iPriceLevelID is passed through unchanged as the shopper group id. Otherwise
    ''' sPricingLevel is mapped to its Description, and only that name is pushed. If no row matches,
    ''' neither Return runs and the function ends returning False.
    ''' </summary>
    Protected Overrides Function UpdateCustomers(sCustomerList As String, sPricingLevel As String, Optional ByVal iPriceLevelID As Integer = 0) As Boolean

        Try
            If iPriceLevelID > 0 Then
                Return UpdateVM2_Customers(sCustomerList, "", iPriceLevelID)
            End If

            Dim sPriceLevelName As String = ""
            ' The recordset is shared with LoadMatchingShopperGroups, which leaves it at EOF, so
            ' it must be rewound before each scan.
            rstMYOBPriceLevels.MoveFirst()
            Do Until rstMYOBPriceLevels.EOF
                ' The loop never exits early, so if several rows share a PriceLevelID, the last
                ' one's Description wins.
                If rstMYOBPriceLevels.Fields.Item("PriceLevelID").Value = sPricingLevel Then
                    sPriceLevelName = rstMYOBPriceLevels.Fields.Item("Description").Value
                End If
                rstMYOBPriceLevels.MoveNext()
            Loop

            If sPriceLevelName.Length > 0 Then
                Return UpdateVM2_Customers(sCustomerList, sPriceLevelName) ' We are only able to push the name of the pricing level (joomla version number 2 or higher)
            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "UpdateCustomers", ErrorSeverity.Exclamation, "Unhandled Error - (Pricing Level " & iPriceLevelID & ")")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the group id by a case-insensitive name match and tries a fallback lookup when there
    ''' is none. It then sets that id for every user in sCustomerList. sCustomerList is placed raw
    ''' inside IN (...), so it must already be a comma-separated id list such as "12,15,20".
    ''' </summary>
    Protected Function UpdateVM1_Customers(sCustomerList As String, sPricingLevelName As String, Optional ByVal iPriceLevelID As Integer = 0) As Boolean

        Try

            Dim Shopper_list As ADODB.Recordset = MYSQLDB.GetRecordset("SELECT shopper_group_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_shopper_group WHERE UPPER(shopper_group_name) = '" & EscapeSqlText(sPricingLevelName.ToUpper) & "';", "")
            If Shopper_list.EOF Then
                Shopper_list = MYSQLDB.GetRecordset("SELECT shopper_group_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_shopper_group WHERE UPPER(shopper_group_name) = '-default-';", "")
                If Shopper_list.EOF Then
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "UpdateVM1_Customers", ErrorSeverity.Exclamation, "Unable to find default shopper group")
                    Return False
                End If
            End If

            If Not Shopper_list.EOF Then
                If Not MYSQLDB.ExecuteSQL("UPDATE `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_shopper_vendor_xref` SET `shopper_group_id` = " & Shopper_list.Fields.Item("shopper_group_id").Value.ToString & " WHERE `user_id` IN (" & sCustomerList & ");") Then
                    Return False 'Update failed
                End If
            End If

            Return True 'Update successful
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "UpdateVM1_Customers", ErrorSeverity.Exclamation, "Unhandled Error")
            Return False 'Update failed
        End Try
    End Function

    ''' <summary>
    ''' Resolves a group id if none was given, then runs two statements. The UPDATE moves each
    ''' listed user's links that point at a matching group. The INSERT then adds a link for listed
    ''' users who lack one to the target group. Example with target 5 and matching groups "3,4":
    ''' user 7 in group 3 becomes group 5. User 8 with no links gets a new row for 5. User 9 in
    ''' unmatched group 10 keeps group 10 and also gains a row for 5.
    ''' </summary>
    Protected Function UpdateVM2_Customers(sCustomerList As String, sPricingLevelName As String, Optional ByVal iPriceLevelID As Integer = 0) As Boolean
        Dim Shopper_list As DataTable
        Dim sSQL As String

        Try
            If matching_shopper_groups = "" Then LoadMatchingShopperGroups()
            ' A caller-supplied id skips both the name lookup and the child-user expansion, so
            ' only the users listed are changed.
            If iPriceLevelID = 0 Then
                If matching_shopper_groups = "" Then LoadMatchingShopperGroups()

                Dim operation As New VM2_Shopper_Group
                operation._ConnectedDatabase = MYSQLDB

                sCustomerList = operation.GetChildUsers(sCustomerList) ' get all sub customers so they are also updated

                Shopper_list = MYSQLDB.getDataTable("SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE UPPER(shopper_group_name) = '" & EscapeSqlText(sPricingLevelName.ToUpper) & "';", "")
                If Shopper_list.Rows.Count = 0 Then
                    Shopper_list = MYSQLDB.getDataTable("SELECT virtuemart_shoppergroup_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups WHERE `default` = '1';", "")
                    If Shopper_list.Rows.Count = 0 Then
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "UpdateVM2_Customers", ErrorSeverity.Exclamation, "Unable to find default shopper group")
                        Return False
                    End If
                End If

                ' Val reads only the first row. Text that is not numeric yields 0, which skips
                ' both statements below and still returns True.
                iPriceLevelID = Val(Shopper_list.Rows(0).Item("virtuemart_shoppergroup_id").ToString)
            End If

            If iPriceLevelID > 0 Then
                ' Links to groups outside matching_shopper_groups are left alone, so groups that
                ' do not correspond to a pricing level survive.
                sSQL = "UPDATE `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups` SET `virtuemart_shoppergroup_id` = " & iPriceLevelID.ToString & " WHERE `virtuemart_user_id` IN (" & sCustomerList & ") AND virtuemart_shoppergroup_id in (" & matching_shopper_groups & ");"
                If Not MYSQLDB.ExecuteSQL(sSQL) Then
                    ' Takes over the database's error log so the caller sees the SQL failure
                    ' rather than this object's log.
                    _LogErrors = MYSQLDB._LogErrors
                    Return False ' return if query failed
                End If

                ' Inserts only for ids found in virtuemart_userinfos. The NOT IN subquery keeps a
                ' rerun from adding a duplicate link for the same group.
                sSQL = "INSERT INTO `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups` " &
                   "(`virtuemart_user_id`, `virtuemart_shoppergroup_id`) " &
                   "SELECT DISTINCT `virtuemart_user_id`, '" & iPriceLevelID & "' FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_userinfos` " &
                   " WHERE `virtuemart_user_id` IN (" & sCustomerList & ") AND `virtuemart_user_id` NOT IN " &
                   " (SELECT `virtuemart_user_id` FROM " &
                   " `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups` WHERE `virtuemart_shoppergroup_id` = " & iPriceLevelID & ")"

                If Not MYSQLDB.ExecuteSQL(sSQL) Then
                    _LogErrors = MYSQLDB._LogErrors
                    Return False ' return if query failed
                End If
            End If

            Return True 'Update successful
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "UpdateVM2_Customers", ErrorSeverity.Exclamation, "Unhandled Error")
            Return False 'Update failed
        End Try
    End Function

    ''' <summary>
    ''' Builds a quoted, escaped list of every level Description, such as 'Retail','Trade', and
    ''' stores the ids that GetMatchingShopperGroups returns for it.
    ''' </summary>
    Protected Function LoadMatchingShopperGroups() As Boolean
        Try
            Dim txtPriceLevelNames As String = ""
            With New VM2_Shopper_Group
                ._ConnectedDatabase = MYSQLDB

                rstMYOBPriceLevels.MoveFirst()
                Do Until rstMYOBPriceLevels.EOF
                    If txtPriceLevelNames = "" Then
                        txtPriceLevelNames = "'" & EscapeSqlText(rstMYOBPriceLevels.Fields.Item("Description").Value & "") & "'"
                    Else
                        txtPriceLevelNames &= ",'" & EscapeSqlText(rstMYOBPriceLevels.Fields.Item("Description").Value & "") & "'"
                    End If
                    rstMYOBPriceLevels.MoveNext()
                Loop

                matching_shopper_groups = .GetMatchingShopperGroups(txtPriceLevelNames)
            End With
            ' A "0" result counts as failure. The catch also stores "0", so the field stays
            ' non-empty and UpdateVM2_Customers does not retry the load.
            Return matching_shopper_groups <> "0"
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "LoadMatchingShopperGroups", ErrorSeverity.Exclamation, "Unhandled Error")
            matching_shopper_groups = "0"
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prepares text for a single-quoted MySQL literal. For example, O'Brien\ becomes O''Brien\\.
    ''' </summary>
    Private Shared Function EscapeSqlText(sValue As String) As String
        Return sValue.Replace("\", "\\").Replace("'", "''")
    End Function
End Class
