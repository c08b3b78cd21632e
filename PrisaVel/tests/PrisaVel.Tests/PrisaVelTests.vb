Imports PrisaVel

Public Class PrisaVelTests

    'The local MariaDB (stubs/mariadb/start.sh); PRISAVEL_TEST_DB points the test at another one
    Private ReadOnly DbConnectionString As String = If(Environment.GetEnvironmentVariable("PRISAVEL_TEST_DB"),
        "Driver={MariaDB Unicode};Server=127.0.0.1;Port=3306;UID=backend;PWD=backend")

    <Fact>
    Public Sub LoadComboItems_FillsComboFromRecordsetReadFromDatabase()
        Dim conn As New ADODB.Connection
        ' Opens over ODBC with the MariaDB driver named in the connection string.
        conn.Open(DbConnectionString)
        conn.Execute("CREATE DATABASE IF NOT EXISTS prisavel_tests")
        ' Dropping and recreating the table gives each run the same two rows, whatever an earlier
        ' run left behind.
        conn.Execute("DROP TABLE IF EXISTS prisavel_tests.shipping")
        conn.Execute("CREATE TABLE prisavel_tests.shipping (id INT PRIMARY KEY, name VARCHAR(40))")
        conn.Execute("INSERT INTO prisavel_tests.shipping VALUES (1, 'Road'), (2, 'Air')")
        Dim rs As ADODB.Recordset = conn.Execute("SELECT id, name FROM prisavel_tests.shipping ORDER BY id")
        conn.Close()

        Dim cmb As New ComboBox
        ' The arguments are the value field, the text field, the value to select and the label of
        ' an extra first entry.
        Call New clsPrisaVel(False).LoadComboItems(cmb, rs, "id", "name", "2", "(none)")

        ' The "(none)" entry comes before the rows, which keep the query's id order.
        Assert.Equal({"(none)", "Road", "Air"}, cmb.Items.Cast(Of ComboItem).Select(Function(i) i.name).ToArray)
        ' Selection is matched by value, so "2" picks Air.
        Assert.Equal("2", CType(cmb.SelectedItem, ComboItem).value)
    End Sub

    <Fact>
    Public Sub SetRegValue_ThenGetRegValue_ReadsItBackWhateverTheBackslashes()
        Dim cl As New clsPrisaVel(False)
        ' The path parts carry stray leading and trailing backslashes, and the integer 3 comes
        ' back as the string "3".
        cl.SetRegValue({"Profiles\Profile7\", "General"}, "cart_type", 3)
        Assert.Equal("3", cl.GetRegValue({"Profiles\Profile7", "\General\"}, "cart_type", ""))
        ' GetReg with the whole path reads the same value, so both ways of naming the key reach
        ' one registry value.
        Assert.Equal("3", cl.GetReg("Profiles\Profile7\General", "cart_type"))
        ' A missing value gives back the default passed in.
        Assert.Equal("none", cl.GetRegValue({"Profiles\Profile7", "General"}, "missing", "none"))
    End Sub

    <Fact>
    Public Sub EncryptString_RoundTripsThroughTheRegistryKey()
        Dim props As New Crypting.EncryptionProperties With {.RegKey = "Encoding", .RegSubKey = "TestRoundTrip", .RegistryKey = "HKEY_CURRENT_USER"}
        ' Encryption and decryption use separate objects, so the round trip works only through the
        ' key saved in the registry value that props names.
        Dim sEncrypted As String = New Crypting().encrypt_string("s3cret pass", props)

        Assert.NotEqual("s3cret pass", sEncrypted)
        Assert.Equal("s3cret pass", New Crypting().decrypt_string(sEncrypted, props))
    End Sub

    <Fact>
    Public Sub EncryptString_ByAnotherObject_KeepsEarlierValuesReadable()
        Dim props As New Crypting.EncryptionProperties With {.RegKey = "Encoding", .RegSubKey = "TestTwoWriters", .RegistryKey = "HKEY_CURRENT_USER"}
        Dim sFirst As String = New Crypting().encrypt_string("first", props)
        ' The second object loads the key the first one stored instead of saving its own, so the
        ' first value still decrypts.
        Dim sSecond As String = New Crypting().encrypt_string("second", props)

        Assert.Equal("first", New Crypting().decrypt_string(sFirst, props))
        Assert.Equal("second", New Crypting().decrypt_string(sSecond, props))
    End Sub

    <Fact>
    Public Sub LoadSQLDrivers_ListsTheDriversUnixOdbcKnows()
        Dim cmb As New ComboBox
        Call New clsPrisaVel(False).LoadSQLDrivers(cmb)
        ' This only checks that the MariaDB driver is listed; other drivers may be there too.
        Assert.Contains("MariaDB Unicode", cmb.Items.Cast(Of Object).Select(Function(i) i.ToString))
    End Sub

    <Fact>
    Public Sub AppendURL_JoinsTheBaseAndThePiece()
        ' The piece's leading slash is not doubled, and a trailing slash is added.
        Assert.Equal("http://shop.example/api/orders/", New clsPrisaVel(False).AppendURL("http://shop.example/api", "/orders"))
    End Sub

    <Fact>
    Public Sub FromUnixTime_ReadsBackACurrentTime()
        Dim cl As New clsPrisaVel(False)
        ' The literal has no fractional seconds, so the round trip can be checked with exact
        ' equality.
        Dim dTime As Date = #3/1/2024 10:30:00 AM#
        Assert.Equal(dTime, cl.FromUnixTime(cl.ToUnixTime(dTime)))
    End Sub
End Class
