Imports IxraVel

Public Class frmOptionsTests

    <Fact>
    Public Sub Load_KeepsTheEnabledPagesInTheirOrder()
        ' Opened the way frmMain opens it.
        Using frm As New frmOptions
            frm.Show()
            ' Set after Show and before LoadValues, so the load works from this
            ' semicolon-terminated list of pages.
            frm.strEnabledPages = "FTP;Profiles;MYSQL;"
            frm.LoadValues()
            Dim swWait As Stopwatch = Stopwatch.StartNew
            ' Pumps messages until the form reports it has loaded, capped at 20 seconds so a load
            ' that never finishes fails the assertion instead of hanging the run.
            Do Until frm.bolAlreadyLoaded OrElse swWait.ElapsedMilliseconds > 20000
                Application.DoEvents()
            Loop

            ' Joined with ";" and no trailing separator, so the expected string has no final
            ' semicolon.
            Dim sPages As String = String.Join(";", frm.tabOptions.TabPages.Cast(Of TabPage).Select(Function(p) p.Name))
            Assert.Equal("tabFTP;tabProfiles;tabMYSQL", sPages)
        End Using
    End Sub

End Class
