<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.UpdateNow_Button = New System.Windows.Forms.Button
        Me.NextTime_Button = New System.Windows.Forms.Button
        Me.UpdateL = New System.Windows.Forms.Label
        Me.ReleaseNotesTB = New System.Windows.Forms.TextBox
        Me.DownloadProgressBar = New System.Windows.Forms.ProgressBar
        Me.DownloadingLabel = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UpdateNow_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NextTime_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(161, 225)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(258, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'UpdateNow_Button
        '
        Me.UpdateNow_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UpdateNow_Button.Location = New System.Drawing.Point(3, 3)
        Me.UpdateNow_Button.Name = "UpdateNow_Button"
        Me.UpdateNow_Button.Size = New System.Drawing.Size(123, 23)
        Me.UpdateNow_Button.TabIndex = 0
        Me.UpdateNow_Button.Text = "Update Now"
        '
        'NextTime_Button
        '
        Me.NextTime_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NextTime_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NextTime_Button.Location = New System.Drawing.Point(132, 3)
        Me.NextTime_Button.Name = "NextTime_Button"
        Me.NextTime_Button.Size = New System.Drawing.Size(123, 23)
        Me.NextTime_Button.TabIndex = 1
        Me.NextTime_Button.Text = "Remind Me Next Time"
        '
        'UpdateL
        '
        Me.UpdateL.AutoSize = True
        Me.UpdateL.Location = New System.Drawing.Point(12, 9)
        Me.UpdateL.Name = "UpdateL"
        Me.UpdateL.Size = New System.Drawing.Size(252, 13)
        Me.UpdateL.TabIndex = 1
        Me.UpdateL.Text = "A new version of TileDownloader is available online."
        '
        'ReleaseNotesTB
        '
        Me.ReleaseNotesTB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReleaseNotesTB.Location = New System.Drawing.Point(12, 35)
        Me.ReleaseNotesTB.Multiline = True
        Me.ReleaseNotesTB.Name = "ReleaseNotesTB"
        Me.ReleaseNotesTB.ReadOnly = True
        Me.ReleaseNotesTB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ReleaseNotesTB.Size = New System.Drawing.Size(407, 133)
        Me.ReleaseNotesTB.TabIndex = 3
        '
        'DownloadProgressBar
        '
        Me.DownloadProgressBar.Location = New System.Drawing.Point(12, 196)
        Me.DownloadProgressBar.Name = "DownloadProgressBar"
        Me.DownloadProgressBar.Size = New System.Drawing.Size(407, 23)
        Me.DownloadProgressBar.TabIndex = 4
        '
        'DownloadingLabel
        '
        Me.DownloadingLabel.AutoSize = True
        Me.DownloadingLabel.Location = New System.Drawing.Point(12, 177)
        Me.DownloadingLabel.Name = "DownloadingLabel"
        Me.DownloadingLabel.Size = New System.Drawing.Size(75, 13)
        Me.DownloadingLabel.TabIndex = 5
        Me.DownloadingLabel.Text = "Downloading.."
        Me.DownloadingLabel.Visible = False
        '
        'UpdateDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.NextTime_Button
        Me.ClientSize = New System.Drawing.Size(431, 266)
        Me.Controls.Add(Me.DownloadingLabel)
        Me.Controls.Add(Me.DownloadProgressBar)
        Me.Controls.Add(Me.ReleaseNotesTB)
        Me.Controls.Add(Me.UpdateL)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "UpdateDialog"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UpdateNow_Button As System.Windows.Forms.Button
    Friend WithEvents NextTime_Button As System.Windows.Forms.Button
    Friend WithEvents UpdateL As System.Windows.Forms.Label
    Friend WithEvents ReleaseNotesTB As System.Windows.Forms.TextBox
    Friend WithEvents DownloadProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents DownloadingLabel As System.Windows.Forms.Label
End Class
