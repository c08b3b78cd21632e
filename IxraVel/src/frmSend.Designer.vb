<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSend
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSend))
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.your_name = New System.Windows.Forms.TextBox
        Me.your_email = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.your_message = New System.Windows.Forms.TextBox
        Me.send_warnings = New System.Windows.Forms.CheckBox
        Me.send_config = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnSend
        '
        Me.btnSend.Image = My.Resources.Resources.email_32
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSend.Location = New System.Drawing.Point(428, 227)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(60, 54)
        Me.btnSend.TabIndex = 8
        Me.btnSend.Text = "&Send"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.Error_32
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(494, 227)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 54)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Your &Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Your &Email:"
        '
        'your_name
        '
        Me.your_name.Location = New System.Drawing.Point(92, 24)
        Me.your_name.Name = "your_name"
        Me.your_name.Size = New System.Drawing.Size(464, 20)
        Me.your_name.TabIndex = 1
        '
        'your_email
        '
        Me.your_email.Location = New System.Drawing.Point(92, 52)
        Me.your_email.Name = "your_email"
        Me.your_email.Size = New System.Drawing.Size(464, 20)
        Me.your_email.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "&Message:"
        '
        'your_message
        '
        Me.your_message.Location = New System.Drawing.Point(92, 83)
        Me.your_message.Multiline = True
        Me.your_message.Name = "your_message"
        Me.your_message.Size = New System.Drawing.Size(462, 138)
        Me.your_message.TabIndex = 5
        '
        'send_warnings
        '
        Me.send_warnings.AutoSize = True
        Me.send_warnings.Checked = True
        Me.send_warnings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.send_warnings.Location = New System.Drawing.Point(92, 227)
        Me.send_warnings.Name = "send_warnings"
        Me.send_warnings.Size = New System.Drawing.Size(99, 17)
        Me.send_warnings.TabIndex = 6
        Me.send_warnings.Text = "Send &Warnings"
        Me.send_warnings.UseVisualStyleBackColor = True
        '
        'send_config
        '
        Me.send_config.AutoSize = True
        Me.send_config.Checked = True
        Me.send_config.CheckState = System.Windows.Forms.CheckState.Checked
        Me.send_config.Location = New System.Drawing.Point(92, 250)
        Me.send_config.Name = "send_config"
        Me.send_config.Size = New System.Drawing.Size(84, 17)
        Me.send_config.TabIndex = 7
        Me.send_config.Text = "Send &Config"
        Me.send_config.UseVisualStyleBackColor = True
        '
        'frmSend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 294)
        Me.Controls.Add(Me.send_config)
        Me.Controls.Add(Me.send_warnings)
        Me.Controls.Add(Me.your_message)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.your_email)
        Me.Controls.Add(Me.your_name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSend"
        Me.Text = "Send Errors"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents your_name As System.Windows.Forms.TextBox
    Friend WithEvents your_email As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents your_message As System.Windows.Forms.TextBox
    Friend WithEvents send_warnings As System.Windows.Forms.CheckBox
    Friend WithEvents send_config As System.Windows.Forms.CheckBox

End Class
