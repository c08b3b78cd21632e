<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomOptions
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
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.enabled_extensions = New System.Windows.Forms.CheckedListBox()
        Me.btnBrowseCustomPath = New System.Windows.Forms.Button()
        Me.custom_path = New System.Windows.Forms.TextBox()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.enable_custom = New JCS.ToggleSwitch()
        Me.lblExtensions = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPanel1
        '
        Me.grpPanel1.Controls.Add(Me.enabled_extensions)
        Me.grpPanel1.Controls.Add(Me.btnBrowseCustomPath)
        Me.grpPanel1.Controls.Add(Me.custom_path)
        Me.grpPanel1.Controls.Add(Me.lblConnection)
        Me.grpPanel1.Controls.Add(Me.Label1)
        Me.grpPanel1.Controls.Add(Me.enable_custom)
        Me.grpPanel1.Controls.Add(Me.lblExtensions)
        Me.grpPanel1.Controls.Add(Me.Label27)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(888, 331)
        Me.grpPanel1.TabIndex = 38
        Me.grpPanel1.TabStop = False
        Me.grpPanel1.Tag = ""
        Me.grpPanel1.Text = "grpPanel1"
        '
        'enabled_extensions
        '
        Me.enabled_extensions.FormattingEnabled = True
        Me.enabled_extensions.Location = New System.Drawing.Point(150, 100)
        Me.enabled_extensions.Name = "enabled_extensions"
        Me.enabled_extensions.Size = New System.Drawing.Size(223, 199)
        Me.enabled_extensions.TabIndex = 64
        '
        'btnBrowseCustomPath
        '
        Me.btnBrowseCustomPath.Location = New System.Drawing.Point(344, 71)
        Me.btnBrowseCustomPath.Name = "btnBrowseCustomPath"
        Me.btnBrowseCustomPath.Size = New System.Drawing.Size(29, 21)
        Me.btnBrowseCustomPath.TabIndex = 63
        Me.btnBrowseCustomPath.Text = "..."
        Me.btnBrowseCustomPath.UseVisualStyleBackColor = True
        '
        'custom_path
        '
        Me.custom_path.Location = New System.Drawing.Point(150, 72)
        Me.custom_path.Name = "custom_path"
        Me.custom_path.Size = New System.Drawing.Size(183, 20)
        Me.custom_path.TabIndex = 62
        '
        'lblConnection
        '
        Me.lblConnection.BackColor = System.Drawing.Color.DarkBlue
        Me.lblConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnection.ForeColor = System.Drawing.Color.White
        Me.lblConnection.Location = New System.Drawing.Point(0, 0)
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.Size = New System.Drawing.Size(888, 21)
        Me.lblConnection.TabIndex = 55
        Me.lblConnection.Tag = ""
        Me.lblConnection.Text = "Custom Extensions"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Enable Extensions:"
        '
        'enable_custom
        '
        Me.enable_custom.Location = New System.Drawing.Point(150, 47)
        Me.enable_custom.Name = "enable_custom"
        Me.enable_custom.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_custom.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enable_custom.Size = New System.Drawing.Size(50, 19)
        Me.enable_custom.TabIndex = 38
        '
        'lblExtensions
        '
        Me.lblExtensions.AutoSize = True
        Me.lblExtensions.Location = New System.Drawing.Point(25, 100)
        Me.lblExtensions.Name = "lblExtensions"
        Me.lblExtensions.Size = New System.Drawing.Size(103, 13)
        Me.lblExtensions.TabIndex = 41
        Me.lblExtensions.Text = "Enabled Extensions:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(25, 75)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 13)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = "Custom Path:"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(149, 26)
        Me.lblTitle.TabIndex = 39
        Me.lblTitle.Text = "Custom Options"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(632, 581)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 25)
        Me.btnOK.TabIndex = 67
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(757, 581)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 25)
        Me.btnCancel.TabIndex = 68
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmCustomOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 618)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.grpPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Custom"
        Me.grpPanel1.ResumeLayout(False)
        Me.grpPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents enable_custom As JCS.ToggleSwitch
    Friend WithEvents lblExtensions As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents enabled_extensions As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnBrowseCustomPath As System.Windows.Forms.Button
    Friend WithEvents custom_path As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
