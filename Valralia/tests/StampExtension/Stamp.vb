''' <summary>
''' The extension's panel for Options → Custom Options: its first GroupBox, whose Tag names the key its values are kept under.
''' </summary>
Public Class frmOptions
    Inherits Form

    Public Sub New()
        Dim grpStamp As New GroupBox With {.Name = "grpStamp", .Tag = "Stamp", .Text = "Stamp"}
        grpStamp.Controls.Add(New Label With {.Tag = "Stamp", .Text = "Stamp"})
        grpStamp.Controls.Add(New TextBox With {.Name = "stamp_text", .Top = 30})
        Controls.Add(grpStamp)
    End Sub
End Class

''' <summary>
''' A step the run puts before its own steps; it notes its name, its place in the run and "auto" on an automatic run in
''' StampExtension.log beside the DLL.
''' </summary>
Public Class clsStampBefore
    Inherits IxraVel.clsUSTransfer

    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        IO.File.AppendAllText(IO.Path.ChangeExtension(GetType(frmOptions).Assembly.Location, "log"), Me.GetType.Name & " " & Key & If(RunningOnAuto, " auto", "") & vbLf)
        Return IxraVel.TransferStatus.Success
    End Function
End Class

''' <summary>
''' The same step, which RunAfter puts after the run's own steps.
''' </summary>
Public Class clsStampAfter
    Inherits clsStampBefore

    Public Property RunAfter As Boolean
End Class
