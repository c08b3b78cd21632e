<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectAccounting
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpPanel1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAccountingMYOB19 = New System.Windows.Forms.Label()
        Me.picAccountingMYOB19 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblAccountingMYOBLive = New System.Windows.Forms.Label()
        Me.picAccountingMYOBLive = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblAccountingNetsuite = New System.Windows.Forms.Label()
        Me.picAccountingNetsuite = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblAccountingXero = New System.Windows.Forms.Label()
        Me.picAccountingXero = New System.Windows.Forms.PictureBox()
        Me.grpPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picAccountingMYOB19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.picAccountingMYOBLive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.picAccountingNetsuite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.picAccountingXero, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(177, 26)
        Me.lblTitle.TabIndex = 40
        Me.lblTitle.Text = "Accounting System"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(468, 242)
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
        Me.btnCancel.Location = New System.Drawing.Point(593, 242)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 25)
        Me.btnCancel.TabIndex = 68
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpPanel1
        Me.grpPanel1.Controls.Add(Me.Panel4)
        Me.grpPanel1.Controls.Add(Me.Panel3)
        Me.grpPanel1.Controls.Add(Me.Panel2)
        Me.grpPanel1.Controls.Add(Me.Panel1)
        Me.grpPanel1.Location = New System.Drawing.Point(0, 50)
        Me.grpPanel1.Name = "grpPanel1"
        Me.grpPanel1.Size = New System.Drawing.Size(724, 186)
        Me.grpPanel1.TabIndex = 69
        Me.grpPanel1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblAccountingMYOB19)
        Me.Panel1.Controls.Add(Me.picAccountingMYOB19)
        Me.Panel1.Location = New System.Drawing.Point(30, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(144, 130)
        Me.Panel1.TabIndex = 74
        '
        'lblAccountingMYOB19
        '
        Me.lblAccountingMYOB19.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountingMYOB19.Location = New System.Drawing.Point(-1, 70)
        Me.lblAccountingMYOB19.Name = "lblAccountingMYOB19"
        Me.lblAccountingMYOB19.Size = New System.Drawing.Size(144, 53)
        Me.lblAccountingMYOB19.TabIndex = 75
        Me.lblAccountingMYOB19.Text = "MYOB AccountRight 19"
        Me.lblAccountingMYOB19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picAccountingMYOB19
        '
        Me.picAccountingMYOB19.Image = Global.Valralia.My.Resources.Resources.accounting_myob_19
        Me.picAccountingMYOB19.Location = New System.Drawing.Point(12, 3)
        Me.picAccountingMYOB19.Name = "picAccountingMYOB19"
        Me.picAccountingMYOB19.Size = New System.Drawing.Size(120, 64)
        Me.picAccountingMYOB19.TabIndex = 69
        Me.picAccountingMYOB19.TabStop = False
        Me.picAccountingMYOB19.Tag = "1"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblAccountingMYOBLive)
        Me.Panel2.Controls.Add(Me.picAccountingMYOBLive)
        Me.Panel2.Location = New System.Drawing.Point(194, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(144, 130)
        Me.Panel2.TabIndex = 75
        '
        'lblAccountingMYOBLive
        '
        Me.lblAccountingMYOBLive.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountingMYOBLive.Location = New System.Drawing.Point(-1, 70)
        Me.lblAccountingMYOBLive.Name = "lblAccountingMYOBLive"
        Me.lblAccountingMYOBLive.Size = New System.Drawing.Size(144, 53)
        Me.lblAccountingMYOBLive.TabIndex = 75
        Me.lblAccountingMYOBLive.Text = "MYOB AccountRight Live"
        Me.lblAccountingMYOBLive.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picAccountingMYOBLive
        '
        Me.picAccountingMYOBLive.Image = Global.Valralia.My.Resources.Resources.accounting_myob
        Me.picAccountingMYOBLive.Location = New System.Drawing.Point(12, 3)
        Me.picAccountingMYOBLive.Name = "picAccountingMYOBLive"
        Me.picAccountingMYOBLive.Size = New System.Drawing.Size(120, 64)
        Me.picAccountingMYOBLive.TabIndex = 69
        Me.picAccountingMYOBLive.TabStop = False
        Me.picAccountingMYOBLive.Tag = "2"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblAccountingNetsuite)
        Me.Panel3.Controls.Add(Me.picAccountingNetsuite)
        Me.Panel3.Location = New System.Drawing.Point(358, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(144, 130)
        Me.Panel3.TabIndex = 76
        '
        'lblAccountingNetsuite
        '
        Me.lblAccountingNetsuite.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountingNetsuite.Location = New System.Drawing.Point(-1, 70)
        Me.lblAccountingNetsuite.Name = "lblAccountingNetsuite"
        Me.lblAccountingNetsuite.Size = New System.Drawing.Size(144, 53)
        Me.lblAccountingNetsuite.TabIndex = 75
        Me.lblAccountingNetsuite.Text = "NetSuite"
        Me.lblAccountingNetsuite.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picAccountingNetsuite
        '
        Me.picAccountingNetsuite.Image = Global.Valralia.My.Resources.Resources.netsuite
        Me.picAccountingNetsuite.Location = New System.Drawing.Point(12, 3)
        Me.picAccountingNetsuite.Name = "picAccountingNetsuite"
        Me.picAccountingNetsuite.Size = New System.Drawing.Size(120, 64)
        Me.picAccountingNetsuite.TabIndex = 69
        Me.picAccountingNetsuite.TabStop = False
        Me.picAccountingNetsuite.Tag = "3"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lblAccountingXero)
        Me.Panel4.Controls.Add(Me.picAccountingXero)
        Me.Panel4.Location = New System.Drawing.Point(522, 30)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(144, 130)
        Me.Panel4.TabIndex = 77
        '
        'lblAccountingXero
        '
        Me.lblAccountingXero.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountingXero.Location = New System.Drawing.Point(-1, 70)
        Me.lblAccountingXero.Name = "lblAccountingXero"
        Me.lblAccountingXero.Size = New System.Drawing.Size(144, 53)
        Me.lblAccountingXero.TabIndex = 75
        Me.lblAccountingXero.Text = "Xero"
        Me.lblAccountingXero.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picAccountingXero
        '
        Me.picAccountingXero.Image = Global.Valralia.My.Resources.Resources.accounting_xero
        Me.picAccountingXero.Location = New System.Drawing.Point(12, 3)
        Me.picAccountingXero.Name = "picAccountingXero"
        Me.picAccountingXero.Size = New System.Drawing.Size(120, 64)
        Me.picAccountingXero.TabIndex = 69
        Me.picAccountingXero.TabStop = False
        Me.picAccountingXero.Tag = "4"
        '
        'frmSelectAccounting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(722, 279)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPanel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectAccounting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.grpPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picAccountingMYOB19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.picAccountingMYOBLive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.picAccountingNetsuite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.picAccountingXero, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpPanel1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblAccountingMYOB19 As System.Windows.Forms.Label
    Friend WithEvents picAccountingMYOB19 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblAccountingMYOBLive As System.Windows.Forms.Label
    Friend WithEvents picAccountingMYOBLive As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblAccountingNetsuite As System.Windows.Forms.Label
    Friend WithEvents picAccountingNetsuite As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblAccountingXero As System.Windows.Forms.Label
    Friend WithEvents picAccountingXero As System.Windows.Forms.PictureBox
End Class
