<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddEditServer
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.NameL = New System.Windows.Forms.Label()
        Me.NameTB = New System.Windows.Forms.TextBox()
        Me.AddressL = New System.Windows.Forms.Label()
        Me.AddressTB = New System.Windows.Forms.TextBox()
        Me.PauseL = New System.Windows.Forms.Label()
        Me.PauseNUD = New System.Windows.Forms.NumericUpDown()
        Me.SecsEveryL = New System.Windows.Forms.Label()
        Me.EveryNUD = New System.Windows.Forms.NumericUpDown()
        Me.TilesL = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PauseNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EveryNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(172, 155)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 9
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 10
        Me.Cancel_Button.Text = "Cancel"
        '
        'NameL
        '
        Me.NameL.AutoSize = True
        Me.NameL.Location = New System.Drawing.Point(13, 13)
        Me.NameL.Name = "NameL"
        Me.NameL.Size = New System.Drawing.Size(69, 13)
        Me.NameL.TabIndex = 0
        Me.NameL.Text = "Server Name"
        '
        'NameTB
        '
        Me.NameTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTB.Location = New System.Drawing.Point(13, 30)
        Me.NameTB.Name = "NameTB"
        Me.NameTB.Size = New System.Drawing.Size(164, 20)
        Me.NameTB.TabIndex = 2
        '
        'AddressL
        '
        Me.AddressL.AutoSize = True
        Me.AddressL.Location = New System.Drawing.Point(16, 57)
        Me.AddressL.Name = "AddressL"
        Me.AddressL.Size = New System.Drawing.Size(79, 13)
        Me.AddressL.TabIndex = 0
        Me.AddressL.Text = "Server Address"
        '
        'AddressTB
        '
        Me.AddressTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressTB.Location = New System.Drawing.Point(13, 74)
        Me.AddressTB.Name = "AddressTB"
        Me.AddressTB.Size = New System.Drawing.Size(269, 20)
        Me.AddressTB.TabIndex = 4
        '
        'PauseL
        '
        Me.PauseL.AutoSize = True
        Me.PauseL.Location = New System.Drawing.Point(16, 112)
        Me.PauseL.Name = "PauseL"
        Me.PauseL.Size = New System.Drawing.Size(52, 13)
        Me.PauseL.TabIndex = 0
        Me.PauseL.Text = "Pause for"
        '
        'PauseNUD
        '
        Me.PauseNUD.Location = New System.Drawing.Point(74, 110)
        Me.PauseNUD.Name = "PauseNUD"
        Me.PauseNUD.Size = New System.Drawing.Size(41, 20)
        Me.PauseNUD.TabIndex = 6
        '
        'SecsEveryL
        '
        Me.SecsEveryL.AutoSize = True
        Me.SecsEveryL.Location = New System.Drawing.Point(121, 112)
        Me.SecsEveryL.Name = "SecsEveryL"
        Me.SecsEveryL.Size = New System.Drawing.Size(79, 13)
        Me.SecsEveryL.TabIndex = 0
        Me.SecsEveryL.Text = "seconds, every"
        '
        'EveryNUD
        '
        Me.EveryNUD.Location = New System.Drawing.Point(206, 110)
        Me.EveryNUD.Name = "EveryNUD"
        Me.EveryNUD.Size = New System.Drawing.Size(41, 20)
        Me.EveryNUD.TabIndex = 8
        '
        'TilesL
        '
        Me.TilesL.AutoSize = True
        Me.TilesL.Location = New System.Drawing.Point(253, 112)
        Me.TilesL.Name = "TilesL"
        Me.TilesL.Size = New System.Drawing.Size(28, 13)
        Me.TilesL.TabIndex = 0
        Me.TilesL.Text = "tiles."
        '
        'AddEditServer
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(330, 196)
        Me.Controls.Add(Me.TilesL)
        Me.Controls.Add(Me.EveryNUD)
        Me.Controls.Add(Me.SecsEveryL)
        Me.Controls.Add(Me.PauseNUD)
        Me.Controls.Add(Me.PauseL)
        Me.Controls.Add(Me.AddressTB)
        Me.Controls.Add(Me.AddressL)
        Me.Controls.Add(Me.NameTB)
        Me.Controls.Add(Me.NameL)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddEditServer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PauseNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EveryNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents NameL As System.Windows.Forms.Label
    Friend WithEvents NameTB As System.Windows.Forms.TextBox
    Friend WithEvents AddressL As System.Windows.Forms.Label
    Friend WithEvents AddressTB As System.Windows.Forms.TextBox
    Friend WithEvents PauseL As System.Windows.Forms.Label
    Friend WithEvents PauseNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecsEveryL As System.Windows.Forms.Label
    Friend WithEvents EveryNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents TilesL As System.Windows.Forms.Label

End Class
