' Stand-in for the JCS ToggleSwitch control (not served by any registry here): an on/off switch
' drawn as a push-style CheckBox that shows ON or OFF in OnFont or OffFont. Checked, Enabled and
' CheckedChanged come from CheckBox.
Public Class ToggleSwitch
    Inherits CheckBox

    Private _OnFont As Font
    Private _OffFont As Font

    Public Sub New()
        Appearance = Appearance.Button
        TextAlign = ContentAlignment.MiddleCenter
        ShowState()
    End Sub

    Public Property OnFont As Font
        Get
            Return If(_OnFont, Font)
        End Get
        Set(value As Font)
            _OnFont = value
            ShowState()
        End Set
    End Property

    Public Property OffFont As Font
        Get
            Return If(_OffFont, Font)
        End Get
        Set(value As Font)
            _OffFont = value
            ShowState()
        End Set
    End Property

    Protected Overrides Sub OnCheckedChanged(e As EventArgs)
        ShowState()
        MyBase.OnCheckedChanged(e)
    End Sub

    Private Sub ShowState()
        If Checked Then
            Text = "ON"
            If _OnFont IsNot Nothing Then Font = _OnFont
        Else
            Text = "OFF"
            If _OffFont IsNot Nothing Then Font = _OffFont
        End If
    End Sub
End Class
