<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadingForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DownloadingForm))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CancelB = New System.Windows.Forms.Button()
        Me.DownloadingL = New System.Windows.Forms.Label()
        Me.ShowTileCB = New System.Windows.Forms.CheckBox()
        Me.PauseL = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 46)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(256, 256)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 308)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(256, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 1
        '
        'CancelB
        '
        Me.CancelB.Location = New System.Drawing.Point(192, 351)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.Size = New System.Drawing.Size(75, 23)
        Me.CancelB.TabIndex = 2
        Me.CancelB.Text = "Cancel"
        Me.CancelB.UseVisualStyleBackColor = True
        '
        'DownloadingL
        '
        Me.DownloadingL.AutoSize = True
        Me.DownloadingL.Location = New System.Drawing.Point(13, 13)
        Me.DownloadingL.Name = "DownloadingL"
        Me.DownloadingL.Size = New System.Drawing.Size(39, 13)
        Me.DownloadingL.TabIndex = 3
        Me.DownloadingL.Text = "Label1"
        '
        'ShowTileCB
        '
        Me.ShowTileCB.AutoSize = True
        Me.ShowTileCB.Checked = True
        Me.ShowTileCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowTileCB.Location = New System.Drawing.Point(16, 355)
        Me.ShowTileCB.Name = "ShowTileCB"
        Me.ShowTileCB.Size = New System.Drawing.Size(135, 17)
        Me.ShowTileCB.TabIndex = 4
        Me.ShowTileCB.Text = "Show downloaded tiles"
        Me.ShowTileCB.UseVisualStyleBackColor = True
        '
        'PauseL
        '
        Me.PauseL.AutoSize = True
        Me.PauseL.Location = New System.Drawing.Point(16, 315)
        Me.PauseL.Name = "PauseL"
        Me.PauseL.Size = New System.Drawing.Size(37, 13)
        Me.PauseL.TabIndex = 5
        Me.PauseL.Text = "Pause"
        Me.PauseL.Visible = False
        '
        'DownloadingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(279, 386)
        Me.Controls.Add(Me.PauseL)
        Me.Controls.Add(Me.ShowTileCB)
        Me.Controls.Add(Me.DownloadingL)
        Me.Controls.Add(Me.CancelB)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DownloadingForm"
        Me.Text = "Downloading"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CancelB As System.Windows.Forms.Button
    Friend WithEvents DownloadingL As System.Windows.Forms.Label
    Friend WithEvents ShowTileCB As System.Windows.Forms.CheckBox
    Friend WithEvents PauseL As System.Windows.Forms.Label
End Class
