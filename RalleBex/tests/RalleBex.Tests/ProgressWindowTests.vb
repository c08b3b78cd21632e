Imports RalleBex

Public Class ProgressWindowTests
    <Fact>
    Public Sub BarFollowsTheRecordsDealtWith()
        Using pwProgress As New ProgressWindow
            ' With Maximum 3, one success plus one failure must put the bar at 2, so both
            ' Succeeded and Failed count toward its value.
            pwProgress.ProcessTaskProgressBar.Maximum = 3
            pwProgress.Succeeded += 1
            pwProgress.Failed += 1
            Assert.Equal(2, pwProgress.ProcessTaskProgressBar.Value)
            ' a record first counted as skipped and then as failed counts once
            pwProgress.Failed += 1
            pwProgress.Skipped -= 1
            ' The counts now add up to 7 (1 succeeded, 2 failed, 4 skipped), yet the bar must read
            ' 3, the Maximum set above.
            pwProgress.Skipped += 5
            Assert.Equal(3, pwProgress.ProcessTaskProgressBar.Value)

            ' Reset must zero both the bar and the counters.
            pwProgress.Reset()
            Assert.Equal(0, pwProgress.ProcessTaskProgressBar.Value)
            Assert.Equal(0, pwProgress.Failed)
        End Using
    End Sub
End Class
