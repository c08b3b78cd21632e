<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWarnings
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWarnings))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Text Item 1", "Column2", "Column3", "Column4"}, 1, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)), Nothing)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item 2", "Col2", "Col3", "Col 4"}, 3)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item 3"}, 3, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)), Nothing)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 4", 4)
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.imgProgress = New System.Windows.Forms.ImageList(Me.components)
        Me.lsvOutput = New System.Windows.Forms.ListView()
        Me.colTask = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colModule = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRecord = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMessage = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.filter_by_status = New System.Windows.Forms.ComboBox()
        Me.labFilter = New System.Windows.Forms.Label()
        Me.pnlError = New System.Windows.Forms.Panel()
        Me.labExplanation = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnHideError = New System.Windows.Forms.Button()
        Me.labAdditional = New System.Windows.Forms.Label()
        Me.labMessage = New System.Windows.Forms.Label()
        Me.labDateTime = New System.Windows.Forms.Label()
        Me.labError = New System.Windows.Forms.Label()
        Me.labSeverity = New System.Windows.Forms.Label()
        Me.labRecordID = New System.Windows.Forms.Label()
        Me.labModule = New System.Windows.Forms.Label()
        Me.labTask = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClipboard = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlError.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(12, 28)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(840, 409)
        Me.txtLog.TabIndex = 0
        '
        'imgProgress
        '
        Me.imgProgress.ImageStream = CType(resources.GetObject("imgProgress.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgProgress.TransparentColor = System.Drawing.Color.Transparent
        Me.imgProgress.Images.SetKeyName(0, "Critical")
        Me.imgProgress.Images.SetKeyName(1, "Major")
        Me.imgProgress.Images.SetKeyName(2, "Minor")
        Me.imgProgress.Images.SetKeyName(3, "Warning")
        Me.imgProgress.Images.SetKeyName(4, "Info")
        '
        'lsvOutput
        '
        Me.lsvOutput.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lsvOutput.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTask, Me.colModule, Me.colRecord, Me.colMessage})
        Me.lsvOutput.FullRowSelect = True
        Me.lsvOutput.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvOutput.HideSelection = False
        Me.lsvOutput.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4})
        Me.lsvOutput.LargeImageList = Me.imgProgress
        Me.lsvOutput.Location = New System.Drawing.Point(12, 28)
        Me.lsvOutput.Name = "lsvOutput"
        Me.lsvOutput.Size = New System.Drawing.Size(550, 409)
        Me.lsvOutput.SmallImageList = Me.imgProgress
        Me.lsvOutput.TabIndex = 3
        Me.lsvOutput.UseCompatibleStateImageBehavior = False
        Me.lsvOutput.View = System.Windows.Forms.View.Details
        '
        'colTask
        '
        Me.colTask.Text = "Task"
        Me.colTask.Width = 160
        '
        'colModule
        '
        Me.colModule.Text = "Module"
        Me.colModule.Width = 100
        '
        'colRecord
        '
        Me.colRecord.Text = "Record"
        '
        'colMessage
        '
        Me.colMessage.Text = "Message"
        Me.colMessage.Width = 300
        '
        'filter_by_status
        '
        Me.filter_by_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.filter_by_status.FormattingEnabled = True
        Me.filter_by_status.Location = New System.Drawing.Point(12, 476)
        Me.filter_by_status.Name = "filter_by_status"
        Me.filter_by_status.Size = New System.Drawing.Size(182, 21)
        Me.filter_by_status.TabIndex = 5
        '
        'labFilter
        '
        Me.labFilter.AutoSize = True
        Me.labFilter.BackColor = System.Drawing.Color.Transparent
        Me.labFilter.Location = New System.Drawing.Point(12, 443)
        Me.labFilter.Name = "labFilter"
        Me.labFilter.Size = New System.Drawing.Size(32, 13)
        Me.labFilter.TabIndex = 6
        Me.labFilter.Text = "Filter:"
        '
        'pnlError
        '
        Me.pnlError.BackColor = System.Drawing.Color.Silver
        Me.pnlError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlError.Controls.Add(Me.labExplanation)
        Me.pnlError.Controls.Add(Me.Label10)
        Me.pnlError.Controls.Add(Me.btnHideError)
        Me.pnlError.Controls.Add(Me.labAdditional)
        Me.pnlError.Controls.Add(Me.labMessage)
        Me.pnlError.Controls.Add(Me.labDateTime)
        Me.pnlError.Controls.Add(Me.labError)
        Me.pnlError.Controls.Add(Me.labSeverity)
        Me.pnlError.Controls.Add(Me.labRecordID)
        Me.pnlError.Controls.Add(Me.labModule)
        Me.pnlError.Controls.Add(Me.labTask)
        Me.pnlError.Controls.Add(Me.Label9)
        Me.pnlError.Controls.Add(Me.Label8)
        Me.pnlError.Controls.Add(Me.Label7)
        Me.pnlError.Controls.Add(Me.Label6)
        Me.pnlError.Controls.Add(Me.Label5)
        Me.pnlError.Controls.Add(Me.Label4)
        Me.pnlError.Controls.Add(Me.Label3)
        Me.pnlError.Controls.Add(Me.Label2)
        Me.pnlError.Location = New System.Drawing.Point(12, 133)
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(840, 304)
        Me.pnlError.TabIndex = 7
        Me.pnlError.Visible = False
        '
        'labExplanation
        '
        Me.labExplanation.AutoSize = True
        Me.labExplanation.Location = New System.Drawing.Point(117, 214)
        Me.labExplanation.Name = "labExplanation"
        Me.labExplanation.Size = New System.Drawing.Size(70, 13)
        Me.labExplanation.TabIndex = 18
        Me.labExplanation.Text = "{Explanation}"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 214)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Explanation:"
        '
        'btnHideError
        '
        Me.btnHideError.Image = My.Resources.Resources.ok_32
        Me.btnHideError.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnHideError.Location = New System.Drawing.Point(12, 230)
        Me.btnHideError.Name = "btnHideError"
        Me.btnHideError.Size = New System.Drawing.Size(60, 54)
        Me.btnHideError.TabIndex = 16
        Me.btnHideError.Text = "&OK"
        Me.btnHideError.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHideError.UseVisualStyleBackColor = True
        '
        'labAdditional
        '
        Me.labAdditional.AutoSize = True
        Me.labAdditional.ForeColor = System.Drawing.Color.Blue
        Me.labAdditional.Location = New System.Drawing.Point(117, 187)
        Me.labAdditional.Name = "labAdditional"
        Me.labAdditional.Size = New System.Drawing.Size(93, 13)
        Me.labAdditional.TabIndex = 15
        Me.labAdditional.Text = "{AdditionalDetails}"
        '
        'labMessage
        '
        Me.labMessage.AutoSize = True
        Me.labMessage.ForeColor = System.Drawing.Color.Blue
        Me.labMessage.Location = New System.Drawing.Point(117, 162)
        Me.labMessage.Name = "labMessage"
        Me.labMessage.Size = New System.Drawing.Size(58, 13)
        Me.labMessage.TabIndex = 14
        Me.labMessage.Text = "{Message}"
        '
        'labDateTime
        '
        Me.labDateTime.AutoSize = True
        Me.labDateTime.Location = New System.Drawing.Point(117, 137)
        Me.labDateTime.Name = "labDateTime"
        Me.labDateTime.Size = New System.Drawing.Size(61, 13)
        Me.labDateTime.TabIndex = 13
        Me.labDateTime.Text = "{DateTime}"
        '
        'labError
        '
        Me.labError.AutoSize = True
        Me.labError.Location = New System.Drawing.Point(117, 112)
        Me.labError.Name = "labError"
        Me.labError.Size = New System.Drawing.Size(59, 13)
        Me.labError.TabIndex = 12
        Me.labError.Text = "{ErrorNum}"
        '
        'labSeverity
        '
        Me.labSeverity.AutoSize = True
        Me.labSeverity.Location = New System.Drawing.Point(117, 87)
        Me.labSeverity.Name = "labSeverity"
        Me.labSeverity.Size = New System.Drawing.Size(53, 13)
        Me.labSeverity.TabIndex = 11
        Me.labSeverity.Text = "{Severity}"
        '
        'labRecordID
        '
        Me.labRecordID.AutoSize = True
        Me.labRecordID.ForeColor = System.Drawing.Color.Blue
        Me.labRecordID.Location = New System.Drawing.Point(117, 62)
        Me.labRecordID.Name = "labRecordID"
        Me.labRecordID.Size = New System.Drawing.Size(61, 13)
        Me.labRecordID.TabIndex = 10
        Me.labRecordID.Text = "{RecordID}"
        '
        'labModule
        '
        Me.labModule.AutoSize = True
        Me.labModule.Location = New System.Drawing.Point(117, 37)
        Me.labModule.Name = "labModule"
        Me.labModule.Size = New System.Drawing.Size(50, 13)
        Me.labModule.TabIndex = 9
        Me.labModule.Text = "{Module}"
        '
        'labTask
        '
        Me.labTask.AutoSize = True
        Me.labTask.Location = New System.Drawing.Point(117, 12)
        Me.labTask.Name = "labTask"
        Me.labTask.Size = New System.Drawing.Size(39, 13)
        Me.labTask.TabIndex = 8
        Me.labTask.Text = "{Task}"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 137)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Date/Time:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Additional Details:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Message:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Error Number:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Severity:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Record ID(s):"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Module:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Task:"
        '
        'btnClipboard
        '
        Me.btnClipboard.Image = My.Resources.Resources.clipboard_321
        Me.btnClipboard.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnClipboard.Location = New System.Drawing.Point(660, 443)
        Me.btnClipboard.Name = "btnClipboard"
        Me.btnClipboard.Size = New System.Drawing.Size(60, 54)
        Me.btnClipboard.TabIndex = 8
        Me.btnClipboard.Text = "&Clipboard"
        Me.btnClipboard.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClipboard.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Image = My.Resources.Resources.email_32
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSend.Location = New System.Drawing.Point(726, 443)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(60, 54)
        Me.btnSend.TabIndex = 2
        Me.btnSend.Text = "&Send"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = My.Resources.Resources.ok_32
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOK.Location = New System.Drawing.Point(792, 443)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 54)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmWarnings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 503)
        Me.Controls.Add(Me.btnClipboard)
        Me.Controls.Add(Me.pnlError)
        Me.Controls.Add(Me.labFilter)
        Me.Controls.Add(Me.filter_by_status)
        Me.Controls.Add(Me.lsvOutput)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtLog)
        Me.Name = "frmWarnings"
        Me.Text = "Warnings"
        Me.pnlError.ResumeLayout(False)
        Me.pnlError.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents imgProgress As System.Windows.Forms.ImageList
    Protected Friend WithEvents lsvOutput As System.Windows.Forms.ListView
    Friend WithEvents colTask As System.Windows.Forms.ColumnHeader
    Friend WithEvents colModule As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRecord As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMessage As System.Windows.Forms.ColumnHeader
    Friend WithEvents filter_by_status As System.Windows.Forms.ComboBox
    Friend WithEvents labFilter As System.Windows.Forms.Label
    Friend WithEvents pnlError As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents labAdditional As System.Windows.Forms.Label
    Friend WithEvents labMessage As System.Windows.Forms.Label
    Friend WithEvents labDateTime As System.Windows.Forms.Label
    Friend WithEvents labError As System.Windows.Forms.Label
    Friend WithEvents labSeverity As System.Windows.Forms.Label
    Friend WithEvents labRecordID As System.Windows.Forms.Label
    Friend WithEvents labModule As System.Windows.Forms.Label
    Friend WithEvents labTask As System.Windows.Forms.Label
    Friend WithEvents btnHideError As System.Windows.Forms.Button
    Friend WithEvents btnClipboard As System.Windows.Forms.Button
    Friend WithEvents labExplanation As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
