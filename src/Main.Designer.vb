Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim tabServerList As System.Windows.Forms.TabPage
        Dim tabLog As System.Windows.Forms.TabPage
        Me.cmdSetServer = New System.Windows.Forms.Button()
        Me.cmdWriteServerList = New System.Windows.Forms.Button()
        Me.grdServerList = New System.Windows.Forms.DataGrid()
        Me.grdServerListStyle = New System.Windows.Forms.DataGridTableStyle()
        Me.grdServerListAddress = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdServerListName = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdServerListPass = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdServerListDefault = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.cmdReloadServerList = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.grdStatus = New System.Windows.Forms.DataGrid()
        Me.grdStatusStyle = New System.Windows.Forms.DataGridTableStyle()
        Me.grdStatusSlot = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusFrags = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusPing = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusName = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusAddress = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusPort = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusMessage = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusQPort = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdStatusRate = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grpHostInfo = New System.Windows.Forms.GroupBox()
        Me.txtCaptureLimit = New System.Windows.Forms.Label()
        Me.txtTimeLimit = New System.Windows.Forms.Label()
        Me.barLagMeter = New System.Windows.Forms.ProgressBar()
        Me.txtProtocol = New System.Windows.Forms.Label()
        Me.txtConfigName = New System.Windows.Forms.Label()
        Me.txtPing = New System.Windows.Forms.Label()
        Me.txtPlayerCount = New System.Windows.Forms.Label()
        Me.txtGameType = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.Label()
        Me.txtGameName = New System.Windows.Forms.Label()
        Me.txtHostName = New System.Windows.Forms.Label()
        Me.txtFragLimit = New System.Windows.Forms.Label()
        Me.txtMapName = New System.Windows.Forms.Label()
        Me.mnuStatus = New System.Windows.Forms.ContextMenu()
        Me.cxmnuForceTeam = New System.Windows.Forms.MenuItem()
        Me.cxmnuForceToPlay = New System.Windows.Forms.MenuItem()
        Me.cxmnuForceToBlue = New System.Windows.Forms.MenuItem()
        Me.cxmnuForceToRed = New System.Windows.Forms.MenuItem()
        Me.cxmnuForceToSpec = New System.Windows.Forms.MenuItem()
        Me.cxmnuWarnings = New System.Windows.Forms.MenuItem()
        Me.cxmnuWarning1 = New System.Windows.Forms.MenuItem()
        Me.cxmnuWarning2 = New System.Windows.Forms.MenuItem()
        Me.cxmnuWarning3 = New System.Windows.Forms.MenuItem()
        Me.cxmnuWarning4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.cxmnuSayToAll = New System.Windows.Forms.MenuItem()
        Me.cxmnuSayToPlayer = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.cxmnuKickPlayer = New System.Windows.Forms.MenuItem()
        Me.cxmnuBan = New System.Windows.Forms.MenuItem()
        Me.cxmnuBanKick = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.cxmnuUnBan = New System.Windows.Forms.MenuItem()
        Me.txtCommandInput = New System.Windows.Forms.TextBox()
        Me.cmdSendCommand = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabStatus = New System.Windows.Forms.TabPage()
        Me.tabInfo = New System.Windows.Forms.TabPage()
        Me.grdPlayerInfo = New System.Windows.Forms.DataGrid()
        Me.grdPlayerInfoStyle = New System.Windows.Forms.DataGridTableStyle()
        Me.grdPlayerInfoIndex = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdPlayerInfoPing = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdPlayerInfoFrags = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdPlayerInfoName = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdServerInfo = New System.Windows.Forms.DataGrid()
        Me.grdServerInfoStyle = New System.Windows.Forms.DataGridTableStyle()
        Me.grdServerInfoCvar = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.grdServerInfoValue = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.tabConsole = New System.Windows.Forms.TabPage()
        Me.txtConsole = New System.Windows.Forms.TextBox()
        Me.mnuServerMonitor = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRCONCommands = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKickMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKickAllPlayers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKickAllBots = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKickSinglePlayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSayToAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSayToPlayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTeamMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToPlay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToSpec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToRed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMapMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMapRestart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNextMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKillServer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuitServer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        tabServerList = New System.Windows.Forms.TabPage()
        tabLog = New System.Windows.Forms.TabPage()
        tabServerList.SuspendLayout()
        CType(Me.grdServerList, System.ComponentModel.ISupportInitialize).BeginInit()
        tabLog.SuspendLayout()
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHostInfo.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabStatus.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        CType(Me.grdPlayerInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdServerInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConsole.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabServerList
        '
        tabServerList.Controls.Add(Me.cmdSetServer)
        tabServerList.Controls.Add(Me.cmdWriteServerList)
        tabServerList.Controls.Add(Me.grdServerList)
        tabServerList.Controls.Add(Me.cmdReloadServerList)
        tabServerList.Location = New System.Drawing.Point(4, 22)
        tabServerList.Name = "tabServerList"
        tabServerList.Padding = New System.Windows.Forms.Padding(3)
        tabServerList.Size = New System.Drawing.Size(676, 434)
        tabServerList.TabIndex = 2
        tabServerList.Text = "Server List"
        tabServerList.UseVisualStyleBackColor = True
        '
        'cmdSetServer
        '
        Me.cmdSetServer.Location = New System.Drawing.Point(6, 6)
        Me.cmdSetServer.Name = "cmdSetServer"
        Me.cmdSetServer.Size = New System.Drawing.Size(75, 23)
        Me.cmdSetServer.TabIndex = 28
        Me.cmdSetServer.Text = "Set Server"
        Me.cmdSetServer.UseVisualStyleBackColor = True
        '
        'cmdWriteServerList
        '
        Me.cmdWriteServerList.Location = New System.Drawing.Point(168, 6)
        Me.cmdWriteServerList.Name = "cmdWriteServerList"
        Me.cmdWriteServerList.Size = New System.Drawing.Size(75, 23)
        Me.cmdWriteServerList.TabIndex = 27
        Me.cmdWriteServerList.Text = "Save"
        Me.cmdWriteServerList.UseVisualStyleBackColor = True
        '
        'grdServerList
        '
        Me.grdServerList.AlternatingBackColor = System.Drawing.Color.Silver
        Me.grdServerList.CaptionText = "Server List"
        Me.grdServerList.DataMember = ""
        Me.grdServerList.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdServerList.Location = New System.Drawing.Point(3, 35)
        Me.grdServerList.Name = "grdServerList"
        Me.grdServerList.Size = New System.Drawing.Size(670, 396)
        Me.grdServerList.TabIndex = 26
        Me.grdServerList.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.grdServerListStyle})
        Me.grdServerList.TabStop = False
        '
        'grdServerListStyle
        '
        Me.grdServerListStyle.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.grdServerListStyle.DataGrid = Me.grdServerList
        Me.grdServerListStyle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.grdServerListAddress, Me.grdServerListName, Me.grdServerListPass, Me.grdServerListDefault})
        Me.grdServerListStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdServerListStyle.MappingName = "serverlist"
        '
        'grdServerListAddress
        '
        Me.grdServerListAddress.Format = ""
        Me.grdServerListAddress.FormatInfo = Nothing
        Me.grdServerListAddress.HeaderText = "IP Address"
        Me.grdServerListAddress.MappingName = "address"
        Me.grdServerListAddress.NullText = ""
        Me.grdServerListAddress.Width = 150
        '
        'grdServerListName
        '
        Me.grdServerListName.Format = ""
        Me.grdServerListName.FormatInfo = Nothing
        Me.grdServerListName.HeaderText = "Server Name"
        Me.grdServerListName.MappingName = "name"
        Me.grdServerListName.NullText = ""
        Me.grdServerListName.Width = 200
        '
        'grdServerListPass
        '
        Me.grdServerListPass.Format = ""
        Me.grdServerListPass.FormatInfo = Nothing
        Me.grdServerListPass.HeaderText = "RCON Password"
        Me.grdServerListPass.MappingName = "password"
        Me.grdServerListPass.NullText = ""
        Me.grdServerListPass.Width = 150
        '
        'grdServerListDefault
        '
        Me.grdServerListDefault.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdServerListDefault.Format = ""
        Me.grdServerListDefault.FormatInfo = Nothing
        Me.grdServerListDefault.HeaderText = "Default?"
        Me.grdServerListDefault.MappingName = "default"
        Me.grdServerListDefault.NullText = ""
        Me.grdServerListDefault.Width = 50
        '
        'cmdReloadServerList
        '
        Me.cmdReloadServerList.Location = New System.Drawing.Point(87, 6)
        Me.cmdReloadServerList.Name = "cmdReloadServerList"
        Me.cmdReloadServerList.Size = New System.Drawing.Size(75, 23)
        Me.cmdReloadServerList.TabIndex = 25
        Me.cmdReloadServerList.Text = "Reload"
        Me.cmdReloadServerList.UseVisualStyleBackColor = True
        '
        'tabLog
        '
        tabLog.Controls.Add(Me.txtLog)
        tabLog.Location = New System.Drawing.Point(4, 22)
        tabLog.Name = "tabLog"
        tabLog.Padding = New System.Windows.Forms.Padding(3)
        tabLog.Size = New System.Drawing.Size(676, 434)
        tabLog.TabIndex = 3
        tabLog.Text = "Log"
        tabLog.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.AcceptsReturn = True
        Me.txtLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtLog.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLog.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLog.Location = New System.Drawing.Point(3, 3)
        Me.txtLog.MaxLength = 0
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(670, 428)
        Me.txtLog.TabIndex = 25
        Me.txtLog.TabStop = False
        Me.txtLog.WordWrap = False
        '
        'grdStatus
        '
        Me.grdStatus.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.grdStatus.CaptionText = "Status"
        Me.grdStatus.ContextMenu = Me.mnuStatus
        Me.grdStatus.DataMember = ""
        Me.grdStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdStatus.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdStatus.Location = New System.Drawing.Point(3, 3)
        Me.grdStatus.Name = "grdStatus"
        Me.grdStatus.ReadOnly = True
        Me.grdStatus.Size = New System.Drawing.Size(670, 428)
        Me.grdStatus.TabIndex = 0
        Me.grdStatus.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.grdStatusStyle})
        Me.grdStatus.TabStop = False
        '
        'grdStatusStyle
        '
        Me.grdStatusStyle.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.grdStatusStyle.DataGrid = Me.grdStatus
        Me.grdStatusStyle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.grdStatusSlot, Me.grdStatusFrags, Me.grdStatusPing, Me.grdStatusName, Me.grdStatusAddress, Me.grdStatusPort, Me.grdStatusMessage, Me.grdStatusQPort, Me.grdStatusRate})
        Me.grdStatusStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdStatusStyle.MappingName = "status"
        '
        'grdStatusSlot
        '
        Me.grdStatusSlot.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusSlot.Format = ""
        Me.grdStatusSlot.FormatInfo = Nothing
        Me.grdStatusSlot.HeaderText = "Slot"
        Me.grdStatusSlot.MappingName = "slot"
        Me.grdStatusSlot.NullText = ""
        Me.grdStatusSlot.Width = 50
        '
        'grdStatusFrags
        '
        Me.grdStatusFrags.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusFrags.Format = ""
        Me.grdStatusFrags.FormatInfo = Nothing
        Me.grdStatusFrags.HeaderText = "Frags"
        Me.grdStatusFrags.MappingName = "frags"
        Me.grdStatusFrags.NullText = ""
        Me.grdStatusFrags.Width = 40
        '
        'grdStatusPing
        '
        Me.grdStatusPing.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusPing.Format = ""
        Me.grdStatusPing.FormatInfo = Nothing
        Me.grdStatusPing.HeaderText = "Ping"
        Me.grdStatusPing.MappingName = "ping"
        Me.grdStatusPing.NullText = ""
        Me.grdStatusPing.Width = 40
        '
        'grdStatusName
        '
        Me.grdStatusName.Format = ""
        Me.grdStatusName.FormatInfo = Nothing
        Me.grdStatusName.HeaderText = "Player Name (First 15 chars)"
        Me.grdStatusName.MappingName = "name"
        Me.grdStatusName.NullText = ""
        Me.grdStatusName.Width = 150
        '
        'grdStatusAddress
        '
        Me.grdStatusAddress.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusAddress.Format = ""
        Me.grdStatusAddress.FormatInfo = Nothing
        Me.grdStatusAddress.HeaderText = "IP Address"
        Me.grdStatusAddress.MappingName = "ipaddress"
        Me.grdStatusAddress.NullText = ""
        Me.grdStatusAddress.Width = 120
        '
        'grdStatusPort
        '
        Me.grdStatusPort.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusPort.Format = ""
        Me.grdStatusPort.FormatInfo = Nothing
        Me.grdStatusPort.HeaderText = "Port"
        Me.grdStatusPort.MappingName = "iport"
        Me.grdStatusPort.NullText = ""
        Me.grdStatusPort.Width = 50
        '
        'grdStatusMessage
        '
        Me.grdStatusMessage.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusMessage.Format = ""
        Me.grdStatusMessage.FormatInfo = Nothing
        Me.grdStatusMessage.HeaderText = "Message"
        Me.grdStatusMessage.MappingName = "message"
        Me.grdStatusMessage.NullText = ""
        Me.grdStatusMessage.Width = 75
        '
        'grdStatusQPort
        '
        Me.grdStatusQPort.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusQPort.Format = ""
        Me.grdStatusQPort.FormatInfo = Nothing
        Me.grdStatusQPort.HeaderText = "QPort"
        Me.grdStatusQPort.MappingName = "qport"
        Me.grdStatusQPort.NullText = ""
        Me.grdStatusQPort.Width = 50
        '
        'grdStatusRate
        '
        Me.grdStatusRate.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdStatusRate.Format = ""
        Me.grdStatusRate.FormatInfo = Nothing
        Me.grdStatusRate.HeaderText = "Rate"
        Me.grdStatusRate.MappingName = "rate"
        Me.grdStatusRate.NullText = ""
        Me.grdStatusRate.Width = 50
        '
        'grpHostInfo
        '
        Me.grpHostInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpHostInfo.Controls.Add(Me.txtCaptureLimit)
        Me.grpHostInfo.Controls.Add(Me.txtTimeLimit)
        Me.grpHostInfo.Controls.Add(Me.barLagMeter)
        Me.grpHostInfo.Controls.Add(Me.txtProtocol)
        Me.grpHostInfo.Controls.Add(Me.txtConfigName)
        Me.grpHostInfo.Controls.Add(Me.txtPing)
        Me.grpHostInfo.Controls.Add(Me.txtPlayerCount)
        Me.grpHostInfo.Controls.Add(Me.txtGameType)
        Me.grpHostInfo.Controls.Add(Me.txtVersion)
        Me.grpHostInfo.Controls.Add(Me.txtGameName)
        Me.grpHostInfo.Controls.Add(Me.txtHostName)
        Me.grpHostInfo.Controls.Add(Me.txtFragLimit)
        Me.grpHostInfo.Controls.Add(Me.txtMapName)
        Me.grpHostInfo.Location = New System.Drawing.Point(7, 27)
        Me.grpHostInfo.Name = "grpHostInfo"
        Me.grpHostInfo.Size = New System.Drawing.Size(684, 73)
        Me.grpHostInfo.TabIndex = 15
        Me.grpHostInfo.TabStop = False
        Me.grpHostInfo.Text = "Server Info"
        '
        'txtCaptureLimit
        '
        Me.txtCaptureLimit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCaptureLimit.Location = New System.Drawing.Point(417, 48)
        Me.txtCaptureLimit.Name = "txtCaptureLimit"
        Me.txtCaptureLimit.Size = New System.Drawing.Size(80, 16)
        Me.txtCaptureLimit.TabIndex = 20
        Me.txtCaptureLimit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.txtCaptureLimit, "Capture Limit")
        '
        'txtTimeLimit
        '
        Me.txtTimeLimit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTimeLimit.Location = New System.Drawing.Point(345, 48)
        Me.txtTimeLimit.Name = "txtTimeLimit"
        Me.txtTimeLimit.Size = New System.Drawing.Size(72, 16)
        Me.txtTimeLimit.TabIndex = 19
        Me.txtTimeLimit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.txtTimeLimit, "Time Limit")
        '
        'barLagMeter
        '
        Me.barLagMeter.Location = New System.Drawing.Point(517, 48)
        Me.barLagMeter.Name = "barLagMeter"
        Me.barLagMeter.Size = New System.Drawing.Size(160, 16)
        Me.barLagMeter.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.barLagMeter, "Lag-o-meter")
        '
        'txtProtocol
        '
        Me.txtProtocol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtProtocol.Location = New System.Drawing.Point(231, 48)
        Me.txtProtocol.Name = "txtProtocol"
        Me.txtProtocol.Size = New System.Drawing.Size(32, 16)
        Me.txtProtocol.TabIndex = 17
        Me.txtProtocol.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.txtProtocol, "Protocol")
        '
        'txtConfigName
        '
        Me.txtConfigName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtConfigName.Location = New System.Drawing.Point(517, 13)
        Me.txtConfigName.Name = "txtConfigName"
        Me.txtConfigName.Size = New System.Drawing.Size(160, 16)
        Me.txtConfigName.TabIndex = 15
        '
        'txtPing
        '
        Me.txtPing.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPing.Location = New System.Drawing.Point(517, 32)
        Me.txtPing.Name = "txtPing"
        Me.txtPing.Size = New System.Drawing.Size(160, 16)
        Me.txtPing.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtPing, "Server Ping")
        '
        'txtPlayerCount
        '
        Me.txtPlayerCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPlayerCount.Location = New System.Drawing.Point(391, 16)
        Me.txtPlayerCount.Name = "txtPlayerCount"
        Me.txtPlayerCount.Size = New System.Drawing.Size(106, 16)
        Me.txtPlayerCount.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtPlayerCount, "Player Count/Max Clients")
        '
        'txtGameType
        '
        Me.txtGameType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtGameType.Location = New System.Drawing.Point(281, 16)
        Me.txtGameType.Name = "txtGameType"
        Me.txtGameType.Size = New System.Drawing.Size(112, 16)
        Me.txtGameType.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtGameType, "Game Type")
        '
        'txtVersion
        '
        Me.txtVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtVersion.Location = New System.Drawing.Point(7, 48)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(224, 16)
        Me.txtVersion.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtVersion, "Version")
        '
        'txtGameName
        '
        Me.txtGameName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtGameName.Location = New System.Drawing.Point(7, 32)
        Me.txtGameName.Name = "txtGameName"
        Me.txtGameName.Size = New System.Drawing.Size(256, 16)
        Me.txtGameName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtGameName, "Game Name")
        '
        'txtHostName
        '
        Me.txtHostName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtHostName.Location = New System.Drawing.Point(7, 16)
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.Size = New System.Drawing.Size(256, 16)
        Me.txtHostName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtHostName, "Host Name")
        '
        'txtFragLimit
        '
        Me.txtFragLimit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtFragLimit.Location = New System.Drawing.Point(281, 48)
        Me.txtFragLimit.Name = "txtFragLimit"
        Me.txtFragLimit.Size = New System.Drawing.Size(64, 16)
        Me.txtFragLimit.TabIndex = 16
        Me.txtFragLimit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.txtFragLimit, "Frag Limit")
        '
        'txtMapName
        '
        Me.txtMapName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMapName.Location = New System.Drawing.Point(281, 32)
        Me.txtMapName.Name = "txtMapName"
        Me.txtMapName.Size = New System.Drawing.Size(216, 16)
        Me.txtMapName.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.txtMapName, "Current Map")
        '
        'mnuStatus
        '
        Me.mnuStatus.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cxmnuForceTeam, Me.cxmnuWarnings, Me.MenuItem4, Me.cxmnuSayToAll, Me.cxmnuSayToPlayer, Me.MenuItem6, Me.cxmnuKickPlayer, Me.cxmnuBan, Me.cxmnuBanKick, Me.MenuItem8, Me.cxmnuUnBan})
        '
        'cxmnuForceTeam
        '
        Me.cxmnuForceTeam.Index = 0
        Me.cxmnuForceTeam.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cxmnuForceToPlay, Me.cxmnuForceToBlue, Me.cxmnuForceToRed, Me.cxmnuForceToSpec})
        Me.cxmnuForceTeam.Text = "Force Team"
        '
        'cxmnuForceToPlay
        '
        Me.cxmnuForceToPlay.Index = 0
        Me.cxmnuForceToPlay.Text = "Force To Play"
        '
        'cxmnuForceToBlue
        '
        Me.cxmnuForceToBlue.Index = 1
        Me.cxmnuForceToBlue.Text = "Force To Blue Team"
        '
        'cxmnuForceToRed
        '
        Me.cxmnuForceToRed.Index = 2
        Me.cxmnuForceToRed.Text = "Force To Red Team"
        '
        'cxmnuForceToSpec
        '
        Me.cxmnuForceToSpec.Index = 3
        Me.cxmnuForceToSpec.Text = "Force To Spectator"
        '
        'cxmnuWarnings
        '
        Me.cxmnuWarnings.Index = 1
        Me.cxmnuWarnings.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cxmnuWarning1, Me.cxmnuWarning2, Me.cxmnuWarning3, Me.cxmnuWarning4})
        Me.cxmnuWarnings.Text = "Warnings"
        '
        'cxmnuWarning1
        '
        Me.cxmnuWarning1.Index = 0
        Me.cxmnuWarning1.Text = "Warning 1"
        '
        'cxmnuWarning2
        '
        Me.cxmnuWarning2.Index = 1
        Me.cxmnuWarning2.Text = "Warning 2"
        '
        'cxmnuWarning3
        '
        Me.cxmnuWarning3.Index = 2
        Me.cxmnuWarning3.Text = "Warning 3"
        '
        'cxmnuWarning4
        '
        Me.cxmnuWarning4.Index = 3
        Me.cxmnuWarning4.Text = "Warning 4"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'cxmnuSayToAll
        '
        Me.cxmnuSayToAll.Index = 3
        Me.cxmnuSayToAll.Text = "Say To All"
        '
        'cxmnuSayToPlayer
        '
        Me.cxmnuSayToPlayer.Index = 4
        Me.cxmnuSayToPlayer.Text = "Say To Player"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'cxmnuKickPlayer
        '
        Me.cxmnuKickPlayer.Index = 6
        Me.cxmnuKickPlayer.Text = "Kick Player"
        '
        'cxmnuBan
        '
        Me.cxmnuBan.Index = 7
        Me.cxmnuBan.Text = "Ban IP Address"
        '
        'cxmnuBanKick
        '
        Me.cxmnuBanKick.Index = 8
        Me.cxmnuBanKick.Text = "Ban IP Addresss and Kick Player"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 9
        Me.MenuItem8.Text = "-"
        '
        'cxmnuUnBan
        '
        Me.cxmnuUnBan.Index = 10
        Me.cxmnuUnBan.Text = "UnBan IP Address"
        '
        'txtCommandInput
        '
        Me.txtCommandInput.Location = New System.Drawing.Point(105, 408)
        Me.txtCommandInput.Name = "txtCommandInput"
        Me.txtCommandInput.Size = New System.Drawing.Size(170, 20)
        Me.txtCommandInput.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.txtCommandInput, "Enter a command to send to server")
        '
        'cmdSendCommand
        '
        Me.cmdSendCommand.Location = New System.Drawing.Point(281, 406)
        Me.cmdSendCommand.Name = "cmdSendCommand"
        Me.cmdSendCommand.Size = New System.Drawing.Size(103, 23)
        Me.cmdSendCommand.TabIndex = 18
        Me.cmdSendCommand.Text = "Send Command"
        Me.ToolTip1.SetToolTip(Me.cmdSendCommand, "Press to send command to server")
        Me.cmdSendCommand.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 411)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Command Input ->"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(tabServerList)
        Me.tabMain.Controls.Add(Me.tabStatus)
        Me.tabMain.Controls.Add(Me.tabInfo)
        Me.tabMain.Controls.Add(Me.tabConsole)
        Me.tabMain.Controls.Add(tabLog)
        Me.tabMain.Location = New System.Drawing.Point(7, 106)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(684, 460)
        Me.tabMain.TabIndex = 25
        '
        'tabStatus
        '
        Me.tabStatus.Controls.Add(Me.grdStatus)
        Me.tabStatus.Location = New System.Drawing.Point(4, 22)
        Me.tabStatus.Name = "tabStatus"
        Me.tabStatus.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStatus.Size = New System.Drawing.Size(676, 434)
        Me.tabStatus.TabIndex = 0
        Me.tabStatus.Text = "Status"
        Me.tabStatus.UseVisualStyleBackColor = True
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.grdPlayerInfo)
        Me.tabInfo.Controls.Add(Me.grdServerInfo)
        Me.tabInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInfo.Size = New System.Drawing.Size(676, 434)
        Me.tabInfo.TabIndex = 4
        Me.tabInfo.Text = "Info"
        Me.tabInfo.UseVisualStyleBackColor = True
        '
        'grdPlayerInfo
        '
        Me.grdPlayerInfo.AlternatingBackColor = System.Drawing.Color.Silver
        Me.grdPlayerInfo.CaptionText = "Player Info"
        Me.grdPlayerInfo.DataMember = ""
        Me.grdPlayerInfo.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPlayerInfo.Location = New System.Drawing.Point(350, 3)
        Me.grdPlayerInfo.Name = "grdPlayerInfo"
        Me.grdPlayerInfo.ReadOnly = True
        Me.grdPlayerInfo.Size = New System.Drawing.Size(323, 425)
        Me.grdPlayerInfo.TabIndex = 9
        Me.grdPlayerInfo.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.grdPlayerInfoStyle})
        '
        'grdPlayerInfoStyle
        '
        Me.grdPlayerInfoStyle.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.grdPlayerInfoStyle.DataGrid = Me.grdPlayerInfo
        Me.grdPlayerInfoStyle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.grdPlayerInfoIndex, Me.grdPlayerInfoPing, Me.grdPlayerInfoFrags, Me.grdPlayerInfoName})
        Me.grdPlayerInfoStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPlayerInfoStyle.MappingName = "playerinfo"
        '
        'grdPlayerInfoIndex
        '
        Me.grdPlayerInfoIndex.Format = ""
        Me.grdPlayerInfoIndex.FormatInfo = Nothing
        Me.grdPlayerInfoIndex.HeaderText = "Index"
        Me.grdPlayerInfoIndex.MappingName = "index"
        Me.grdPlayerInfoIndex.NullText = ""
        Me.grdPlayerInfoIndex.Width = 0
        '
        'grdPlayerInfoPing
        '
        Me.grdPlayerInfoPing.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdPlayerInfoPing.Format = ""
        Me.grdPlayerInfoPing.FormatInfo = Nothing
        Me.grdPlayerInfoPing.HeaderText = "Ping"
        Me.grdPlayerInfoPing.MappingName = "ping"
        Me.grdPlayerInfoPing.NullText = ""
        Me.grdPlayerInfoPing.Width = 50
        '
        'grdPlayerInfoFrags
        '
        Me.grdPlayerInfoFrags.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.grdPlayerInfoFrags.Format = ""
        Me.grdPlayerInfoFrags.FormatInfo = Nothing
        Me.grdPlayerInfoFrags.HeaderText = "Frags"
        Me.grdPlayerInfoFrags.MappingName = "frags"
        Me.grdPlayerInfoFrags.NullText = ""
        Me.grdPlayerInfoFrags.Width = 50
        '
        'grdPlayerInfoName
        '
        Me.grdPlayerInfoName.Format = ""
        Me.grdPlayerInfoName.FormatInfo = Nothing
        Me.grdPlayerInfoName.HeaderText = "Player Name"
        Me.grdPlayerInfoName.MappingName = "name"
        Me.grdPlayerInfoName.NullText = ""
        Me.grdPlayerInfoName.Width = 150
        '
        'grdServerInfo
        '
        Me.grdServerInfo.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.grdServerInfo.CaptionText = "Server Info"
        Me.grdServerInfo.DataMember = ""
        Me.grdServerInfo.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdServerInfo.Location = New System.Drawing.Point(6, 3)
        Me.grdServerInfo.Name = "grdServerInfo"
        Me.grdServerInfo.ReadOnly = True
        Me.grdServerInfo.Size = New System.Drawing.Size(335, 425)
        Me.grdServerInfo.TabIndex = 8
        Me.grdServerInfo.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.grdServerInfoStyle})
        '
        'grdServerInfoStyle
        '
        Me.grdServerInfoStyle.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.grdServerInfoStyle.DataGrid = Me.grdServerInfo
        Me.grdServerInfoStyle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.grdServerInfoCvar, Me.grdServerInfoValue})
        Me.grdServerInfoStyle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdServerInfoStyle.MappingName = "serverinfo"
        '
        'grdServerInfoCvar
        '
        Me.grdServerInfoCvar.Format = ""
        Me.grdServerInfoCvar.FormatInfo = Nothing
        Me.grdServerInfoCvar.HeaderText = "Cvar"
        Me.grdServerInfoCvar.MappingName = "cvar"
        Me.grdServerInfoCvar.NullText = ""
        Me.grdServerInfoCvar.Width = 150
        '
        'grdServerInfoValue
        '
        Me.grdServerInfoValue.Format = ""
        Me.grdServerInfoValue.FormatInfo = Nothing
        Me.grdServerInfoValue.HeaderText = "Value"
        Me.grdServerInfoValue.MappingName = "value"
        Me.grdServerInfoValue.NullText = ""
        Me.grdServerInfoValue.Width = 150
        '
        'tabConsole
        '
        Me.tabConsole.Controls.Add(Me.txtConsole)
        Me.tabConsole.Controls.Add(Me.txtCommandInput)
        Me.tabConsole.Controls.Add(Me.Label3)
        Me.tabConsole.Controls.Add(Me.cmdSendCommand)
        Me.tabConsole.Location = New System.Drawing.Point(4, 22)
        Me.tabConsole.Name = "tabConsole"
        Me.tabConsole.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConsole.Size = New System.Drawing.Size(676, 434)
        Me.tabConsole.TabIndex = 1
        Me.tabConsole.Text = "Console"
        Me.tabConsole.UseVisualStyleBackColor = True
        '
        'txtConsole
        '
        Me.txtConsole.AcceptsReturn = True
        Me.txtConsole.BackColor = System.Drawing.SystemColors.Window
        Me.txtConsole.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtConsole.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConsole.ForeColor = System.Drawing.Color.Black
        Me.txtConsole.Location = New System.Drawing.Point(3, 6)
        Me.txtConsole.MaxLength = 0
        Me.txtConsole.Multiline = True
        Me.txtConsole.Name = "txtConsole"
        Me.txtConsole.ReadOnly = True
        Me.txtConsole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConsole.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtConsole.Size = New System.Drawing.Size(670, 394)
        Me.txtConsole.TabIndex = 24
        Me.txtConsole.TabStop = False
        Me.txtConsole.WordWrap = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuRCONCommands, Me.mnuSettings, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(702, 24)
        Me.MenuStrip1.TabIndex = 26
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(94, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuRCONCommands
        '
        Me.mnuRCONCommands.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKickMenu, Me.mnuSayMenu, Me.mnuTeamMenu, Me.ToolStripSeparator1, Me.mnuMapMenu, Me.mnuServerMenu})
        Me.mnuRCONCommands.Name = "mnuRCONCommands"
        Me.mnuRCONCommands.Size = New System.Drawing.Size(71, 20)
        Me.mnuRCONCommands.Text = "Commands"
        '
        'mnuKickMenu
        '
        Me.mnuKickMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKickAllPlayers, Me.mnuKickAllBots, Me.mnuKickSinglePlayer})
        Me.mnuKickMenu.Name = "mnuKickMenu"
        Me.mnuKickMenu.Size = New System.Drawing.Size(138, 22)
        Me.mnuKickMenu.Text = "Kick Menu"
        '
        'mnuKickAllPlayers
        '
        Me.mnuKickAllPlayers.Name = "mnuKickAllPlayers"
        Me.mnuKickAllPlayers.Size = New System.Drawing.Size(162, 22)
        Me.mnuKickAllPlayers.Text = "Kick All Players"
        '
        'mnuKickAllBots
        '
        Me.mnuKickAllBots.Name = "mnuKickAllBots"
        Me.mnuKickAllBots.Size = New System.Drawing.Size(162, 22)
        Me.mnuKickAllBots.Text = "Kick All BOTs"
        '
        'mnuKickSinglePlayer
        '
        Me.mnuKickSinglePlayer.Name = "mnuKickSinglePlayer"
        Me.mnuKickSinglePlayer.Size = New System.Drawing.Size(162, 22)
        Me.mnuKickSinglePlayer.Text = "Kick Single Player"
        '
        'mnuSayMenu
        '
        Me.mnuSayMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSayToAll, Me.mnuSayToPlayer})
        Me.mnuSayMenu.Name = "mnuSayMenu"
        Me.mnuSayMenu.Size = New System.Drawing.Size(138, 22)
        Me.mnuSayMenu.Text = "Say Menu"
        '
        'mnuSayToAll
        '
        Me.mnuSayToAll.Name = "mnuSayToAll"
        Me.mnuSayToAll.Size = New System.Drawing.Size(139, 22)
        Me.mnuSayToAll.Text = "Say to All"
        '
        'mnuSayToPlayer
        '
        Me.mnuSayToPlayer.Name = "mnuSayToPlayer"
        Me.mnuSayToPlayer.Size = New System.Drawing.Size(139, 22)
        Me.mnuSayToPlayer.Text = "Say to Player"
        '
        'mnuTeamMenu
        '
        Me.mnuTeamMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToPlay, Me.mnuToSpec, Me.mnuToRed, Me.mnuToBlue})
        Me.mnuTeamMenu.Name = "mnuTeamMenu"
        Me.mnuTeamMenu.Size = New System.Drawing.Size(138, 22)
        Me.mnuTeamMenu.Text = "Team Menu"
        '
        'mnuToPlay
        '
        Me.mnuToPlay.Name = "mnuToPlay"
        Me.mnuToPlay.Size = New System.Drawing.Size(136, 22)
        Me.mnuToPlay.Text = "To Play"
        '
        'mnuToSpec
        '
        Me.mnuToSpec.Name = "mnuToSpec"
        Me.mnuToSpec.Size = New System.Drawing.Size(136, 22)
        Me.mnuToSpec.Text = "To Specator"
        '
        'mnuToRed
        '
        Me.mnuToRed.Name = "mnuToRed"
        Me.mnuToRed.Size = New System.Drawing.Size(136, 22)
        Me.mnuToRed.Text = "To Red"
        '
        'mnuToBlue
        '
        Me.mnuToBlue.Name = "mnuToBlue"
        Me.mnuToBlue.Size = New System.Drawing.Size(136, 22)
        Me.mnuToBlue.Text = "To Blue"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(135, 6)
        '
        'mnuMapMenu
        '
        Me.mnuMapMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMapRestart, Me.mnuNextMap})
        Me.mnuMapMenu.Name = "mnuMapMenu"
        Me.mnuMapMenu.Size = New System.Drawing.Size(138, 22)
        Me.mnuMapMenu.Text = "Map Menu"
        '
        'mnuMapRestart
        '
        Me.mnuMapRestart.Name = "mnuMapRestart"
        Me.mnuMapRestart.Size = New System.Drawing.Size(135, 22)
        Me.mnuMapRestart.Text = "Map Restart"
        '
        'mnuNextMap
        '
        Me.mnuNextMap.Name = "mnuNextMap"
        Me.mnuNextMap.Size = New System.Drawing.Size(135, 22)
        Me.mnuNextMap.Text = "Next Map"
        '
        'mnuServerMenu
        '
        Me.mnuServerMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKillServer, Me.mnuQuitServer})
        Me.mnuServerMenu.Name = "mnuServerMenu"
        Me.mnuServerMenu.Size = New System.Drawing.Size(138, 22)
        Me.mnuServerMenu.Text = "Server Menu"
        '
        'mnuKillServer
        '
        Me.mnuKillServer.Name = "mnuKillServer"
        Me.mnuKillServer.Size = New System.Drawing.Size(130, 22)
        Me.mnuKillServer.Text = "Kill Server"
        '
        'mnuQuitServer
        '
        Me.mnuQuitServer.Name = "mnuQuitServer"
        Me.mnuQuitServer.Size = New System.Drawing.Size(130, 22)
        Me.mnuQuitServer.Text = "Quit Server"
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(57, 20)
        Me.mnuSettings.Text = "Settings"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(41, 20)
        Me.mnuHelp.Text = "Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(152, 22)
        Me.mnuAbout.Text = "About"
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(702, 578)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.grpHostInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ServerMonitor"
        Me.Text = "ServerMonitor"
        tabServerList.ResumeLayout(False)
        CType(Me.grdServerList, System.ComponentModel.ISupportInitialize).EndInit()
        tabLog.ResumeLayout(False)
        tabLog.PerformLayout()
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHostInfo.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tabStatus.ResumeLayout(False)
        Me.tabInfo.ResumeLayout(False)
        CType(Me.grdPlayerInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdServerInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConsole.ResumeLayout(False)
        Me.tabConsole.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
