Imports MySql.Data.MySqlClient
Imports UnifiedShoppingCarts.Virtuemart

''' <summary>
''' The VirtueMart options form against the local MariaDB (stubs/mariadb/start.sh: backend/backend on
''' 127.0.0.1:3306).
''' </summary>
Public Class VirtuemartOptionsTests
    ''' <summary>
    ''' The prefix matches the table names that CreateShop creates.
    ''' </summary>
    Private Const TEST_DATABASE As String = "usc_vm_tests"
    Private Const TABLE_PREFIX As String = "jos_"

    ''' <summary>
    ''' The shop tables whose rows the form's lists show.
    ''' </summary>
    Private Shared Sub CreateShop()
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;")
            oConnection.Open()
            ' The database is dropped and rebuilt, so each run starts from these tables alone.
            ' Only the order states hold rows; the other tables exist but are empty, so the lists
            ' that load them find no rows and raise no error.
            Dim sSQL As String = "DROP DATABASE IF EXISTS " & TEST_DATABASE & "; CREATE DATABASE " & TEST_DATABASE & "; USE " & TEST_DATABASE & ";" &
                "CREATE TABLE jos_virtuemart_orderstates (order_status_code CHAR(1), order_status_name VARCHAR(64));" &
                "INSERT INTO jos_virtuemart_orderstates VALUES ('P', 'COM_VIRTUEMART_ORDER_STATUS_PENDING'), ('C', 'COM_VIRTUEMART_ORDER_STATUS_CONFIRMED');" &
                "CREATE TABLE jos_virtuemart_userfields (virtuemart_userfield_id INT, name VARCHAR(64), type VARCHAR(16));" &
                "CREATE TABLE jos_virtuemart_orders (virtuemart_order_id INT, order_number VARCHAR(64));" &
                "CREATE TABLE jos_virtuemart_shoppergroups (virtuemart_shoppergroup_id INT, shopper_group_name VARCHAR(64), published INT);" &
                "CREATE TABLE jos_usergroups (id INT, title VARCHAR(64));" &
                "CREATE TABLE jos_content (id INT, title VARCHAR(64));" &
                "CREATE TABLE jos_virtuemart_customs (virtuemart_custom_id INT, custom_title VARCHAR(64));"
            ' One ExecuteNonQuery runs the whole semicolon-separated script on this connection,
            ' including the USE.
            Using oCommand As New MySqlCommand(sSQL, oConnection)
                oCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Test_OnANewProfileFillsTheOrderStatusListFromTheShop()
        CreateShop()
        ' A new profile: nothing saved yet, the table prefix is typed with the rest.
        Dim sProfile As String = "UscTests\" & Guid.NewGuid.ToString("N") & "\"
        Dim iMessages As Integer = 0
        ' PROFILE_PATH is set in the initializer, before Show, so Load reads the new profile.
        Using oForm As New VirtuemartOptions With {.PROFILE_PATH = sProfile}, oTimer As New Timer With {.Interval = 200}
            ' Each message box the form opens is counted and closed.
            AddHandler oTimer.Tick, Sub()
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If oOpen IsNot oForm Then
                                                ' The lambda captures iMessages, so its counts are
                                                ' visible to the asserts below.
                                                iMessages += 1
                                                oOpen.Close()
                                            End If
                                        Next
                                    End Sub
            oTimer.Start()
            oForm.Show()
            ' Field throws if no control has the name.
            Dim Field = Function(sName As String) oForm.Controls.Find(sName, True)(0)
            Field("server").Text = "127.0.0.1"
            Field("port").Text = "3306"
            Field("database").Text = TEST_DATABASE
            Field("username").Text = "backend"
            Field("password").Text = "backend"
            Field("table_prefix").Text = TABLE_PREFIX
            ' The count restarts here, so only boxes caused by Test are counted.
            iMessages = 0

            CType(Field("cmdTest"), Button).PerformClick()

            ' One message: the success one. Each list that fails to load shows another.
            Assert.Equal(1, iMessages)
            ' Assigning a Control to a ListBox variable relies on an implicit narrowing
            ' conversion.
            Dim oOrderStatus As ListBox = Field("order_status")
            ' Items are sorted before comparing. The test expects a stored name such as
            ' COM_VIRTUEMART_ORDER_STATUS_PENDING to be shown as PENDING.
            Assert.Equal({"CONFIRMED", "PENDING"}, oOrderStatus.Items.Cast(Of Object).Select(Function(i) i.ToString).OrderBy(Function(s) s).ToArray)
        End Using
    End Sub
End Class
