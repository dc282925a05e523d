<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MinXTB = New System.Windows.Forms.TextBox()
        Me.MaxXTB = New System.Windows.Forms.TextBox()
        Me.MinXL = New System.Windows.Forms.Label()
        Me.MaxXL = New System.Windows.Forms.Label()
        Me.MaxYL = New System.Windows.Forms.Label()
        Me.MinYL = New System.Windows.Forms.Label()
        Me.MaxYTB = New System.Windows.Forms.TextBox()
        Me.MinYTB = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TileCountL = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BrowseB = New System.Windows.Forms.Button()
        Me.ZoomNUD = New System.Windows.Forms.NumericUpDown()
        Me.ZoomL = New System.Windows.Forms.Label()
        Me.DownloadB = New System.Windows.Forms.Button()
        Me.FeedbackTB = New System.Windows.Forms.TextBox()
        Me.DirectoryTB = New System.Windows.Forms.TextBox()
        Me.ClearB = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.LatLonTab = New System.Windows.Forms.TabPage()
        Me.NoOfTilesL = New System.Windows.Forms.Label()
        Me.ZoomLevelsL = New System.Windows.Forms.Label()
        Me.ZoomLevelsCLB = New System.Windows.Forms.CheckedListBox()
        Me.DownloadSlippyB = New System.Windows.Forms.Button()
        Me.MapBrowser = New System.Windows.Forms.WebBrowser()
        Me.XYTab = New System.Windows.Forms.TabPage()
        Me.UpdateTab = New System.Windows.Forms.TabPage()
        Me.UpdateB = New System.Windows.Forms.Button()
        Me.SettingsTab = New System.Windows.Forms.TabPage()
        Me.SaveB = New System.Windows.Forms.Button()
        Me.DeleteServerB = New System.Windows.Forms.Button()
        Me.EditServerB = New System.Windows.Forms.Button()
        Me.AddServerB = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ServersLV = New System.Windows.Forms.ListView()
        Me.NameCH = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AddressCH = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeDelayCH = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EveryCH = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CheckUpdateCB = New System.Windows.Forms.CheckBox()
        Me.ErrorsTab = New System.Windows.Forms.TabPage()
        Me.LoadErrorsButton = New System.Windows.Forms.Button()
        Me.SaveErrorsButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.RetryButton = New System.Windows.Forms.Button()
        Me.ErrorsListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ToggleButton = New System.Windows.Forms.Button()
        Me.UnTickAllCheckBox = New System.Windows.Forms.CheckBox()
        Me.AboutTabPage = New System.Windows.Forms.TabPage()
        Me.AboutRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.CheckNowButton = New System.Windows.Forms.Button()
        Me.LatestVersionLabel = New System.Windows.Forms.Label()
        Me.ThisVersionLabel = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ServerCB = New System.Windows.Forms.ComboBox()
        Me.ServerL = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ZoomNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.LatLonTab.SuspendLayout()
        Me.XYTab.SuspendLayout()
        Me.UpdateTab.SuspendLayout()
        Me.SettingsTab.SuspendLayout()
        Me.ErrorsTab.SuspendLayout()
        Me.AboutTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'MinXTB
        '
        Me.MinXTB.Location = New System.Drawing.Point(14, 73)
        Me.MinXTB.Name = "MinXTB"
        Me.MinXTB.Size = New System.Drawing.Size(100, 20)
        Me.MinXTB.TabIndex = 0
        '
        'MaxXTB
        '
        Me.MaxXTB.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MaxXTB.Location = New System.Drawing.Point(390, 132)
        Me.MaxXTB.Name = "MaxXTB"
        Me.MaxXTB.Size = New System.Drawing.Size(100, 20)
        Me.MaxXTB.TabIndex = 2
        '
        'MinXL
        '
        Me.MinXL.AutoSize = True
        Me.MinXL.Location = New System.Drawing.Point(15, 54)
        Me.MinXL.Name = "MinXL"
        Me.MinXL.Size = New System.Drawing.Size(34, 13)
        Me.MinXL.TabIndex = 2
        Me.MinXL.Text = "Min X"
        '
        'MaxXL
        '
        Me.MaxXL.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MaxXL.AutoSize = True
        Me.MaxXL.Location = New System.Drawing.Point(387, 113)
        Me.MaxXL.Name = "MaxXL"
        Me.MaxXL.Size = New System.Drawing.Size(37, 13)
        Me.MaxXL.TabIndex = 3
        Me.MaxXL.Text = "Max X"
        '
        'MaxYL
        '
        Me.MaxYL.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MaxYL.AutoSize = True
        Me.MaxYL.Location = New System.Drawing.Point(281, 155)
        Me.MaxYL.Name = "MaxYL"
        Me.MaxYL.Size = New System.Drawing.Size(37, 13)
        Me.MaxYL.TabIndex = 7
        Me.MaxYL.Text = "Max Y"
        '
        'MinYL
        '
        Me.MinYL.AutoSize = True
        Me.MinYL.Location = New System.Drawing.Point(121, 9)
        Me.MinYL.Name = "MinYL"
        Me.MinYL.Size = New System.Drawing.Size(34, 13)
        Me.MinYL.TabIndex = 6
        Me.MinYL.Text = "Min Y"
        '
        'MaxYTB
        '
        Me.MaxYTB.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MaxYTB.Location = New System.Drawing.Point(284, 174)
        Me.MaxYTB.Name = "MaxYTB"
        Me.MaxYTB.Size = New System.Drawing.Size(100, 20)
        Me.MaxYTB.TabIndex = 3
        '
        'MinYTB
        '
        Me.MinYTB.Location = New System.Drawing.Point(120, 28)
        Me.MinYTB.Name = "MinYTB"
        Me.MinYTB.Size = New System.Drawing.Size(100, 20)
        Me.MinYTB.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.GroupBox1.Controls.Add(Me.TileCountL)
        Me.GroupBox1.Location = New System.Drawing.Point(130, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 100)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'TileCountL
        '
        Me.TileCountL.AutoSize = True
        Me.TileCountL.Location = New System.Drawing.Point(54, 46)
        Me.TileCountL.Name = "TileCountL"
        Me.TileCountL.Size = New System.Drawing.Size(95, 13)
        Me.TileCountL.TabIndex = 0
        Me.TileCountL.Text = "0 tiles to download"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Download to.."
        '
        'BrowseB
        '
        Me.BrowseB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseB.Location = New System.Drawing.Point(646, 6)
        Me.BrowseB.Name = "BrowseB"
        Me.BrowseB.Size = New System.Drawing.Size(27, 20)
        Me.BrowseB.TabIndex = 11
        Me.BrowseB.Text = "..."
        Me.BrowseB.UseVisualStyleBackColor = True
        '
        'ZoomNUD
        '
        Me.ZoomNUD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomNUD.Location = New System.Drawing.Point(164, 307)
        Me.ZoomNUD.Maximum = New Decimal(New Integer() {18, 0, 0, 0})
        Me.ZoomNUD.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomNUD.Name = "ZoomNUD"
        Me.ZoomNUD.Size = New System.Drawing.Size(40, 20)
        Me.ZoomNUD.TabIndex = 5
        Me.ZoomNUD.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'ZoomL
        '
        Me.ZoomL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomL.AutoSize = True
        Me.ZoomL.Location = New System.Drawing.Point(161, 288)
        Me.ZoomL.Name = "ZoomL"
        Me.ZoomL.Size = New System.Drawing.Size(34, 13)
        Me.ZoomL.TabIndex = 13
        Me.ZoomL.Text = "Zoom"
        '
        'DownloadB
        '
        Me.DownloadB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DownloadB.Location = New System.Drawing.Point(232, 304)
        Me.DownloadB.Name = "DownloadB"
        Me.DownloadB.Size = New System.Drawing.Size(75, 23)
        Me.DownloadB.TabIndex = 14
        Me.DownloadB.Text = "Download"
        Me.DownloadB.UseVisualStyleBackColor = True
        '
        'FeedbackTB
        '
        Me.FeedbackTB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FeedbackTB.Location = New System.Drawing.Point(12, 444)
        Me.FeedbackTB.Multiline = True
        Me.FeedbackTB.Name = "FeedbackTB"
        Me.FeedbackTB.ReadOnly = True
        Me.FeedbackTB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FeedbackTB.Size = New System.Drawing.Size(692, 69)
        Me.FeedbackTB.TabIndex = 16
        '
        'DirectoryTB
        '
        Me.DirectoryTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DirectoryTB.Location = New System.Drawing.Point(91, 6)
        Me.DirectoryTB.Name = "DirectoryTB"
        Me.DirectoryTB.Size = New System.Drawing.Size(549, 20)
        Me.DirectoryTB.TabIndex = 4
        '
        'ClearB
        '
        Me.ClearB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearB.Location = New System.Drawing.Point(401, 26)
        Me.ClearB.Name = "ClearB"
        Me.ClearB.Size = New System.Drawing.Size(89, 23)
        Me.ClearB.TabIndex = 17
        Me.ClearB.Text = "Clear Co-ords"
        Me.ClearB.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.LatLonTab)
        Me.TabControl1.Controls.Add(Me.XYTab)
        Me.TabControl1.Controls.Add(Me.UpdateTab)
        Me.TabControl1.Controls.Add(Me.SettingsTab)
        Me.TabControl1.Controls.Add(Me.ErrorsTab)
        Me.TabControl1.Controls.Add(Me.AboutTabPage)
        Me.TabControl1.Location = New System.Drawing.Point(12, 59)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(692, 379)
        Me.TabControl1.TabIndex = 18
        '
        'LatLonTab
        '
        Me.LatLonTab.Controls.Add(Me.NoOfTilesL)
        Me.LatLonTab.Controls.Add(Me.ZoomLevelsL)
        Me.LatLonTab.Controls.Add(Me.ZoomLevelsCLB)
        Me.LatLonTab.Controls.Add(Me.DownloadSlippyB)
        Me.LatLonTab.Controls.Add(Me.MapBrowser)
        Me.LatLonTab.Location = New System.Drawing.Point(4, 22)
        Me.LatLonTab.Name = "LatLonTab"
        Me.LatLonTab.Padding = New System.Windows.Forms.Padding(3)
        Me.LatLonTab.Size = New System.Drawing.Size(684, 353)
        Me.LatLonTab.TabIndex = 2
        Me.LatLonTab.Text = "Lat-Lon"
        Me.LatLonTab.UseVisualStyleBackColor = True
        '
        'NoOfTilesL
        '
        Me.NoOfTilesL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.NoOfTilesL.AutoSize = True
        Me.NoOfTilesL.Location = New System.Drawing.Point(295, 293)
        Me.NoOfTilesL.Name = "NoOfTilesL"
        Me.NoOfTilesL.Size = New System.Drawing.Size(95, 13)
        Me.NoOfTilesL.TabIndex = 10
        Me.NoOfTilesL.Text = "0 tiles to download"
        '
        'ZoomLevelsL
        '
        Me.ZoomLevelsL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZoomLevelsL.AutoSize = True
        Me.ZoomLevelsL.Location = New System.Drawing.Point(600, 6)
        Me.ZoomLevelsL.Name = "ZoomLevelsL"
        Me.ZoomLevelsL.Size = New System.Drawing.Size(68, 13)
        Me.ZoomLevelsL.TabIndex = 9
        Me.ZoomLevelsL.Text = "Zoom Levels"
        '
        'ZoomLevelsCLB
        '
        Me.ZoomLevelsCLB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZoomLevelsCLB.CheckOnClick = True
        Me.ZoomLevelsCLB.FormattingEnabled = True
        Me.ZoomLevelsCLB.Items.AddRange(New Object() {"5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18"})
        Me.ZoomLevelsCLB.Location = New System.Drawing.Point(603, 22)
        Me.ZoomLevelsCLB.Name = "ZoomLevelsCLB"
        Me.ZoomLevelsCLB.Size = New System.Drawing.Size(59, 229)
        Me.ZoomLevelsCLB.TabIndex = 8
        '
        'DownloadSlippyB
        '
        Me.DownloadSlippyB.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.DownloadSlippyB.Enabled = False
        Me.DownloadSlippyB.Location = New System.Drawing.Point(305, 324)
        Me.DownloadSlippyB.Name = "DownloadSlippyB"
        Me.DownloadSlippyB.Size = New System.Drawing.Size(75, 23)
        Me.DownloadSlippyB.TabIndex = 7
        Me.DownloadSlippyB.Text = "Download"
        Me.DownloadSlippyB.UseVisualStyleBackColor = True
        '
        'MapBrowser
        '
        Me.MapBrowser.AllowNavigation = False
        Me.MapBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MapBrowser.Location = New System.Drawing.Point(6, 6)
        Me.MapBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.MapBrowser.Name = "MapBrowser"
        Me.MapBrowser.ScrollBarsEnabled = False
        Me.MapBrowser.Size = New System.Drawing.Size(591, 284)
        Me.MapBrowser.TabIndex = 6
        Me.MapBrowser.WebBrowserShortcutsEnabled = False
        '
        'XYTab
        '
        Me.XYTab.Controls.Add(Me.GroupBox1)
        Me.XYTab.Controls.Add(Me.ClearB)
        Me.XYTab.Controls.Add(Me.DownloadB)
        Me.XYTab.Controls.Add(Me.MinXTB)
        Me.XYTab.Controls.Add(Me.ZoomL)
        Me.XYTab.Controls.Add(Me.ZoomNUD)
        Me.XYTab.Controls.Add(Me.MaxXTB)
        Me.XYTab.Controls.Add(Me.MinXL)
        Me.XYTab.Controls.Add(Me.MaxXL)
        Me.XYTab.Controls.Add(Me.MinYTB)
        Me.XYTab.Controls.Add(Me.MaxYTB)
        Me.XYTab.Controls.Add(Me.MinYL)
        Me.XYTab.Controls.Add(Me.MaxYL)
        Me.XYTab.Location = New System.Drawing.Point(4, 22)
        Me.XYTab.Name = "XYTab"
        Me.XYTab.Padding = New System.Windows.Forms.Padding(3)
        Me.XYTab.Size = New System.Drawing.Size(684, 353)
        Me.XYTab.TabIndex = 0
        Me.XYTab.Text = "X-Y coords"
        Me.XYTab.UseVisualStyleBackColor = True
        '
        'UpdateTab
        '
        Me.UpdateTab.Controls.Add(Me.UpdateB)
        Me.UpdateTab.Location = New System.Drawing.Point(4, 22)
        Me.UpdateTab.Name = "UpdateTab"
        Me.UpdateTab.Padding = New System.Windows.Forms.Padding(3)
        Me.UpdateTab.Size = New System.Drawing.Size(684, 353)
        Me.UpdateTab.TabIndex = 1
        Me.UpdateTab.Text = "Update"
        Me.UpdateTab.UseVisualStyleBackColor = True
        '
        'UpdateB
        '
        Me.UpdateB.Location = New System.Drawing.Point(207, 198)
        Me.UpdateB.Name = "UpdateB"
        Me.UpdateB.Size = New System.Drawing.Size(75, 23)
        Me.UpdateB.TabIndex = 0
        Me.UpdateB.Text = "Update All"
        Me.UpdateB.UseVisualStyleBackColor = True
        '
        'SettingsTab
        '
        Me.SettingsTab.Controls.Add(Me.SaveB)
        Me.SettingsTab.Controls.Add(Me.DeleteServerB)
        Me.SettingsTab.Controls.Add(Me.EditServerB)
        Me.SettingsTab.Controls.Add(Me.AddServerB)
        Me.SettingsTab.Controls.Add(Me.Label4)
        Me.SettingsTab.Controls.Add(Me.Label3)
        Me.SettingsTab.Controls.Add(Me.ServersLV)
        Me.SettingsTab.Controls.Add(Me.CheckUpdateCB)
        Me.SettingsTab.Location = New System.Drawing.Point(4, 22)
        Me.SettingsTab.Name = "SettingsTab"
        Me.SettingsTab.Size = New System.Drawing.Size(684, 353)
        Me.SettingsTab.TabIndex = 3
        Me.SettingsTab.Text = "Settings"
        Me.SettingsTab.UseVisualStyleBackColor = True
        '
        'SaveB
        '
        Me.SaveB.Location = New System.Drawing.Point(325, 201)
        Me.SaveB.Name = "SaveB"
        Me.SaveB.Size = New System.Drawing.Size(95, 23)
        Me.SaveB.TabIndex = 8
        Me.SaveB.Text = "Save List"
        Me.SaveB.UseVisualStyleBackColor = True
        '
        'DeleteServerB
        '
        Me.DeleteServerB.Location = New System.Drawing.Point(224, 202)
        Me.DeleteServerB.Name = "DeleteServerB"
        Me.DeleteServerB.Size = New System.Drawing.Size(95, 23)
        Me.DeleteServerB.TabIndex = 7
        Me.DeleteServerB.Text = "Delete Server.."
        Me.DeleteServerB.UseVisualStyleBackColor = True
        '
        'EditServerB
        '
        Me.EditServerB.Location = New System.Drawing.Point(123, 202)
        Me.EditServerB.Name = "EditServerB"
        Me.EditServerB.Size = New System.Drawing.Size(95, 23)
        Me.EditServerB.TabIndex = 6
        Me.EditServerB.Text = "Edit Server.."
        Me.EditServerB.UseVisualStyleBackColor = True
        '
        'AddServerB
        '
        Me.AddServerB.Location = New System.Drawing.Point(22, 202)
        Me.AddServerB.Name = "AddServerB"
        Me.AddServerB.Size = New System.Drawing.Size(95, 23)
        Me.AddServerB.TabIndex = 5
        Me.AddServerB.Text = "Add Server.."
        Me.AddServerB.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(19, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(633, 62)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tile Servers."
        '
        'ServersLV
        '
        Me.ServersLV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServersLV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameCH, Me.AddressCH, Me.TimeDelayCH, Me.EveryCH})
        Me.ServersLV.Location = New System.Drawing.Point(22, 75)
        Me.ServersLV.MultiSelect = False
        Me.ServersLV.Name = "ServersLV"
        Me.ServersLV.Size = New System.Drawing.Size(630, 120)
        Me.ServersLV.TabIndex = 1
        Me.ServersLV.UseCompatibleStateImageBehavior = False
        Me.ServersLV.View = System.Windows.Forms.View.Details
        '
        'NameCH
        '
        Me.NameCH.Text = "Server Name"
        Me.NameCH.Width = 115
        '
        'AddressCH
        '
        Me.AddressCH.Text = "Address"
        Me.AddressCH.Width = 327
        '
        'TimeDelayCH
        '
        Me.TimeDelayCH.Text = "Pause for.."
        Me.TimeDelayCH.Width = 78
        '
        'EveryCH
        '
        Me.EveryCH.Text = "Every.."
        Me.EveryCH.Width = 58
        '
        'CheckUpdateCB
        '
        Me.CheckUpdateCB.AutoSize = True
        Me.CheckUpdateCB.Location = New System.Drawing.Point(22, 21)
        Me.CheckUpdateCB.Name = "CheckUpdateCB"
        Me.CheckUpdateCB.Size = New System.Drawing.Size(163, 17)
        Me.CheckUpdateCB.TabIndex = 0
        Me.CheckUpdateCB.Text = "Check for updates on startup"
        Me.CheckUpdateCB.UseVisualStyleBackColor = True
        '
        'ErrorsTab
        '
        Me.ErrorsTab.Controls.Add(Me.LoadErrorsButton)
        Me.ErrorsTab.Controls.Add(Me.SaveErrorsButton)
        Me.ErrorsTab.Controls.Add(Me.ClearButton)
        Me.ErrorsTab.Controls.Add(Me.RetryButton)
        Me.ErrorsTab.Controls.Add(Me.ErrorsListView)
        Me.ErrorsTab.Controls.Add(Me.ToggleButton)
        Me.ErrorsTab.Controls.Add(Me.UnTickAllCheckBox)
        Me.ErrorsTab.Location = New System.Drawing.Point(4, 22)
        Me.ErrorsTab.Name = "ErrorsTab"
        Me.ErrorsTab.Size = New System.Drawing.Size(684, 353)
        Me.ErrorsTab.TabIndex = 4
        Me.ErrorsTab.Text = "Errors"
        Me.ErrorsTab.UseVisualStyleBackColor = True
        '
        'LoadErrorsButton
        '
        Me.LoadErrorsButton.Location = New System.Drawing.Point(125, 318)
        Me.LoadErrorsButton.Name = "LoadErrorsButton"
        Me.LoadErrorsButton.Size = New System.Drawing.Size(86, 23)
        Me.LoadErrorsButton.TabIndex = 6
        Me.LoadErrorsButton.Text = "Load Contents"
        Me.LoadErrorsButton.UseVisualStyleBackColor = True
        '
        'SaveErrorsButton
        '
        Me.SaveErrorsButton.Location = New System.Drawing.Point(33, 318)
        Me.SaveErrorsButton.Name = "SaveErrorsButton"
        Me.SaveErrorsButton.Size = New System.Drawing.Size(86, 23)
        Me.SaveErrorsButton.TabIndex = 5
        Me.SaveErrorsButton.Text = "Save Contents"
        Me.SaveErrorsButton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(594, 3)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearButton.TabIndex = 4
        Me.ClearButton.Text = "Clear List"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'RetryButton
        '
        Me.RetryButton.Location = New System.Drawing.Point(594, 318)
        Me.RetryButton.Name = "RetryButton"
        Me.RetryButton.Size = New System.Drawing.Size(75, 23)
        Me.RetryButton.TabIndex = 3
        Me.RetryButton.Text = "Retry"
        Me.RetryButton.UseVisualStyleBackColor = True
        '
        'ErrorsListView
        '
        Me.ErrorsListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorsListView.CheckBoxes = True
        Me.ErrorsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ErrorsListView.GridLines = True
        Me.ErrorsListView.Location = New System.Drawing.Point(4, 31)
        Me.ErrorsListView.Name = "ErrorsListView"
        Me.ErrorsListView.Size = New System.Drawing.Size(677, 266)
        Me.ErrorsListView.TabIndex = 2
        Me.ErrorsListView.UseCompatibleStateImageBehavior = False
        Me.ErrorsListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "File"
        Me.ColumnHeader1.Width = 462
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Error"
        Me.ColumnHeader2.Width = 209
        '
        'ToggleButton
        '
        Me.ToggleButton.Location = New System.Drawing.Point(125, 3)
        Me.ToggleButton.Name = "ToggleButton"
        Me.ToggleButton.Size = New System.Drawing.Size(75, 23)
        Me.ToggleButton.TabIndex = 1
        Me.ToggleButton.Text = "Toggle"
        Me.ToggleButton.UseVisualStyleBackColor = True
        '
        'UnTickAllCheckBox
        '
        Me.UnTickAllCheckBox.AutoSize = True
        Me.UnTickAllCheckBox.Checked = True
        Me.UnTickAllCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UnTickAllCheckBox.Location = New System.Drawing.Point(3, 7)
        Me.UnTickAllCheckBox.Name = "UnTickAllCheckBox"
        Me.UnTickAllCheckBox.Size = New System.Drawing.Size(76, 17)
        Me.UnTickAllCheckBox.TabIndex = 0
        Me.UnTickAllCheckBox.Text = "(Un)tick all"
        Me.UnTickAllCheckBox.UseVisualStyleBackColor = True
        '
        'AboutTabPage
        '
        Me.AboutTabPage.Controls.Add(Me.AboutRichTextBox)
        Me.AboutTabPage.Controls.Add(Me.CheckNowButton)
        Me.AboutTabPage.Controls.Add(Me.LatestVersionLabel)
        Me.AboutTabPage.Controls.Add(Me.ThisVersionLabel)
        Me.AboutTabPage.Controls.Add(Me.Label6)
        Me.AboutTabPage.Controls.Add(Me.Label5)
        Me.AboutTabPage.Controls.Add(Me.Label2)
        Me.AboutTabPage.Location = New System.Drawing.Point(4, 22)
        Me.AboutTabPage.Name = "AboutTabPage"
        Me.AboutTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.AboutTabPage.Size = New System.Drawing.Size(684, 353)
        Me.AboutTabPage.TabIndex = 5
        Me.AboutTabPage.Text = "About"
        Me.AboutTabPage.UseVisualStyleBackColor = True
        '
        'AboutRichTextBox
        '
        Me.AboutRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AboutRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AboutRichTextBox.Location = New System.Drawing.Point(43, 115)
        Me.AboutRichTextBox.Name = "AboutRichTextBox"
        Me.AboutRichTextBox.Size = New System.Drawing.Size(614, 232)
        Me.AboutRichTextBox.TabIndex = 7
        Me.AboutRichTextBox.Text = ""
        '
        'CheckNowButton
        '
        Me.CheckNowButton.Enabled = False
        Me.CheckNowButton.Location = New System.Drawing.Point(362, 86)
        Me.CheckNowButton.Name = "CheckNowButton"
        Me.CheckNowButton.Size = New System.Drawing.Size(75, 23)
        Me.CheckNowButton.TabIndex = 5
        Me.CheckNowButton.Text = "Check Now"
        Me.CheckNowButton.UseVisualStyleBackColor = True
        '
        'LatestVersionLabel
        '
        Me.LatestVersionLabel.AutoSize = True
        Me.LatestVersionLabel.Location = New System.Drawing.Point(155, 91)
        Me.LatestVersionLabel.Name = "LatestVersionLabel"
        Me.LatestVersionLabel.Size = New System.Drawing.Size(39, 13)
        Me.LatestVersionLabel.TabIndex = 4
        Me.LatestVersionLabel.Text = "Label8"
        '
        'ThisVersionLabel
        '
        Me.ThisVersionLabel.AutoSize = True
        Me.ThisVersionLabel.Location = New System.Drawing.Point(155, 65)
        Me.ThisVersionLabel.Name = "ThisVersionLabel"
        Me.ThisVersionLabel.Size = New System.Drawing.Size(39, 13)
        Me.ThisVersionLabel.TabIndex = 3
        Me.ThisVersionLabel.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(40, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Latest Version:  "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(40, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "This Version:  "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(39, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "TileDownloader"
        '
        'ServerCB
        '
        Me.ServerCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ServerCB.FormattingEnabled = True
        Me.ServerCB.Location = New System.Drawing.Point(91, 32)
        Me.ServerCB.Name = "ServerCB"
        Me.ServerCB.Size = New System.Drawing.Size(218, 21)
        Me.ServerCB.Sorted = True
        Me.ServerCB.TabIndex = 19
        '
        'ServerL
        '
        Me.ServerL.AutoSize = True
        Me.ServerL.Location = New System.Drawing.Point(13, 35)
        Me.ServerL.Name = "ServerL"
        Me.ServerL.Size = New System.Drawing.Size(56, 13)
        Me.ServerL.TabIndex = 20
        Me.ServerL.Text = "Tile server"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 525)
        Me.Controls.Add(Me.ServerL)
        Me.Controls.Add(Me.ServerCB)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.FeedbackTB)
        Me.Controls.Add(Me.BrowseB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DirectoryTB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Tile Downloader"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ZoomNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.LatLonTab.ResumeLayout(False)
        Me.LatLonTab.PerformLayout()
        Me.XYTab.ResumeLayout(False)
        Me.XYTab.PerformLayout()
        Me.UpdateTab.ResumeLayout(False)
        Me.SettingsTab.ResumeLayout(False)
        Me.SettingsTab.PerformLayout()
        Me.ErrorsTab.ResumeLayout(False)
        Me.ErrorsTab.PerformLayout()
        Me.AboutTabPage.ResumeLayout(False)
        Me.AboutTabPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MinXTB As System.Windows.Forms.TextBox
    Friend WithEvents MaxXTB As System.Windows.Forms.TextBox
    Friend WithEvents MinXL As System.Windows.Forms.Label
    Friend WithEvents MaxXL As System.Windows.Forms.Label
    Friend WithEvents MaxYL As System.Windows.Forms.Label
    Friend WithEvents MinYL As System.Windows.Forms.Label
    Friend WithEvents MaxYTB As System.Windows.Forms.TextBox
    Friend WithEvents MinYTB As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DirectoryTB As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BrowseB As System.Windows.Forms.Button
    Friend WithEvents ZoomNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZoomL As System.Windows.Forms.Label
    Friend WithEvents DownloadB As System.Windows.Forms.Button
    Friend WithEvents FeedbackTB As System.Windows.Forms.TextBox
    Friend WithEvents TileCountL As System.Windows.Forms.Label
    Friend WithEvents ClearB As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents XYTab As System.Windows.Forms.TabPage
    Friend WithEvents UpdateTab As System.Windows.Forms.TabPage
    Friend WithEvents UpdateB As System.Windows.Forms.Button
    Friend WithEvents LatLonTab As System.Windows.Forms.TabPage
    Friend WithEvents NoOfTilesL As System.Windows.Forms.Label
    Friend WithEvents ZoomLevelsL As System.Windows.Forms.Label
    Friend WithEvents ZoomLevelsCLB As System.Windows.Forms.CheckedListBox
    Friend WithEvents DownloadSlippyB As System.Windows.Forms.Button
    Friend WithEvents MapBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ServerCB As System.Windows.Forms.ComboBox
    Friend WithEvents ServerL As System.Windows.Forms.Label
    Friend WithEvents SettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents CheckUpdateCB As System.Windows.Forms.CheckBox
    Friend WithEvents ServersLV As System.Windows.Forms.ListView
    Friend WithEvents NameCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddressCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeDelayCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents EveryCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents AddServerB As System.Windows.Forms.Button
    Public WithEvents DeleteServerB As System.Windows.Forms.Button
    Public WithEvents EditServerB As System.Windows.Forms.Button
    Public WithEvents SaveB As System.Windows.Forms.Button
    Friend WithEvents ErrorsTab As System.Windows.Forms.TabPage
    Friend WithEvents ToggleButton As System.Windows.Forms.Button
    Friend WithEvents UnTickAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ErrorsListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents RetryButton As System.Windows.Forms.Button
    Friend WithEvents SaveErrorsButton As System.Windows.Forms.Button
    Friend WithEvents LoadErrorsButton As System.Windows.Forms.Button
    Friend WithEvents AboutTabPage As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckNowButton As System.Windows.Forms.Button
    Friend WithEvents LatestVersionLabel As System.Windows.Forms.Label
    Friend WithEvents ThisVersionLabel As System.Windows.Forms.Label
    Friend WithEvents AboutRichTextBox As System.Windows.Forms.RichTextBox

End Class
