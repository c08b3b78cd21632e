' Lets the user view and edit a Windows Task Scheduler task named Valralia that relaunches the
' running program with /AUTO. On load, LoadSchedule reads the task's first trigger into the enable
' checkbox, the interval and period fields and the start time. OK calls SaveSchedule, which either
' deletes the task or rebuilds and re-registers it from those same fields. The period text
' LoadSchedule writes ("minutes", "hrs", "days") is among the values SaveSchedule accepts after
' upper-casing, so a loaded schedule can be saved unchanged.
Imports Microsoft.Win32.TaskScheduler

Public Class frmSchedule

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub LoadSchedule()
        Try
            Using ts As New TaskService()
                ' The True argument also searches subfolders, so a task named Valralia outside the
                ' root folder is still found.
                Dim task As Task = ts.FindTask("Valralia", True)
                If task Is Nothing Then
                    chkEnable.Checked = False
                Else
                    chkEnable.Checked = True
                    ' Only the first trigger is read. Minutes is the minutes component, not the
                    ' total. A 90-minute interval (1h 30m) has Minutes = 30 and is shown as 90
                    ' minutes, while exactly 2 hours has Minutes = 0 and falls to the hours
                    ' branch.
                    If task.Definition.Triggers(0).Repetition.Interval.Minutes > 0 Then
                        period.Text = "minutes"
                        interval.Text = CInt(task.Definition.Triggers(0).Repetition.Interval.TotalMinutes)
                    Else
                        If task.Definition.Triggers(0).Repetition.Interval.Hours > 0 Then
                            interval.Text = task.Definition.Triggers(0).Repetition.Interval.Hours
                            period.Text = "hrs"
                        Else
                            ' With no repetition interval, only a daily trigger is understood; any
                            ' other trigger type leaves the box unchecked and hides the panel.
                            If TypeOf task.Definition.Triggers(0) Is DailyTrigger Then
                                interval.Text = CType(task.Definition.Triggers(0), DailyTrigger).DaysInterval
                                period.Text = "days"
                            Else
                                chkEnable.Checked = False
                            End If
                        End If
                    End If
                    startTime.Value = task.Definition.Triggers(0).StartBoundary
                End If
                ' Set here as well as in CheckedChanged because that event fires only when Checked
                ' actually changes value.
                pnlSchedule.Visible = chkEnable.Checked
            End Using
        Catch ex As Exception
            MsgBox("Unable to load schedule, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub SaveSchedule()
        Try
            Using ts As New TaskService()
                If chkEnable.Checked = False Then
                    Try
                        ' A failure is ignored only when no task exists, so disabling when no task exists does nothing.
                        ts.RootFolder.DeleteTask("Valralia")
                    Catch ex As Exception
                        If ts.GetTask("Valralia") IsNot Nothing Then Throw
                    End Try
                Else
                    Dim td As TaskDefinition = ts.NewTask()
                    td.RegistrationInfo.Description = "Valralia Scheduled Task"
                    ' Val reads the leading number, so "15 min" gives 15 and text with no leading
                    ' digits gives 0.
                    Dim interval As Integer = Val(Me.interval.Text.ToString)
                    Dim period As String = Me.period.Text.ToString.ToUpper
                    Dim startTime As DateTime = Me.startTime.Value

                    ' Any existing task is removed first, with errors such as its absence ignored,
                    ' so the new definition replaces it.
                    Try
                        ts.RootFolder.DeleteTask("Valralia")
                    Catch ex As Exception
                    End Try
                    Select Case period
                        Case "MINUTES"
                            'daily at the chosen minute interval for duration of 24 hours
                            Dim runevery As WeeklyTrigger = New WeeklyTrigger(DaysOfTheWeek.Sunday, 1) With {.DaysOfWeek = DaysOfTheWeek.AllDays}
                            ' Every day of every week, the trigger starts at the chosen time and
                            ' repeats at the interval for 24 hours. For example, 15 minutes from
                            ' 08:00 runs at 08:00, 08:15 and so on through the day.
                            With runevery
                                .Repetition.Interval = TimeSpan.FromMinutes(interval)
                                .StartBoundary = startTime
                                .Repetition.Duration = TimeSpan.FromHours(24)
                            End With
                            td.Triggers.Add(runevery)
                        Case "HOURS", "HRS"
                            Dim runevery As WeeklyTrigger = New WeeklyTrigger(DaysOfTheWeek.Sunday, 1) With {.DaysOfWeek = DaysOfTheWeek.AllDays}
                            With runevery
                                ' Same trigger as the minutes case, with the interval counted in
                                ' whole hours.
                                .Repetition.Interval = TimeSpan.FromHours(interval)
                                .StartBoundary = startTime
                                .Repetition.Duration = TimeSpan.FromHours(24)
                            End With
                            td.Triggers.Add(runevery)
                        Case "DAYS"
                            ' One run at the start time every DaysInterval days; for example, 3
                            ' means every third day.
                            td.Triggers.Add(New DailyTrigger(1) With {.DaysInterval = interval, .StartBoundary = startTime})
                    End Select
                    ' Launches this program's own assembly path with the /AUTO argument; no
                    ' working directory is given.
                    td.Actions.Add(New ExecAction(Reflection.Assembly.GetExecutingAssembly().Location, "/AUTO", Nothing))
                    ts.RootFolder.RegisterTaskDefinition("Valralia", td)
                    MsgBox("Scheduled task Valralia has been added")
                End If
            End Using
        Catch ex As Exception
            MsgBox("Unable to setup schedule, " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSchedule()
    End Sub

    Private Sub chkEnable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnable.CheckedChanged
        pnlSchedule.Visible = chkEnable.Checked
    End Sub

    Private Sub frmSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSchedule()
    End Sub
End Class
