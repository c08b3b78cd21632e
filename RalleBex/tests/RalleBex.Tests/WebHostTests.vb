''' <summary>
''' The update check host through the project's own Version class, against the local stand-in (stubs/HostStandIn,
''' started by .ci/run) at the addresses App.config sets.
''' </summary>
Public Class WebHostTests

    <Fact>
    Public Sub UpdateCheckAnswersTheLatestVersion()
        ' The stand-in answers from latest-version-<app>.txt in its data folder, which the run sets.
        Dim sData = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"),
                       IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "HostStandIn", "data"))
        Dim sApp = "RalleBexTest" & Guid.NewGuid.ToString("N")
        Dim sFile = IO.Path.Combine(sData, "latest-version-" & sApp & ".txt")
        IO.File.WriteAllText(sFile, "3.4.5.6")
        Try
            Dim v = New Version().GetLatestVersion(sApp.Insert(9, " "))
            Assert.Equal({3, 4, 5, 6}, {v.Major, v.Minor, v.Build, v.Revision})
        Finally
            IO.File.Delete(sFile)
        End Try
    End Sub
End Class
