<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchedule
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchedule))
        Me.chkEnable = New System.Windows.Forms.CheckBox()
        Me.pnlSchedule = New System.Windows.Forms.Panel()
        Me.startTime = New System.Windows.Forms.DateTimePicker()
        Me.period = New System.Windows.Forms.ComboBox()
        Me.interval = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRun = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlSchedule.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkEnable
        '
        Me.chkEnable.AutoSize = True
        Me.chkEnable.BackColor = System.Drawing.Color.Transparent
        Me.chkEnable.Location = New System.Drawing.Point(12, 12)
        Me.chkEnable.Name = "chkEnable"
        Me.chkEnable.Size = New System.Drawing.Size(107, 17)
        Me.chkEnable.TabIndex = 0
        Me.chkEnable.Text = "&Enable Schedule"
        Me.chkEnable.UseVisualStyleBackColor = False
        '
        'pnlSchedule
        '
        Me.pnlSchedule.BackColor = System.Drawing.Color.Transparent
        Me.pnlSchedule.Controls.Add(Me.startTime)
        Me.pnlSchedule.Controls.Add(Me.period)
        Me.pnlSchedule.Controls.Add(Me.interval)
        Me.pnlSchedule.Controls.Add(Me.Label1)
        Me.pnlSchedule.Controls.Add(Me.lblRun)
        Me.pnlSchedule.Location = New System.Drawing.Point(12, 46)
        Me.pnlSchedule.Name = "pnlSchedule"
        Me.pnlSchedule.Size = New System.Drawing.Size(366, 79)
        Me.pnlSchedule.TabIndex = 1
        '
        'startTime
        '
        Me.startTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.startTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.startTime.Location = New System.Drawing.Point(68, 40)
        Me.startTime.Name = "startTime"
        Me.startTime.Size = New System.Drawing.Size(232, 20)
        Me.startTime.TabIndex = 4
        '
        'period
        '
        Me.period.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.period.FormattingEnabled = True
        Me.period.Items.AddRange(New Object() {"days", "hrs", "minutes"})
        Me.period.Location = New System.Drawing.Point(138, 13)
        Me.period.Name = "period"
        Me.period.Size = New System.Drawing.Size(162, 21)
        Me.period.TabIndex = 3
        '
        'interval
        '
        Me.interval.Location = New System.Drawing.Point(68, 13)
        Me.interval.Name = "interval"
        Me.interval.Size = New System.Drawing.Size(64, 20)
        Me.interval.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Start at:"
        '
        'lblRun
        '
        Me.lblRun.AutoSize = True
        Me.lblRun.Location = New System.Drawing.Point(3, 16)
        Me.lblRun.Name = "lblRun"
        Me.lblRun.Size = New System.Drawing.Size(59, 13)
        Me.lblRun.TabIndex = 0
        Me.lblRun.Text = "Run every:"
        '
        'btnOK
        '
        Me.btnOK.Image = My.Resources.Resources.ok
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOK.Location = New System.Drawing.Point(252, 131)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 54)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&Save"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.Error32
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(318, 131)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 54)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "E&xit"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.sky_background
        Me.ClientSize = New System.Drawing.Size(395, 195)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pnlSchedule)
        Me.Controls.Add(Me.chkEnable)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schedule"
        Me.pnlSchedule.ResumeLayout(False)
        Me.pnlSchedule.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkEnable As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSchedule As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblRun As System.Windows.Forms.Label
    Friend WithEvents startTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents period As System.Windows.Forms.ComboBox
    Friend WithEvents interval As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
