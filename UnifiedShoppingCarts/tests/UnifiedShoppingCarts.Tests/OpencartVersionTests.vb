''' <summary>
''' The OpenCart upgrades that a run applies before its steps, on a shop made from
''' stubs/mariadb/opencart.sql.
''' </summary>
Public Class OpencartVersionTests

    <Fact>
    Public Sub CheckVersion_RunsEveryStepOnAFreshShop()
        Dim oDatabase = ShopDatabase.Create("usc_oc_version_tests", "opencart.sql")

        Assert.True(New UnifiedShoppingCarts.GEOpenCartVersion("oc_") With {._ConnectedDatabase = oDatabase}.CheckVersion(New RalleBex.ProgressWindow))

        ' Step 1.0.0.4 adds the category's external_id.
        Assert.Equal(1, oDatabase.getDataTable("SHOW COLUMNS FROM oc_category LIKE 'external_id'", "").Rows.Count)
    End Sub
End Class
