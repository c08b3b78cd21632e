<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProgressWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ProcessName = New System.Windows.Forms.Label()
        Me.ProcessTask = New System.Windows.Forms.Label()
        Me.ProcessTaskProgress = New System.Windows.Forms.Label()
        Me.ProcessTaskProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ProcessImage = New System.Windows.Forms.PictureBox()
        Me.CartImage = New System.Windows.Forms.PictureBox()
        Me.CartConnectionImage = New System.Windows.Forms.PictureBox()
        Me.TransferDirectionImage = New System.Windows.Forms.PictureBox()
        Me.AccountingConnectionImage = New System.Windows.Forms.PictureBox()
        Me.AccountingImage = New System.Windows.Forms.PictureBox()
        CType(Me.ProcessImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CartImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CartConnectionImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransferDirectionImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountingConnectionImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountingImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProcessImage
        '
        Me.ProcessImage.Location = New System.Drawing.Point(12, 12)
        Me.ProcessImage.Name = "ProcessImage"
        Me.ProcessImage.Size = New System.Drawing.Size(48, 48)
        '
        'ProcessName
        '
        Me.ProcessName.AutoSize = True
        Me.ProcessName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ProcessName.Location = New System.Drawing.Point(70, 12)
        Me.ProcessName.Name = "ProcessName"
        Me.ProcessName.Size = New System.Drawing.Size(0, 16)
        '
        'ProcessTask
        '
        Me.ProcessTask.AutoSize = True
        Me.ProcessTask.Location = New System.Drawing.Point(70, 36)
        Me.ProcessTask.Name = "ProcessTask"
        Me.ProcessTask.Size = New System.Drawing.Size(0, 13)
        '
        'ProcessTaskProgressBar
        '
        Me.ProcessTaskProgressBar.Location = New System.Drawing.Point(12, 72)
        Me.ProcessTaskProgressBar.Name = "ProcessTaskProgressBar"
        Me.ProcessTaskProgressBar.Size = New System.Drawing.Size(400, 20)
        '
        'ProcessTaskProgress
        '
        Me.ProcessTaskProgress.AutoSize = True
        Me.ProcessTaskProgress.Location = New System.Drawing.Point(12, 98)
        Me.ProcessTaskProgress.Name = "ProcessTaskProgress"
        Me.ProcessTaskProgress.Size = New System.Drawing.Size(0, 13)
        '
        'CartImage
        '
        Me.CartImage.Location = New System.Drawing.Point(12, 124)
        Me.CartImage.Name = "CartImage"
        Me.CartImage.Size = New System.Drawing.Size(48, 48)
        '
        'CartConnectionImage
        '
        Me.CartConnectionImage.Location = New System.Drawing.Point(82, 124)
        Me.CartConnectionImage.Name = "CartConnectionImage"
        Me.CartConnectionImage.Size = New System.Drawing.Size(48, 48)
        '
        'TransferDirectionImage
        '
        Me.TransferDirectionImage.Location = New System.Drawing.Point(188, 124)
        Me.TransferDirectionImage.Name = "TransferDirectionImage"
        Me.TransferDirectionImage.Size = New System.Drawing.Size(48, 48)
        '
        'AccountingConnectionImage
        '
        Me.AccountingConnectionImage.Location = New System.Drawing.Point(294, 124)
        Me.AccountingConnectionImage.Name = "AccountingConnectionImage"
        Me.AccountingConnectionImage.Size = New System.Drawing.Size(48, 48)
        '
        'AccountingImage
        '
        Me.AccountingImage.Location = New System.Drawing.Point(364, 124)
        Me.AccountingImage.Name = "AccountingImage"
        Me.AccountingImage.Size = New System.Drawing.Size(48, 48)
        '
        'ProgressWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 184)
        Me.Controls.Add(Me.ProcessImage)
        Me.Controls.Add(Me.ProcessName)
        Me.Controls.Add(Me.ProcessTask)
        Me.Controls.Add(Me.ProcessTaskProgressBar)
        Me.Controls.Add(Me.ProcessTaskProgress)
        Me.Controls.Add(Me.CartImage)
        Me.Controls.Add(Me.CartConnectionImage)
        Me.Controls.Add(Me.TransferDirectionImage)
        Me.Controls.Add(Me.AccountingConnectionImage)
        Me.Controls.Add(Me.AccountingImage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sync progress"
        CType(Me.ProcessImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CartImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CartConnectionImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransferDirectionImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountingConnectionImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountingImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ProcessName As System.Windows.Forms.Label
    Public WithEvents ProcessTask As System.Windows.Forms.Label
    Public WithEvents ProcessTaskProgress As System.Windows.Forms.Label
    Public WithEvents ProcessTaskProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents ProcessImage As System.Windows.Forms.PictureBox
    Public WithEvents CartImage As System.Windows.Forms.PictureBox
    Public WithEvents CartConnectionImage As System.Windows.Forms.PictureBox
    Public WithEvents TransferDirectionImage As System.Windows.Forms.PictureBox
    Public WithEvents AccountingConnectionImage As System.Windows.Forms.PictureBox
    Public WithEvents AccountingImage As System.Windows.Forms.PictureBox
End Class
