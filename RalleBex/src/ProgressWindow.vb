''' <summary>
''' The progress screen of a sync run. The main window may hand in its own status controls in
''' place of these (New ProgressWindow With {.ProcessName = ...}); every step then writes to them.
''' The bar follows Succeeded + Failed + Skipped, the records a step has dealt with.
''' </summary>
Public Class ProgressWindow
    Protected _Succeeded As Integer
    Protected _Failed As Integer
    Protected _Skipped As Integer

    Public Property IsCancelled As Boolean = False
    ''' <summary>
    ''' The run's database log table and how often it is written, set by the program when it logs
    ''' to a database.
    ''' </summary>
    Public Property DBLog As Object
    Public Property DBLogFrequency As Integer

    Public Property Succeeded As Integer
        Get
            Return _Succeeded
        End Get
        Set(value As Integer)
            _Succeeded = value
            ShowProgress()
        End Set
    End Property
    Public Property Failed As Integer
        Get
            Return _Failed
        End Get
        Set(value As Integer)
            _Failed = value
            ShowProgress()
        End Set
    End Property
    Public Property Skipped As Integer
        Get
            Return _Skipped
        End Get
        Set(value As Integer)
            _Skipped = value
            ShowProgress()
        End Set
    End Property

    Protected Sub ShowProgress()
        With ProcessTaskProgressBar
            .Value = Math.Max(.Minimum, Math.Min(.Maximum, _Succeeded + _Failed + _Skipped))
        End With
    End Sub

    ''' <summary>
    ''' Zeroes the counts and the bar for the next list of records.
    ''' </summary>
    Public Sub ResetValues()
        _Succeeded = 0
        _Failed = 0
        _Skipped = 0
        ProcessTaskProgressBar.Value = ProcessTaskProgressBar.Minimum
    End Sub

    ''' <summary>
    ''' Clears the task lines and the counts at the start of a step.
    ''' </summary>
    Public Sub Reset()
        ResetValues()
        ProcessTask.Text = ""
        ProcessTaskProgress.Text = ""
    End Sub
End Class
