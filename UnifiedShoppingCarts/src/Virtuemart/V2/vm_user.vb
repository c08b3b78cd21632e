' Reads site users together with their 'BT' user info row, turns them into generic customer
' entities with billing and shipping addresses, and writes external ids and block status back to
' the users table. getItems runs the joined query from getQuery, loads each row into a customer
' and hands it to getAddresses. The first getAddresses call loads every address once into
' AddressList, and that cache serves all later customers of the same instance.
Imports System.Data
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2
Public Class vm_user
    Inherits MYSQL_Table
    ''' <summary>
    ''' Addresses grouped by entity_id as a string key; stays Nothing until the first getAddresses
    ''' call fills it.
    ''' </summary>
    Protected AddressList As Dictionary(Of String, List(Of GEAddress))

    Public Property id As Nullable(Of Integer)

    Public Property name As String

    Public Property username As String

    Public Property email As String

    Public Property password As String

    Public Property block As String

    Public Property sendEmail As String

    Public Property registerDate As Nullable(Of Date)

    Public Property lastvisitDate As Nullable(Of Date)

    Public Property activation As String

    Public Property params As String

    Public Property lastResetTime As String

    Public Property resetCount As String

    Public Property otpKey As String

    Public Property otep As String

    Public Property requireReset As String

    Public Property external_id As String

    Public Property ns_cust_external_id As String

    Public Property ns_contact_external_id As String

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "users", "id", sTableHeader & "users", Nothing)
        JOOMLA_TABLE_HEADER = sTableHeader

    End Sub

    ''' <summary>
    ''' Returns Nothing on any exception; otherwise only customers whose row loaded and whose
    ''' addresses were attached, while other rows are skipped without notice.
    ''' </summary>
    Public Function getItems(ByVal oParams As GECustomerParams, ByRef _LogErrors As clsErrorLogging) As List(Of RalleBex.Tables.GenericEntites.GECustomerEntity)
        Try
            Dim lstCustomers As New List(Of RalleBex.Tables.GenericEntites.GECustomerEntity)
            Dim dtData = GetDataRecords(oParams.getSQLCriteria, "", True)

            For Each drCust As DataRow In dtData.Rows
                Dim clCustomer As New GEVMCustomer
                If clCustomer.LoadDataRow(drCust) Then

                    ' Clears the customer criteria before oParams goes to the address load.
                    oParams.Criteria = New List(Of String)
                    If getAddresses(clCustomer, oParams) Then
                        lstCustomers.Add(clCustomer)
                    End If
                End If
                ' Keeps a Windows Forms UI responsive while many rows are processed.
                Application.DoEvents()
            Next


            Return lstCustomers
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds strCriteria and Ordering after the join as given, so strCriteria must carry its own
    ''' WHERE: "WHERE U.id &gt; 10" with "ORDER BY U.id" yields "... AND UI.address_type = 'BT'
    ''' WHERE U.id &gt; 10 ORDER BY U.id;". The left join keeps users who have no 'BT' row.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Dim strSQL As String = "SELECT * " & Me._TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " AS U " _
                    & " LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_userinfos AS UI ON U.id = UI.virtuemart_user_id AND UI.address_type = 'BT' " _
                    & strCriteria & " " & Ordering & ";"

        Return strSQL
    End Function

    ''' <summary>
    ''' Returns the ExecuteSQL result, or False if building or running the update throws.
    ''' </summary>
    Public Function UpdateCustomerID(ByVal iUserID As Integer, ByVal iCustExternalID As Integer) As Boolean
        Try
            Dim strSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET ns_cust_external_id = " & iCustExternalID & " WHERE id = " & iUserID & ";"
            Return ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keys on the users table id and returns False on an exception.
    ''' </summary>
    Public Function UpdateContactID(ByVal iInternalID As Integer, ByVal iContactID As Integer) As Boolean
        Try
            Dim strSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET ns_contact_external_id = " & iContactID & " WHERE id = " & iInternalID & ";"
            Return ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A Nothing list sets block on every user not mapped to a group above 2; an empty array
    ''' returns True without touching the database; otherwise rows are matched on
    ''' ns_contact_external_id, not id, so {7, 9} becomes "IN (7,9)".
    ''' </summary>
    Public Function BlockUsers(ByVal iUserList As Integer(), ByVal iNewStatus As Integer) As Boolean
        Try
            Dim strSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET block = " & iNewStatus & " WHERE id NOT IN (SELECT user_id FROM " & JOOMLA_TABLE_HEADER & "user_usergroup_map WHERE group_id > 2);"

            If Not IsNothing(iUserList) Then
                If iUserList.Length = 0 Then Return True
                strSQL = "UPDATE " & _OUTPUT_TABLE & " SET block = " & iNewStatus & " WHERE ns_contact_external_id IN (" & String.Join(",", iUserList) & ");"
            End If

            Return ExecuteSQL(strSQL, False)

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Always returns True unless an exception occurs, even when the customer has no addresses.
    ''' </summary>
    Protected Overridable Function getAddresses(ByRef clCustomer As RalleBex.Tables.GenericEntites.GECustomerEntity, oParams As GECustomerParams) As Boolean
        Try
            Dim tabUserInfo As New VM_UserInfo(JOOMLA_TABLE_HEADER)
            tabUserInfo._ConnectedDatabase = _ConnectedDatabase

            oParams.Criteria = New List(Of String)

            Dim intLastUserKey As Integer = -1
            If IsNothing(AddressList) Then

                Dim lstAddresses = tabUserInfo.LoadAddresses(Nothing, oParams)
                AddressList = New Dictionary(Of String, List(Of GEAddress))
                If lstAddresses.Count > 0 Then
                    Dim lstUserAddresses As New List(Of GEAddress)

                    For Each clAddress As RalleBex.Tables.GenericEntites.GEAddress In lstAddresses

                        ' Grouping needs all addresses of one entity to arrive together: ids 4, 4,
                        ' 6 give "4" with two entries and "6" with one, while a later repeat of 4
                        ' would make Add throw and the method return False.
                        If clAddress.entity_id <> intLastUserKey And intLastUserKey > 0 Then
                            AddressList.Add(CStr(intLastUserKey), lstUserAddresses)
                            lstUserAddresses = New List(Of GEAddress)
                        End If
                        intLastUserKey = clAddress.entity_id

                        lstUserAddresses.Add(clAddress)
                        Application.DoEvents()
                    Next
                    ' Stores the last group, which the loop itself never adds.
                    AddressList.Add(CStr(intLastUserKey), lstUserAddresses)

                End If
            End If

            clCustomer.shipping_addresses = New List(Of GEAddress)

            Dim lstMyUserAddresses As New List(Of GEAddress)
            ' The lookup uses internal_id as the key, so it must equal the string form of the
            ' address entity_id.
            If AddressList.ContainsKey(clCustomer.internal_id) Then
                lstMyUserAddresses = AddressList(clCustomer.internal_id)
            End If

            For Each clAddress As RalleBex.Tables.GenericEntites.GEAddress In lstMyUserAddresses
                ' The first address becomes billing only when no billing address is set yet; the
                ' rest become shipping addresses, in loading order.
                If IsNothing(clCustomer.billing_address) Then
                    clCustomer.billing_address = clAddress
                Else
                    clCustomer.shipping_addresses.Add(clAddress)
                End If
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
