Imports System.Reflection

''' <summary>
''' The web shops' option forms, opened as the program opens them, with their Test button clicked against the local
''' host stand-in (stubs/HostStandIn/start.sh, 127.0.0.1 on HOSTSTANDIN_PORT, 8085 unless set).
''' </summary>
Public Class OptionFormTestButtonTests
    ''' <summary>
    ''' If() keeps the environment value whenever it is set, even if empty, and falls back to port
    ''' 8085 only when the variable is absent.
    ''' </summary>
    Private Shared ReadOnly HOST As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/"

    ''' <summary>
    ''' Opens oForm with the settings the program hands it, puts dFields in its controls, clicks Test and gives back
    ''' each message box it opened as "caption: text" (the text as Mono's message box keeps it).
    ''' </summary>
    Private Shared Function ClickTest(oForm As Object, dFields As Dictionary(Of String, String)) As List(Of String)
        ' Random.Next(100000, 999999) gives 100000 to 999998, so each call reads and saves
        ' settings under its own registry path rather than one left by an earlier run.
        Dim sProfile As String = "Profiles\Profile" & New Random().Next(100000, 999999) & "\"
        ' oForm is typed Object, so these assignments are late-bound and need each form to expose
        ' these members.
        oForm.CURRENT_SCREEN_SCALING = 1.0
        oForm.REGKEY_OPTIONS = New PrisaVel.Crypting.EncryptionProperties With {.RegKey = sProfile & "General", .RegSubKey = "enc", .RegistryKey = "HKEY_CURRENT_USER"}
        oForm.PROFILE_PATH = sProfile
        Dim lstMessages As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread while a message box's modal loop pumps
        ' messages. That is why closing the box from Tick lets the click return.
        Using oShown As Form = oForm, oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick, Sub()
                                        ' OpenForms is copied to a list first because closing a
                                        ' form changes the collection while it is being walked.
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If oOpen IsNot oShown Then
                                                ' msgbox_text is read by reflection. When a form has
                                                ' no such field, ?. yields Nothing and CStr(Nothing)
                                                ' gives "", so only the caption is kept.
                                                lstMessages.Add(oOpen.Text & ": " & CStr(oOpen.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(oOpen)))
                                                oOpen.Close()
                                            End If
                                        Next
                                    End Sub
            oTimer.Start()
            ' Show rather than ShowDialog, so this method keeps running while the form's Load
            ' reads the profile's settings.
            oShown.Show()
            For Each oField In dFields
                ' Find searches nested containers, and (0) throws if no control has that name.
                oShown.Controls.Find(oField.Key, True)(0).Text = oField.Value
            Next
            ' Boxes opened while loading or filling are dropped, so only those caused by Test
            ' remain.
            lstMessages.Clear()

            CType(oShown.Controls.Find("cmdTest", True)(0), Button).PerformClick()

            ' The values typed are saved and read back.
            For Each oField In dFields
                Assert.Equal(oField.Value, oShown.Controls.Find(oField.Key, True)(0).Text)
            Next
        End Using
        Return lstMessages
    End Function

    <Fact>
    Public Sub Shopify_TestListsTheShopsProducts()
        Dim lstMessages = ClickTest(New Shopify.ShopifyOptions, New Dictionary(Of String, String) From {
            {"api_url", HOST & "shopify"}, {"token", "token"}, {"api_key", "key"}, {"api_secret", "secret"}})

        ' Only the text after the first ": " is compared, so the caption can vary. The list must
        ' hold exactly one message.
        Assert.Equal({"Connected Successfully"}, lstMessages.Select(Function(s) s.Substring(s.IndexOf(": ") + 2)))
    End Sub

    <Fact>
    Public Sub WooCommerce_TestAsksTheShopsSystemStatus()
        Dim lstMessages = ClickTest(New WooCommerce.WoocommerceOptions, New Dictionary(Of String, String) From {
            {"api_url", HOST & "woo/wp-json/wc/v3/"}, {"api_key", "ck"}, {"api_password", "cs"}})

        Assert.Equal({"Connected Successfully"}, lstMessages.Select(Function(s) s.Substring(s.IndexOf(": ") + 2)))
    End Sub

    <Fact>
    Public Sub Splynx_TestGetsAnAdminToken()
        Dim lstMessages = ClickTest(New Splynx.SPLynxOptions, New Dictionary(Of String, String) From {
            {"url", HOST & "splynx"}, {"login", "admin"}, {"password", "secret"}})

        ' Here caption and text are compared whole, including the URL that was typed.
        Assert.Equal({"Connection Successful: Successfully connected to " & HOST & "splynx"}, lstMessages)
    End Sub

    <Fact>
    Public Sub Magento2_TestReadsTheShopsCategories()
        Dim lstMessages = ClickTest(New Magento.V2.MagentoOptions, New Dictionary(Of String, String) From {
            {"api_url", HOST & "magento2/"}, {"api_token", "token"}})

        Assert.Equal({"Connection Successful: Successfully connected to " & HOST & "magento2/"}, lstMessages)
    End Sub

    <Fact>
    Public Sub Magento1_TestLogsIn()
        Dim lstMessages = ClickTest(New Magento.V1.MagentoOptions, New Dictionary(Of String, String) From {
            {"api_url", HOST & "magento1/api/xmlrpc/"}, {"api_username", "api"}, {"api_password", "secret"}})

        Assert.Equal({"Connection Successful: Successfully connected to " & HOST & "magento1/api/xmlrpc/"}, lstMessages)
    End Sub

    <Fact>
    Public Sub OsCommerce_TestReadsTheOrderStatusesUnderTheTypedPrefix()
        ' A shop on the local MariaDB (backend/backend on 127.0.0.1:3306) whose tables carry the prefix os_.
        Const TEST_DATABASE As String = "usc_os_prefix_tests"
        ' The connection names no database because the command creates it.
        Using oConnection As New MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;")
            oConnection.Open()
            ' The table carries the prefix os_, so the form only finds the two statuses if it uses
            ' the prefix typed into table_prefix.
            Using oCommand As New MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS " & TEST_DATABASE & "; CREATE DATABASE " & TEST_DATABASE & ";" &
                "CREATE TABLE " & TEST_DATABASE & ".os_orders_status (orders_status_id INT, language_id INT, orders_status_name VARCHAR(32));" &
                "INSERT INTO " & TEST_DATABASE & ".os_orders_status VALUES (1, 1, 'Pending'), (2, 1, 'Delivered')", oConnection)
                oCommand.ExecuteNonQuery()
            End Using
        End Using

        Dim lstMessages = ClickTest(New OsCommerce.OsCommerceOptions, New Dictionary(Of String, String) From {
            {"server", "127.0.0.1"}, {"port", "3306"}, {"database", TEST_DATABASE}, {"username", "backend"}, {"password", "backend"}, {"table_prefix", "os_"}})

        Assert.Equal({"Connected Successfully"}, lstMessages.Select(Function(s) s.Substring(s.IndexOf(": ") + 2)))
    End Sub
End Class
