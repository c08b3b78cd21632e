Imports IxraVel
Imports RalleBex

Public Class frmWarningsTests

    <Fact>
    Public Sub Filter_ShowsOnlyTheChosenSeverity()
        Dim clLog As New clsErrorLogging
        ' Two entries of different severities, so the filter has one to keep and one to drop.
        clLog.AddGenericError(Nothing, "clsVMTransferItems", "RunFunction", ErrorSeverity.Critical, "Item not saved", "")
        clLog.AddGenericError(Nothing, "clsVMTransferStock", "RunFunction", ErrorSeverity.Warning, "Stock level missing", "")

        Using frm As New frmWarnings With {.OutputErrors = clLog}
            frm.Show()
            ' Lets pending messages run so the list is filled before it is counted.
            Application.DoEvents()
            Dim lsvOutput As ListView = frm.Controls.Find("lsvOutput", True)(0)
            Dim cmbFilter As ComboBox = frm.Controls.Find("filter_by_status", True)(0)
            Assert.Equal(2, lsvOutput.Items.Count)
            ' The first column shows the class name in a readable form, not as it was passed to
            ' AddGenericError.
            Assert.Equal("VM Transfer Items", lsvOutput.Items(0).Text)

            ' Position 0 is "*All"; a severity's position is its value + 1.
            cmbFilter.SelectedIndex = CInt(ErrorSeverity.Warning) + 1

            ' Setting SelectedIndex alone re-filters the list; no further message pumping happens
            ' before the count.
            Assert.Equal(1, lsvOutput.Items.Count)
            ' SubItems(3) is the message column.
            Assert.Equal("Stock level missing", lsvOutput.Items(0).SubItems(3).Text)
        End Using
    End Sub

End Class
