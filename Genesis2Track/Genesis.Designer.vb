Partial Class Genesis
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Genesis))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadModelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ControllerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneUpstreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneDownstreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneBothDirectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneTrackingUpstreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneTrackingDownstreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloneTrackingBothDirectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnableCloneProtectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoConfigureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.DiagnosticInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetDiagnosticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetDiagnosticsUpstreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetDiagnosticsDownstreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetDiagnosticsBothDirectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoneStatusMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnhancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IOPConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InitializeAddressingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MapDeviceChainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TimingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdvancedSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MapIOPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LorririaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpecialLogicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrackingLogicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveModelDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.RefreshToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloneUpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloneDownToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloneBothToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.MonitorToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TrackCloneUpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TrackCloneDownToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TrackCloneBothToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.cbo_ComPort = New System.Windows.Forms.ToolStripComboBox
        Me.gbx_ControllerDescription = New System.Windows.Forms.GroupBox
        Me.pnl_Description = New System.Windows.Forms.Panel
        Me.lbl_CloneProtection = New System.Windows.Forms.Label
        Me.lbl_ControllerType = New System.Windows.Forms.Label
        Me.lbl_DOM = New System.Windows.Forms.Label
        Me.lbl_HardwareRevision = New System.Windows.Forms.Label
        Me.lbl_CloneLabel = New System.Windows.Forms.Label
        Me.lbl_ControllerLabel = New System.Windows.Forms.Label
        Me.lbl_DOMLabel = New System.Windows.Forms.Label
        Me.lbl_HardwareLabel = New System.Windows.Forms.Label
        Me.lbl_FirmwareLabel = New System.Windows.Forms.Label
        Me.lbl_firmwareRevision = New System.Windows.Forms.Label
        Me.btn_ControllerDescription = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_ModelLabel = New System.Windows.Forms.Label
        Me.lbl_ModelNumber = New System.Windows.Forms.Label
        Me.gbx_Configuration = New System.Windows.Forms.GroupBox
        Me.gbx_Divider = New System.Windows.Forms.GroupBox
        Me.lblDivertIDLabel = New System.Windows.Forms.Label
        Me.lblTrackLogicLabel = New System.Windows.Forms.Label
        Me.lblSpeedLabel = New System.Windows.Forms.Label
        Me.lblZoneLengthLabel = New System.Windows.Forms.Label
        Me.lbl_AuxOutLabel = New System.Windows.Forms.Label
        Me.lbl_AuxInLabel = New System.Windows.Forms.Label
        Me.lbl_SpecialLabel = New System.Windows.Forms.Label
        Me.lbl_UnloadingLabel = New System.Windows.Forms.Label
        Me.lbl_LoadingLabel = New System.Windows.Forms.Label
        Me.lbl_AccumDelayLabel = New System.Windows.Forms.Label
        Me.Lbl_StopModeLabel = New System.Windows.Forms.Label
        Me.lbl_SensorLabel = New System.Windows.Forms.Label
        Me.lbl_ZoneModeLabel = New System.Windows.Forms.Label
        Me.lbl_DiffuseLabel = New System.Windows.Forms.Label
        Me.lbl_JamLabel = New System.Windows.Forms.Label
        Me.lbl_ZoneOutputLabel = New System.Windows.Forms.Label
        Me.lbl_SlugLabel = New System.Windows.Forms.Label
        Me.lbl_SleepLabel = New System.Windows.Forms.Label
        Me.pnl_ParmLabels = New System.Windows.Forms.Panel()
        Me.lbl_DivertID = New System.Windows.Forms.Label()
        Me.lbl_TrackFunction = New System.Windows.Forms.Label()
        Me.lbl_Speed = New System.Windows.Forms.Label()
        Me.lbl_ZoneLength = New System.Windows.Forms.Label()
        Me.lbl_AuxOutMode = New System.Windows.Forms.Label()
        Me.lbl_AuxInMode = New System.Windows.Forms.Label()
        Me.lbl_SpecialLogic = New System.Windows.Forms.Label()
        Me.lbl_UnloadZone = New System.Windows.Forms.Label()
        Me.lbl_LoadZone = New System.Windows.Forms.Label()
        Me.lbl_AccumDelay = New System.Windows.Forms.Label()
        Me.lbl_ZoneStopMode = New System.Windows.Forms.Label()
        Me.lbl_SensorConfig = New System.Windows.Forms.Label()
        Me.lbl_ZoneOperatingMode = New System.Windows.Forms.Label()
        Me.lbl_Diffuse = New System.Windows.Forms.Label()
        Me.lbl_JamProtection = New System.Windows.Forms.Label()
        Me.lbl_ZoneOutMode = New System.Windows.Forms.Label()
        Me.lbl_SingulateSlug = New System.Windows.Forms.Label()
        Me.lbl_SleepTimer = New System.Windows.Forms.Label()
        Me.btn_Edit = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsl_LocalAddress = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsl_RemoteAddress = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.tsl_RemoteStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lblPreview = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btn_AcceptPreview = New System.Windows.Forms.Button
        Me.btn_CancelPreview = New System.Windows.Forms.Button
        Me.lblIOPPreview = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gbxPreview = New System.Windows.Forms.GroupBox
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.lblDivertIDPreview = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblTrackFunctionPreview = New System.Windows.Forms.Label()
        Me.lblAuxOutModePreview = New System.Windows.Forms.Label()
        Me.lblAuxInModePreview = New System.Windows.Forms.Label()
        Me.lblSpeedPreview = New System.Windows.Forms.Label()
        Me.lblSpecialLogicPreview = New System.Windows.Forms.Label()
        Me.lblZoneLengthPreview = New System.Windows.Forms.Label()
        Me.lblUnloadZonePreview = New System.Windows.Forms.Label()
        Me.lblLoadZonePreview = New System.Windows.Forms.Label()
        Me.lblAccumDelayPreview = New System.Windows.Forms.Label()
        Me.lblZoneStopModePreview = New System.Windows.Forms.Label()
        Me.lblSensorConfigPreview = New System.Windows.Forms.Label()
        Me.lblZoneOperatingModePreview = New System.Windows.Forms.Label()
        Me.lblDiffusePreview = New System.Windows.Forms.Label()
        Me.lblJamProtectionPreview = New System.Windows.Forms.Label()
        Me.lblZoneOutModePreview = New System.Windows.Forms.Label()
        Me.lblSingulateSlugPreview = New System.Windows.Forms.Label()
        Me.lblSleepTimerPreview = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gbx_ControllerDescription.SuspendLayout()
        Me.pnl_Description.SuspendLayout()
        Me.gbx_Configuration.SuspendLayout()
        Me.pnl_ParmLabels.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbxPreview.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ControllerToolStripMenuItem, Me.EnhancedToolStripMenuItem, Me.TimingsToolStripMenuItem, Me.HelpToolStripMenuItem, Me.AdvancedToolStripMenuItem, Me.LorririaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuStrip1.Size = New System.Drawing.Size(711, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadModelToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.toolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'LoadModelToolStripMenuItem
        '
        Me.LoadModelToolStripMenuItem.Name = "LoadModelToolStripMenuItem"
        Me.LoadModelToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.LoadModelToolStripMenuItem.Text = "Load Model Defaults"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.OpenToolStripMenuItem.Text = "&Open Configuration"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(220, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveToolStripMenuItem.Text = "&Save Configuration"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ControllerToolStripMenuItem
        '
        Me.ControllerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloneToolStripMenuItem, Me.EnableCloneProtectionToolStripMenuItem, Me.AutoConfigureToolStripMenuItem, Me.ToolStripSeparator4, Me.DiagnosticInformationToolStripMenuItem, Me.ResetDiagnosticsToolStripMenuItem, Me.ZoneStatusMonitorToolStripMenuItem})
        Me.ControllerToolStripMenuItem.Name = "ControllerToolStripMenuItem"
        Me.ControllerToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.ControllerToolStripMenuItem.Text = "&Controller"
        '
        'CloneToolStripMenuItem
        '
        Me.CloneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloneUpstreamToolStripMenuItem, Me.CloneDownstreamToolStripMenuItem, Me.CloneBothDirectionsToolStripMenuItem, Me.CloneTrackingUpstreamToolStripMenuItem, Me.CloneTrackingDownstreamToolStripMenuItem, Me.CloneTrackingBothDirectionsToolStripMenuItem})
        Me.CloneToolStripMenuItem.Name = "CloneToolStripMenuItem"
        Me.CloneToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CloneToolStripMenuItem.Text = "Clone"
        '
        'CloneUpstreamToolStripMenuItem
        '
        Me.CloneUpstreamToolStripMenuItem.Image = CType(resources.GetObject("CloneUpstreamToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloneUpstreamToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneUpstreamToolStripMenuItem.Name = "CloneUpstreamToolStripMenuItem"
        Me.CloneUpstreamToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CloneUpstreamToolStripMenuItem.Text = "Clone Upstream"
        '
        'CloneDownstreamToolStripMenuItem
        '
        Me.CloneDownstreamToolStripMenuItem.Image = CType(resources.GetObject("CloneDownstreamToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloneDownstreamToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneDownstreamToolStripMenuItem.Name = "CloneDownstreamToolStripMenuItem"
        Me.CloneDownstreamToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CloneDownstreamToolStripMenuItem.Text = "Clone Downstream"
        '
        'CloneBothDirectionsToolStripMenuItem
        '
        Me.CloneBothDirectionsToolStripMenuItem.Image = CType(resources.GetObject("CloneBothDirectionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloneBothDirectionsToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneBothDirectionsToolStripMenuItem.Name = "CloneBothDirectionsToolStripMenuItem"
        Me.CloneBothDirectionsToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CloneBothDirectionsToolStripMenuItem.Text = "Clone Both Directions"
        '
        'CloneTrackingUpstreamToolStripMenuItem
        '
        Me.CloneTrackingUpstreamToolStripMenuItem.Image = CType(resources.GetObject("CloneTrackingUpstreamToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloneTrackingUpstreamToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneTrackingUpstreamToolStripMenuItem.Name = "CloneTrackingUpstreamToolStripMenuItem"
        Me.CloneTrackingUpstreamToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CloneTrackingUpstreamToolStripMenuItem.Text = "Clone Tracking Parameters Upstream"
        '
        'CloneTrackingDownstreamToolStripMenuItem
        '
        Me.CloneTrackingDownstreamToolStripMenuItem.Image = CType(resources.GetObject("CloneTrackingDownstreamToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloneTrackingDownstreamToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneTrackingDownstreamToolStripMenuItem.Name = "CloneTrackingDownstreamToolStripMenuItem"
        Me.CloneTrackingDownstreamToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CloneTrackingDownstreamToolStripMenuItem.Text = "Clone Tracking Parameters Downstream"
        '
        'CloneTrackingBothDirectionsToolStripMenuItem
        '
        Me.CloneTrackingBothDirectionsToolStripMenuItem.Image = CType(resources.GetObject("CloneTrackingBothDirectionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloneTrackingBothDirectionsToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneTrackingBothDirectionsToolStripMenuItem.Name = "CloneTrackingBothDirectionsToolStripMenuItem"
        Me.CloneTrackingBothDirectionsToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CloneTrackingBothDirectionsToolStripMenuItem.Text = "Clone Tracking Parameters Both Directions"
        '
        'EnableCloneProtectionToolStripMenuItem
        '
        Me.EnableCloneProtectionToolStripMenuItem.Name = "EnableCloneProtectionToolStripMenuItem"
        Me.EnableCloneProtectionToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EnableCloneProtectionToolStripMenuItem.Text = "Enable Clone Protection"
        '
        'AutoConfigureToolStripMenuItem
        '
        Me.AutoConfigureToolStripMenuItem.Name = "AutoConfigureToolStripMenuItem"
        Me.AutoConfigureToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AutoConfigureToolStripMenuItem.Text = "Auto Configure"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(202, 6)
        '
        'DiagnosticInformationToolStripMenuItem
        '
        Me.DiagnosticInformationToolStripMenuItem.Name = "DiagnosticInformationToolStripMenuItem"
        Me.DiagnosticInformationToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.DiagnosticInformationToolStripMenuItem.Text = "&Diagnostic Information..."
        '
        'ResetDiagnosticsToolStripMenuItem
        '
        Me.ResetDiagnosticsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetDiagnosticsUpstreamToolStripMenuItem, Me.ResetDiagnosticsDownstreamToolStripMenuItem, Me.ResetDiagnosticsBothDirectionsToolStripMenuItem})
        Me.ResetDiagnosticsToolStripMenuItem.Name = "ResetDiagnosticsToolStripMenuItem"
        Me.ResetDiagnosticsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ResetDiagnosticsToolStripMenuItem.Text = "Reset Diagnostics"
        '
        'ResetDiagnosticsUpstreamToolStripMenuItem
        '
        Me.ResetDiagnosticsUpstreamToolStripMenuItem.Name = "ResetDiagnosticsUpstreamToolStripMenuItem"
        Me.ResetDiagnosticsUpstreamToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ResetDiagnosticsUpstreamToolStripMenuItem.Text = "Reset Diagnostics Upstream"
        '
        'ResetDiagnosticsDownstreamToolStripMenuItem
        '
        Me.ResetDiagnosticsDownstreamToolStripMenuItem.Name = "ResetDiagnosticsDownstreamToolStripMenuItem"
        Me.ResetDiagnosticsDownstreamToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ResetDiagnosticsDownstreamToolStripMenuItem.Text = "Reset Diagnostics Downstream"
        '
        'ResetDiagnosticsBothDirectionsToolStripMenuItem
        '
        Me.ResetDiagnosticsBothDirectionsToolStripMenuItem.Name = "ResetDiagnosticsBothDirectionsToolStripMenuItem"
        Me.ResetDiagnosticsBothDirectionsToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ResetDiagnosticsBothDirectionsToolStripMenuItem.Text = "Reset Diagnostics Both Directions"
        '
        'ZoneStatusMonitorToolStripMenuItem
        '
        Me.ZoneStatusMonitorToolStripMenuItem.Image = CType(resources.GetObject("ZoneStatusMonitorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ZoneStatusMonitorToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ZoneStatusMonitorToolStripMenuItem.Name = "ZoneStatusMonitorToolStripMenuItem"
        Me.ZoneStatusMonitorToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ZoneStatusMonitorToolStripMenuItem.Text = "Zone Status Monitor..."
        '
        'EnhancedToolStripMenuItem
        '
        Me.EnhancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IOPConfigurationToolStripMenuItem, Me.ConnectToToolStripMenuItem, Me.InitializeAddressingToolStripMenuItem, Me.MapDeviceChainToolStripMenuItem})
        Me.EnhancedToolStripMenuItem.Name = "EnhancedToolStripMenuItem"
        Me.EnhancedToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.EnhancedToolStripMenuItem.Text = "&Enhanced"
        '
        'IOPConfigurationToolStripMenuItem
        '
        Me.IOPConfigurationToolStripMenuItem.Name = "IOPConfigurationToolStripMenuItem"
        Me.IOPConfigurationToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.IOPConfigurationToolStripMenuItem.Text = "IOP Configuration"
        '
        'ConnectToToolStripMenuItem
        '
        Me.ConnectToToolStripMenuItem.Name = "ConnectToToolStripMenuItem"
        Me.ConnectToToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.ConnectToToolStripMenuItem.Text = "Connect to..."
        '
        'InitializeAddressingToolStripMenuItem
        '
        Me.InitializeAddressingToolStripMenuItem.Name = "InitializeAddressingToolStripMenuItem"
        Me.InitializeAddressingToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.InitializeAddressingToolStripMenuItem.Text = "Initialize Addressing and Map"
        '
        'MapDeviceChainToolStripMenuItem
        '
        Me.MapDeviceChainToolStripMenuItem.Name = "MapDeviceChainToolStripMenuItem"
        Me.MapDeviceChainToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.MapDeviceChainToolStripMenuItem.Text = "Map Controller Chain"
        '
        'TimingsToolStripMenuItem
        '
        Me.TimingsToolStripMenuItem.Enabled = False
        Me.TimingsToolStripMenuItem.Name = "TimingsToolStripMenuItem"
        Me.TimingsToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.TimingsToolStripMenuItem.Text = "Timers"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        Me.SearchToolStripMenuItem.Visible = False
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(119, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdvancedSettingsMenuItem, Me.MapIOPToolStripMenuItem})
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        Me.AdvancedToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.AdvancedToolStripMenuItem.Text = "&Advanced"
        Me.AdvancedToolStripMenuItem.Visible = False
        '
        'AdvancedSettingsMenuItem
        '
        Me.AdvancedSettingsMenuItem.Name = "AdvancedSettingsMenuItem"
        Me.AdvancedSettingsMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.AdvancedSettingsMenuItem.Text = "Advanced Options..."
        '
        'MapIOPToolStripMenuItem
        '
        Me.MapIOPToolStripMenuItem.Name = "MapIOPToolStripMenuItem"
        Me.MapIOPToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.MapIOPToolStripMenuItem.Text = "Map IOP..."
        '
        'LorririaToolStripMenuItem
        '
        Me.LorririaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpecialLogicToolStripMenuItem, Me.TrackingLogicToolStripMenuItem, Me.SaveModelDefaultsToolStripMenuItem})
        Me.LorririaToolStripMenuItem.Name = "LorririaToolStripMenuItem"
        Me.LorririaToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.LorririaToolStripMenuItem.Text = "Lorriria"
        Me.LorririaToolStripMenuItem.Visible = False
        '
        'SpecialLogicToolStripMenuItem
        '
        Me.SpecialLogicToolStripMenuItem.Name = "SpecialLogicToolStripMenuItem"
        Me.SpecialLogicToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.SpecialLogicToolStripMenuItem.Text = "Special Logic..."
        '
        'TrackingLogicToolStripMenuItem
        '
        Me.TrackingLogicToolStripMenuItem.Name = "TrackingLogicToolStripMenuItem"
        Me.TrackingLogicToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.TrackingLogicToolStripMenuItem.Text = "Tracking Logic..."
        '
        'SaveModelDefaultsToolStripMenuItem
        '
        Me.SaveModelDefaultsToolStripMenuItem.Name = "SaveModelDefaultsToolStripMenuItem"
        Me.SaveModelDefaultsToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.SaveModelDefaultsToolStripMenuItem.Text = "Save Model Defaults..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripButton, Me.SaveToolStripButton, Me.toolStripSeparator6, Me.RefreshToolStripButton, Me.CloneUpToolStripButton, Me.CloneDownToolStripButton, Me.CloneBothToolStripButton, Me.MonitorToolStripButton, Me.TrackCloneUpToolStripButton, Me.TrackCloneDownToolStripButton, Me.TrackCloneBothToolStripButton, Me.cbo_ComPort})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(711, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "&Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'RefreshToolStripButton
        '
        Me.RefreshToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RefreshToolStripButton.Image = CType(resources.GetObject("RefreshToolStripButton.Image"), System.Drawing.Image)
        Me.RefreshToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RefreshToolStripButton.Name = "RefreshToolStripButton"
        Me.RefreshToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.RefreshToolStripButton.Text = "ToolStripButton1"
        Me.RefreshToolStripButton.ToolTipText = "Reload data from controller"
        '
        'CloneUpToolStripButton
        '
        Me.CloneUpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloneUpToolStripButton.Image = CType(resources.GetObject("CloneUpToolStripButton.Image"), System.Drawing.Image)
        Me.CloneUpToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneUpToolStripButton.Name = "CloneUpToolStripButton"
        Me.CloneUpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CloneUpToolStripButton.Text = "ToolStripButton2"
        Me.CloneUpToolStripButton.ToolTipText = "Clone Upstream"
        '
        'CloneDownToolStripButton
        '
        Me.CloneDownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloneDownToolStripButton.Image = CType(resources.GetObject("CloneDownToolStripButton.Image"), System.Drawing.Image)
        Me.CloneDownToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneDownToolStripButton.Name = "CloneDownToolStripButton"
        Me.CloneDownToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CloneDownToolStripButton.Text = "ToolStripButton3"
        Me.CloneDownToolStripButton.ToolTipText = "Clone Downstream"
        '
        'CloneBothToolStripButton
        '
        Me.CloneBothToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloneBothToolStripButton.Image = CType(resources.GetObject("CloneBothToolStripButton.Image"), System.Drawing.Image)
        Me.CloneBothToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.CloneBothToolStripButton.Name = "CloneBothToolStripButton"
        Me.CloneBothToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CloneBothToolStripButton.Text = "ToolStripButton4"
        Me.CloneBothToolStripButton.ToolTipText = "Clone Both Directions"
        '
        'MonitorToolStripButton
        '
        Me.MonitorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MonitorToolStripButton.Image = CType(resources.GetObject("MonitorToolStripButton.Image"), System.Drawing.Image)
        Me.MonitorToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.MonitorToolStripButton.Name = "MonitorToolStripButton"
        Me.MonitorToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.MonitorToolStripButton.Text = "ToolStripButton1"
        Me.MonitorToolStripButton.ToolTipText = "Monitor Zone Status"
        '
        'TrackCloneUpToolStripButton
        '
        Me.TrackCloneUpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TrackCloneUpToolStripButton.Image = CType(resources.GetObject("TrackCloneUpToolStripButton.Image"), System.Drawing.Image)
        Me.TrackCloneUpToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.TrackCloneUpToolStripButton.Name = "TrackCloneUpToolStripButton"
        Me.TrackCloneUpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TrackCloneUpToolStripButton.Text = "ToolStripButton1"
        Me.TrackCloneUpToolStripButton.ToolTipText = "Clone tracking parameters upstream"
        '
        'TrackCloneDownToolStripButton
        '
        Me.TrackCloneDownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TrackCloneDownToolStripButton.Image = CType(resources.GetObject("TrackCloneDownToolStripButton.Image"), System.Drawing.Image)
        Me.TrackCloneDownToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.TrackCloneDownToolStripButton.Name = "TrackCloneDownToolStripButton"
        Me.TrackCloneDownToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TrackCloneDownToolStripButton.Text = "ToolStripButton1"
        Me.TrackCloneDownToolStripButton.ToolTipText = "Clone tracking parameters downstream"
        '
        'TrackCloneBothToolStripButton
        '
        Me.TrackCloneBothToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TrackCloneBothToolStripButton.Image = CType(resources.GetObject("TrackCloneBothToolStripButton.Image"), System.Drawing.Image)
        Me.TrackCloneBothToolStripButton.ImageTransparentColor = System.Drawing.Color.Silver
        Me.TrackCloneBothToolStripButton.Name = "TrackCloneBothToolStripButton"
        Me.TrackCloneBothToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TrackCloneBothToolStripButton.Text = "ToolStripButton1"
        Me.TrackCloneBothToolStripButton.ToolTipText = "Clone tracking parameters both directions"
        '
        'cbo_ComPort
        '
        Me.cbo_ComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_ComPort.DropDownWidth = 75
        Me.cbo_ComPort.Name = "cbo_ComPort"
        Me.cbo_ComPort.Size = New System.Drawing.Size(99, 25)
        Me.cbo_ComPort.ToolTipText = "Available Comm Ports"
        '
        'gbx_ControllerDescription
        '
        Me.gbx_ControllerDescription.Controls.Add(Me.pnl_Description)
        Me.gbx_ControllerDescription.Controls.Add(Me.btn_ControllerDescription)
        Me.gbx_ControllerDescription.Controls.Add(Me.lbl_ModelLabel)
        Me.gbx_ControllerDescription.Controls.Add(Me.lbl_ModelNumber)
        Me.gbx_ControllerDescription.Location = New System.Drawing.Point(9, 69)
        Me.gbx_ControllerDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.gbx_ControllerDescription.Name = "gbx_ControllerDescription"
        Me.gbx_ControllerDescription.Padding = New System.Windows.Forms.Padding(4)
        Me.gbx_ControllerDescription.Size = New System.Drawing.Size(416, 54)
        Me.gbx_ControllerDescription.TabIndex = 2
        Me.gbx_ControllerDescription.TabStop = False
        Me.gbx_ControllerDescription.Text = "EZLogic Zone Controller Description:"
        '
        'pnl_Description
        '
        Me.pnl_Description.Controls.Add(Me.lbl_CloneProtection)
        Me.pnl_Description.Controls.Add(Me.lbl_ControllerType)
        Me.pnl_Description.Controls.Add(Me.lbl_DOM)
        Me.pnl_Description.Controls.Add(Me.lbl_HardwareRevision)
        Me.pnl_Description.Controls.Add(Me.lbl_CloneLabel)
        Me.pnl_Description.Controls.Add(Me.lbl_ControllerLabel)
        Me.pnl_Description.Controls.Add(Me.lbl_DOMLabel)
        Me.pnl_Description.Controls.Add(Me.lbl_HardwareLabel)
        Me.pnl_Description.Controls.Add(Me.lbl_FirmwareLabel)
        Me.pnl_Description.Controls.Add(Me.lbl_firmwareRevision)
        Me.pnl_Description.Location = New System.Drawing.Point(33, 43)
        Me.pnl_Description.Margin = New System.Windows.Forms.Padding(4)
        Me.pnl_Description.Name = "pnl_Description"
        Me.pnl_Description.Size = New System.Drawing.Size(344, 121)
        Me.pnl_Description.TabIndex = 14
        '
        'lbl_CloneProtection
        '
        Me.lbl_CloneProtection.AutoSize = True
        Me.lbl_CloneProtection.Location = New System.Drawing.Point(148, 65)
        Me.lbl_CloneProtection.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_CloneProtection.Name = "lbl_CloneProtection"
        Me.lbl_CloneProtection.Size = New System.Drawing.Size(98, 13)
        Me.lbl_CloneProtection.TabIndex = 23
        Me.lbl_CloneProtection.Text = "lbl_CloneProtection"
        '
        'lbl_ControllerType
        '
        Me.lbl_ControllerType.AutoSize = True
        Me.lbl_ControllerType.Location = New System.Drawing.Point(148, 49)
        Me.lbl_ControllerType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ControllerType.Name = "lbl_ControllerType"
        Me.lbl_ControllerType.Size = New System.Drawing.Size(91, 13)
        Me.lbl_ControllerType.TabIndex = 22
        Me.lbl_ControllerType.Text = "lbl_ControllerType"
        '
        'lbl_DOM
        '
        Me.lbl_DOM.AutoSize = True
        Me.lbl_DOM.Location = New System.Drawing.Point(148, 33)
        Me.lbl_DOM.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_DOM.Name = "lbl_DOM"
        Me.lbl_DOM.Size = New System.Drawing.Size(48, 13)
        Me.lbl_DOM.TabIndex = 21
        Me.lbl_DOM.Text = "lbl_DOM"
        '
        'lbl_HardwareRevision
        '
        Me.lbl_HardwareRevision.AutoSize = True
        Me.lbl_HardwareRevision.Location = New System.Drawing.Point(148, 17)
        Me.lbl_HardwareRevision.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_HardwareRevision.Name = "lbl_HardwareRevision"
        Me.lbl_HardwareRevision.Size = New System.Drawing.Size(110, 13)
        Me.lbl_HardwareRevision.TabIndex = 20
        Me.lbl_HardwareRevision.Text = "lbl_HardwareRevision"
        '
        'lbl_CloneLabel
        '
        Me.lbl_CloneLabel.AutoSize = True
        Me.lbl_CloneLabel.Location = New System.Drawing.Point(35, 65)
        Me.lbl_CloneLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_CloneLabel.Name = "lbl_CloneLabel"
        Me.lbl_CloneLabel.Size = New System.Drawing.Size(88, 13)
        Me.lbl_CloneLabel.TabIndex = 18
        Me.lbl_CloneLabel.Text = "Clone Protection:"
        '
        'lbl_ControllerLabel
        '
        Me.lbl_ControllerLabel.AutoSize = True
        Me.lbl_ControllerLabel.Location = New System.Drawing.Point(44, 49)
        Me.lbl_ControllerLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ControllerLabel.Name = "lbl_ControllerLabel"
        Me.lbl_ControllerLabel.Size = New System.Drawing.Size(81, 13)
        Me.lbl_ControllerLabel.TabIndex = 17
        Me.lbl_ControllerLabel.Text = "Controller Type:"
        '
        'lbl_DOMLabel
        '
        Me.lbl_DOMLabel.AutoSize = True
        Me.lbl_DOMLabel.Location = New System.Drawing.Point(8, 33)
        Me.lbl_DOMLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_DOMLabel.Name = "lbl_DOMLabel"
        Me.lbl_DOMLabel.Size = New System.Drawing.Size(108, 13)
        Me.lbl_DOMLabel.TabIndex = 16
        Me.lbl_DOMLabel.Text = "Date of Manufacture:"
        '
        'lbl_HardwareLabel
        '
        Me.lbl_HardwareLabel.AutoSize = True
        Me.lbl_HardwareLabel.Location = New System.Drawing.Point(19, 17)
        Me.lbl_HardwareLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_HardwareLabel.Name = "lbl_HardwareLabel"
        Me.lbl_HardwareLabel.Size = New System.Drawing.Size(100, 13)
        Me.lbl_HardwareLabel.TabIndex = 15
        Me.lbl_HardwareLabel.Text = "Hardware Revision:"
        '
        'lbl_FirmwareLabel
        '
        Me.lbl_FirmwareLabel.AutoSize = True
        Me.lbl_FirmwareLabel.Location = New System.Drawing.Point(24, 1)
        Me.lbl_FirmwareLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_FirmwareLabel.Name = "lbl_FirmwareLabel"
        Me.lbl_FirmwareLabel.Size = New System.Drawing.Size(96, 13)
        Me.lbl_FirmwareLabel.TabIndex = 14
        Me.lbl_FirmwareLabel.Text = "Firmware Revision:"
        '
        'lbl_firmwareRevision
        '
        Me.lbl_firmwareRevision.AutoSize = True
        Me.lbl_firmwareRevision.Location = New System.Drawing.Point(148, 0)
        Me.lbl_firmwareRevision.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_firmwareRevision.Name = "lbl_firmwareRevision"
        Me.lbl_firmwareRevision.Size = New System.Drawing.Size(103, 13)
        Me.lbl_firmwareRevision.TabIndex = 19
        Me.lbl_firmwareRevision.Text = "lbl_firmwareRevision"
        '
        'btn_ControllerDescription
        '
        Me.btn_ControllerDescription.FlatAppearance.BorderSize = 0
        Me.btn_ControllerDescription.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_ControllerDescription.ImageIndex = 0
        Me.btn_ControllerDescription.ImageList = Me.ImageList1
        Me.btn_ControllerDescription.Location = New System.Drawing.Point(8, 23)
        Me.btn_ControllerDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_ControllerDescription.Name = "btn_ControllerDescription"
        Me.btn_ControllerDescription.Size = New System.Drawing.Size(23, 21)
        Me.btn_ControllerDescription.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btn_ControllerDescription, "Show/hide the detailed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zone controller description")
        Me.btn_ControllerDescription.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Images.AddRange(New Image() {New Bitmap(16, 16), New Bitmap(16, 16)})
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "ExpandImg.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ContractImg.bmp")
        '
        'lbl_ModelLabel
        '
        Me.lbl_ModelLabel.AutoSize = True
        Me.lbl_ModelLabel.Location = New System.Drawing.Point(80, 26)
        Me.lbl_ModelLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ModelLabel.Name = "lbl_ModelLabel"
        Me.lbl_ModelLabel.Size = New System.Drawing.Size(79, 13)
        Me.lbl_ModelLabel.TabIndex = 1
        Me.lbl_ModelLabel.Text = "Model Number:"
        '
        'lbl_ModelNumber
        '
        Me.lbl_ModelNumber.Location = New System.Drawing.Point(181, 26)
        Me.lbl_ModelNumber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ModelNumber.Name = "lbl_ModelNumber"
        Me.lbl_ModelNumber.Size = New System.Drawing.Size(127, 17)
        Me.lbl_ModelNumber.TabIndex = 2
        Me.lbl_ModelNumber.Text = "lbl_ModelNumber"
        '
        'gbx_Configuration
        '
        Me.gbx_Configuration.Controls.Add(Me.gbx_Divider)
        Me.gbx_Configuration.Controls.Add(Me.lblDivertIDLabel)
        Me.gbx_Configuration.Controls.Add(Me.lblTrackLogicLabel)
        Me.gbx_Configuration.Controls.Add(Me.lblSpeedLabel)
        Me.gbx_Configuration.Controls.Add(Me.lblZoneLengthLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_AuxOutLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_AuxInLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_SpecialLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_UnloadingLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_LoadingLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_AccumDelayLabel)
        Me.gbx_Configuration.Controls.Add(Me.Lbl_StopModeLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_SensorLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_ZoneModeLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_DiffuseLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_JamLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_ZoneOutputLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_SlugLabel)
        Me.gbx_Configuration.Controls.Add(Me.lbl_SleepLabel)
        Me.gbx_Configuration.Controls.Add(Me.pnl_ParmLabels)
        Me.gbx_Configuration.Location = New System.Drawing.Point(11, 137)
        Me.gbx_Configuration.Margin = New System.Windows.Forms.Padding(4)
        Me.gbx_Configuration.Name = "gbx_Configuration"
        Me.gbx_Configuration.Padding = New System.Windows.Forms.Padding(4)
        Me.gbx_Configuration.Size = New System.Drawing.Size(413, 415)
        Me.gbx_Configuration.TabIndex = 3
        Me.gbx_Configuration.TabStop = False
        Me.gbx_Configuration.Text = "Configuration"
        '
        'gbx_Divider
        '
        Me.gbx_Divider.Location = New System.Drawing.Point(16, 255)
        Me.gbx_Divider.Margin = New System.Windows.Forms.Padding(4)
        Me.gbx_Divider.Name = "gbx_Divider"
        Me.gbx_Divider.Padding = New System.Windows.Forms.Padding(4)
        Me.gbx_Divider.Size = New System.Drawing.Size(381, 10)
        Me.gbx_Divider.TabIndex = 14
        Me.gbx_Divider.TabStop = False
        '
        'lblDivertIDLabel
        '
        Me.lblDivertIDLabel.AutoSize = True
        Me.lblDivertIDLabel.Location = New System.Drawing.Point(112, 390)
        Me.lblDivertIDLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDivertIDLabel.Name = "lblDivertIDLabel"
        Me.lblDivertIDLabel.Size = New System.Drawing.Size(52, 13)
        Me.lblDivertIDLabel.TabIndex = 13
        Me.lblDivertIDLabel.Text = "Divert ID:"
        Me.lblDivertIDLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTrackLogicLabel
        '
        Me.lblTrackLogicLabel.AutoSize = True
        Me.lblTrackLogicLabel.Location = New System.Drawing.Point(15, 358)
        Me.lblTrackLogicLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTrackLogicLabel.Name = "lblTrackLogicLabel"
        Me.lblTrackLogicLabel.Size = New System.Drawing.Size(125, 13)
        Me.lblTrackLogicLabel.TabIndex = 13
        Me.lblTrackLogicLabel.Text = "Tracking Logic Function:"
        Me.lblTrackLogicLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpeedLabel
        '
        Me.lblSpeedLabel.AutoSize = True
        Me.lblSpeedLabel.Location = New System.Drawing.Point(89, 338)
        Me.lblSpeedLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpeedLabel.Name = "lblSpeedLabel"
        Me.lblSpeedLabel.Size = New System.Drawing.Size(69, 13)
        Me.lblSpeedLabel.TabIndex = 13
        Me.lblSpeedLabel.Text = "Speed, FPM:"
        Me.lblSpeedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZoneLengthLabel
        '
        Me.lblZoneLengthLabel.AutoSize = True
        Me.lblZoneLengthLabel.Location = New System.Drawing.Point(36, 319)
        Me.lblZoneLengthLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblZoneLengthLabel.Name = "lblZoneLengthLabel"
        Me.lblZoneLengthLabel.Size = New System.Drawing.Size(108, 13)
        Me.lblZoneLengthLabel.TabIndex = 13
        Me.lblZoneLengthLabel.Text = "Zone Length, inches:"
        Me.lblZoneLengthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AuxOutLabel
        '
        Me.lbl_AuxOutLabel.AutoSize = True
        Me.lbl_AuxOutLabel.Location = New System.Drawing.Point(28, 287)
        Me.lbl_AuxOutLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AuxOutLabel.Name = "lbl_AuxOutLabel"
        Me.lbl_AuxOutLabel.Size = New System.Drawing.Size(113, 13)
        Me.lbl_AuxOutLabel.TabIndex = 13
        Me.lbl_AuxOutLabel.Text = "Auxiliary Output Mode:"
        Me.lbl_AuxOutLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AuxInLabel
        '
        Me.lbl_AuxInLabel.AutoSize = True
        Me.lbl_AuxInLabel.Location = New System.Drawing.Point(40, 267)
        Me.lbl_AuxInLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AuxInLabel.Name = "lbl_AuxInLabel"
        Me.lbl_AuxInLabel.Size = New System.Drawing.Size(105, 13)
        Me.lbl_AuxInLabel.TabIndex = 12
        Me.lbl_AuxInLabel.Text = "Auxiliary Input Mode:"
        Me.lbl_AuxInLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SpecialLabel
        '
        Me.lbl_SpecialLabel.AutoSize = True
        Me.lbl_SpecialLabel.Location = New System.Drawing.Point(24, 235)
        Me.lbl_SpecialLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SpecialLabel.Name = "lbl_SpecialLabel"
        Me.lbl_SpecialLabel.Size = New System.Drawing.Size(118, 13)
        Me.lbl_SpecialLabel.TabIndex = 11
        Me.lbl_SpecialLabel.Text = "Special Logic Function:"
        Me.lbl_SpecialLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_UnloadingLabel
        '
        Me.lbl_UnloadingLabel.AutoSize = True
        Me.lbl_UnloadingLabel.Location = New System.Drawing.Point(7, 214)
        Me.lbl_UnloadingLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_UnloadingLabel.Name = "lbl_UnloadingLabel"
        Me.lbl_UnloadingLabel.Size = New System.Drawing.Size(130, 13)
        Me.lbl_UnloadingLabel.TabIndex = 10
        Me.lbl_UnloadingLabel.Text = "Unloading Zone Function:"
        Me.lbl_UnloadingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LoadingLabel
        '
        Me.lbl_LoadingLabel.AutoSize = True
        Me.lbl_LoadingLabel.Location = New System.Drawing.Point(20, 194)
        Me.lbl_LoadingLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_LoadingLabel.Name = "lbl_LoadingLabel"
        Me.lbl_LoadingLabel.Size = New System.Drawing.Size(120, 13)
        Me.lbl_LoadingLabel.TabIndex = 9
        Me.lbl_LoadingLabel.Text = "Loading Zone Function:"
        Me.lbl_LoadingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AccumDelayLabel
        '
        Me.lbl_AccumDelayLabel.AutoSize = True
        Me.lbl_AccumDelayLabel.Location = New System.Drawing.Point(42, 175)
        Me.lbl_AccumDelayLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AccumDelayLabel.Name = "lbl_AccumDelayLabel"
        Me.lbl_AccumDelayLabel.Size = New System.Drawing.Size(104, 13)
        Me.lbl_AccumDelayLabel.TabIndex = 8
        Me.lbl_AccumDelayLabel.Text = "Accumulation Delay:"
        Me.lbl_AccumDelayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_StopModeLabel
        '
        Me.Lbl_StopModeLabel.AutoSize = True
        Me.Lbl_StopModeLabel.Location = New System.Drawing.Point(61, 155)
        Me.Lbl_StopModeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_StopModeLabel.Name = "Lbl_StopModeLabel"
        Me.Lbl_StopModeLabel.Size = New System.Drawing.Size(90, 13)
        Me.Lbl_StopModeLabel.TabIndex = 7
        Me.Lbl_StopModeLabel.Text = "Zone Stop Mode:"
        Me.Lbl_StopModeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SensorLabel
        '
        Me.lbl_SensorLabel.AutoSize = True
        Me.lbl_SensorLabel.Location = New System.Drawing.Point(33, 135)
        Me.lbl_SensorLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SensorLabel.Name = "lbl_SensorLabel"
        Me.lbl_SensorLabel.Size = New System.Drawing.Size(108, 13)
        Me.lbl_SensorLabel.TabIndex = 6
        Me.lbl_SensorLabel.Text = "Sensor Configuration:"
        Me.lbl_SensorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ZoneModeLabel
        '
        Me.lbl_ZoneModeLabel.AutoSize = True
        Me.lbl_ZoneModeLabel.Location = New System.Drawing.Point(27, 116)
        Me.lbl_ZoneModeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneModeLabel.Name = "lbl_ZoneModeLabel"
        Me.lbl_ZoneModeLabel.Size = New System.Drawing.Size(114, 13)
        Me.lbl_ZoneModeLabel.TabIndex = 5
        Me.lbl_ZoneModeLabel.Text = "Zone Operating Mode:"
        Me.lbl_ZoneModeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DiffuseLabel
        '
        Me.lbl_DiffuseLabel.AutoSize = True
        Me.lbl_DiffuseLabel.Location = New System.Drawing.Point(7, 96)
        Me.lbl_DiffuseLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_DiffuseLabel.Name = "lbl_DiffuseLabel"
        Me.lbl_DiffuseLabel.Size = New System.Drawing.Size(129, 13)
        Me.lbl_DiffuseLabel.TabIndex = 4
        Me.lbl_DiffuseLabel.Text = "Diffuse Sensitivity Setting:"
        Me.lbl_DiffuseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_JamLabel
        '
        Me.lbl_JamLabel.AutoSize = True
        Me.lbl_JamLabel.Location = New System.Drawing.Point(28, 76)
        Me.lbl_JamLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_JamLabel.Name = "lbl_JamLabel"
        Me.lbl_JamLabel.Size = New System.Drawing.Size(113, 13)
        Me.lbl_JamLabel.TabIndex = 3
        Me.lbl_JamLabel.Text = "Jam Protection Status:"
        Me.lbl_JamLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ZoneOutputLabel
        '
        Me.lbl_ZoneOutputLabel.AutoSize = True
        Me.lbl_ZoneOutputLabel.Location = New System.Drawing.Point(47, 57)
        Me.lbl_ZoneOutputLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneOutputLabel.Name = "lbl_ZoneOutputLabel"
        Me.lbl_ZoneOutputLabel.Size = New System.Drawing.Size(100, 13)
        Me.lbl_ZoneOutputLabel.TabIndex = 2
        Me.lbl_ZoneOutputLabel.Text = "Zone Output Mode:"
        Me.lbl_ZoneOutputLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SlugLabel
        '
        Me.lbl_SlugLabel.AutoSize = True
        Me.lbl_SlugLabel.Location = New System.Drawing.Point(75, 37)
        Me.lbl_SlugLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SlugLabel.Name = "lbl_SlugLabel"
        Me.lbl_SlugLabel.Size = New System.Drawing.Size(80, 13)
        Me.lbl_SlugLabel.TabIndex = 1
        Me.lbl_SlugLabel.Text = "Singulate/Slug:"
        Me.lbl_SlugLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SleepLabel
        '
        Me.lbl_SleepLabel.AutoSize = True
        Me.lbl_SleepLabel.Location = New System.Drawing.Point(90, 17)
        Me.lbl_SleepLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SleepLabel.Name = "lbl_SleepLabel"
        Me.lbl_SleepLabel.Size = New System.Drawing.Size(66, 13)
        Me.lbl_SleepLabel.TabIndex = 0
        Me.lbl_SleepLabel.Text = "Sleep Timer:"
        Me.lbl_SleepLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_ParmLabels
        '
        Me.pnl_ParmLabels.BackColor = System.Drawing.Color.Transparent
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_DivertID)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_TrackFunction)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_Speed)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_ZoneLength)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_AuxOutMode)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_AuxInMode)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_SpecialLogic)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_UnloadZone)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_LoadZone)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_AccumDelay)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_ZoneStopMode)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_SensorConfig)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_ZoneOperatingMode)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_Diffuse)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_JamProtection)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_ZoneOutMode)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_SingulateSlug)
        Me.pnl_ParmLabels.Controls.Add(Me.lbl_SleepTimer)
        Me.pnl_ParmLabels.Location = New System.Drawing.Point(186, 7)
        Me.pnl_ParmLabels.Margin = New System.Windows.Forms.Padding(4)
        Me.pnl_ParmLabels.Name = "pnl_ParmLabels"
        Me.pnl_ParmLabels.Size = New System.Drawing.Size(219, 407)
        Me.pnl_ParmLabels.TabIndex = 29
        '
        'lbl_DivertID
        '
        Me.lbl_DivertID.AutoSize = True
        Me.lbl_DivertID.Location = New System.Drawing.Point(17, 383)
        Me.lbl_DivertID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_DivertID.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_DivertID.Name = "lbl_DivertID"
        Me.lbl_DivertID.Size = New System.Drawing.Size(200, 13)
        Me.lbl_DivertID.TabIndex = 42
        Me.lbl_DivertID.Text = "lbl_DivertID"
        '
        'lbl_TrackFunction
        '
        Me.lbl_TrackFunction.AutoSize = True
        Me.lbl_TrackFunction.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TrackFunction.Location = New System.Drawing.Point(17, 351)
        Me.lbl_TrackFunction.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_TrackFunction.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_TrackFunction.Name = "lbl_TrackFunction"
        Me.lbl_TrackFunction.Size = New System.Drawing.Size(200, 13)
        Me.lbl_TrackFunction.TabIndex = 42
        Me.lbl_TrackFunction.Text = "lbl_TrackFunction"
        '
        'lbl_Speed
        '
        Me.lbl_Speed.AutoSize = True
        Me.lbl_Speed.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Speed.Location = New System.Drawing.Point(17, 331)
        Me.lbl_Speed.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Speed.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_Speed.Name = "lbl_Speed"
        Me.lbl_Speed.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Speed.TabIndex = 42
        Me.lbl_Speed.Text = "lbl_Speed"
        '
        'lbl_ZoneLength
        '
        Me.lbl_ZoneLength.AutoSize = True
        Me.lbl_ZoneLength.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ZoneLength.Location = New System.Drawing.Point(17, 311)
        Me.lbl_ZoneLength.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneLength.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_ZoneLength.Name = "lbl_ZoneLength"
        Me.lbl_ZoneLength.Size = New System.Drawing.Size(200, 13)
        Me.lbl_ZoneLength.TabIndex = 42
        Me.lbl_ZoneLength.Text = "lbl_ZoneLength"
        '
        'lbl_AuxOutMode
        '
        Me.lbl_AuxOutMode.AutoSize = True
        Me.lbl_AuxOutMode.Location = New System.Drawing.Point(17, 279)
        Me.lbl_AuxOutMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AuxOutMode.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_AuxOutMode.Name = "lbl_AuxOutMode"
        Me.lbl_AuxOutMode.Size = New System.Drawing.Size(200, 13)
        Me.lbl_AuxOutMode.TabIndex = 42
        Me.lbl_AuxOutMode.Text = "lbl_AuxOutMode"
        '
        'lbl_AuxInMode
        '
        Me.lbl_AuxInMode.AutoSize = True
        Me.lbl_AuxInMode.Location = New System.Drawing.Point(16, 260)
        Me.lbl_AuxInMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AuxInMode.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_AuxInMode.Name = "lbl_AuxInMode"
        Me.lbl_AuxInMode.Size = New System.Drawing.Size(200, 13)
        Me.lbl_AuxInMode.TabIndex = 41
        Me.lbl_AuxInMode.Text = "lbl_AuxInMode"
        '
        'lbl_SpecialLogic
        '
        Me.lbl_SpecialLogic.AutoSize = True
        Me.lbl_SpecialLogic.Location = New System.Drawing.Point(16, 228)
        Me.lbl_SpecialLogic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SpecialLogic.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_SpecialLogic.Name = "lbl_SpecialLogic"
        Me.lbl_SpecialLogic.Size = New System.Drawing.Size(200, 13)
        Me.lbl_SpecialLogic.TabIndex = 40
        Me.lbl_SpecialLogic.Text = "lbl_SpecialLogic"
        '
        'lbl_UnloadZone
        '
        Me.lbl_UnloadZone.AutoSize = True
        Me.lbl_UnloadZone.Location = New System.Drawing.Point(16, 207)
        Me.lbl_UnloadZone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_UnloadZone.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_UnloadZone.Name = "lbl_UnloadZone"
        Me.lbl_UnloadZone.Size = New System.Drawing.Size(200, 13)
        Me.lbl_UnloadZone.TabIndex = 39
        Me.lbl_UnloadZone.Text = "lbl_UnloadZone"
        '
        'lbl_LoadZone
        '
        Me.lbl_LoadZone.AutoSize = True
        Me.lbl_LoadZone.Location = New System.Drawing.Point(16, 187)
        Me.lbl_LoadZone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_LoadZone.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_LoadZone.Name = "lbl_LoadZone"
        Me.lbl_LoadZone.Size = New System.Drawing.Size(200, 13)
        Me.lbl_LoadZone.TabIndex = 38
        Me.lbl_LoadZone.Text = "lbl_LoadZone"
        '
        'lbl_AccumDelay
        '
        Me.lbl_AccumDelay.AutoSize = True
        Me.lbl_AccumDelay.Location = New System.Drawing.Point(16, 167)
        Me.lbl_AccumDelay.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AccumDelay.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_AccumDelay.Name = "lbl_AccumDelay"
        Me.lbl_AccumDelay.Size = New System.Drawing.Size(200, 13)
        Me.lbl_AccumDelay.TabIndex = 37
        Me.lbl_AccumDelay.Text = "lbl_AccumDelay"
        '
        'lbl_ZoneStopMode
        '
        Me.lbl_ZoneStopMode.AutoSize = True
        Me.lbl_ZoneStopMode.Location = New System.Drawing.Point(16, 148)
        Me.lbl_ZoneStopMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneStopMode.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_ZoneStopMode.Name = "lbl_ZoneStopMode"
        Me.lbl_ZoneStopMode.Size = New System.Drawing.Size(200, 13)
        Me.lbl_ZoneStopMode.TabIndex = 36
        Me.lbl_ZoneStopMode.Text = "lbl_ZoneStopMode"
        '
        'lbl_SensorConfig
        '
        Me.lbl_SensorConfig.AutoSize = True
        Me.lbl_SensorConfig.Location = New System.Drawing.Point(16, 128)
        Me.lbl_SensorConfig.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SensorConfig.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_SensorConfig.Name = "lbl_SensorConfig"
        Me.lbl_SensorConfig.Size = New System.Drawing.Size(200, 13)
        Me.lbl_SensorConfig.TabIndex = 35
        Me.lbl_SensorConfig.Text = "lbl_SensorConfig"
        '
        'lbl_ZoneOperatingMode
        '
        Me.lbl_ZoneOperatingMode.AutoSize = True
        Me.lbl_ZoneOperatingMode.Location = New System.Drawing.Point(16, 108)
        Me.lbl_ZoneOperatingMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneOperatingMode.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_ZoneOperatingMode.Name = "lbl_ZoneOperatingMode"
        Me.lbl_ZoneOperatingMode.Size = New System.Drawing.Size(200, 13)
        Me.lbl_ZoneOperatingMode.TabIndex = 34
        Me.lbl_ZoneOperatingMode.Text = "lbl_ZoneOperatingMode"
        '
        'lbl_Diffuse
        '
        Me.lbl_Diffuse.AutoSize = True
        Me.lbl_Diffuse.Location = New System.Drawing.Point(16, 89)
        Me.lbl_Diffuse.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Diffuse.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_Diffuse.Name = "lbl_Diffuse"
        Me.lbl_Diffuse.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Diffuse.TabIndex = 33
        Me.lbl_Diffuse.Text = "lbl_Diffuse"
        '
        'lbl_JamProtection
        '
        Me.lbl_JamProtection.AutoSize = True
        Me.lbl_JamProtection.Location = New System.Drawing.Point(16, 69)
        Me.lbl_JamProtection.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_JamProtection.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_JamProtection.Name = "lbl_JamProtection"
        Me.lbl_JamProtection.Size = New System.Drawing.Size(200, 13)
        Me.lbl_JamProtection.TabIndex = 32
        Me.lbl_JamProtection.Text = "lbl_JamProtection"
        '
        'lbl_ZoneOutMode
        '
        Me.lbl_ZoneOutMode.AutoSize = True
        Me.lbl_ZoneOutMode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ZoneOutMode.Location = New System.Drawing.Point(16, 49)
        Me.lbl_ZoneOutMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneOutMode.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_ZoneOutMode.Name = "lbl_ZoneOutMode"
        Me.lbl_ZoneOutMode.Size = New System.Drawing.Size(200, 13)
        Me.lbl_ZoneOutMode.TabIndex = 31
        Me.lbl_ZoneOutMode.Text = "lbl_ZoneOutMode"
        '
        'lbl_SingulateSlug
        '
        Me.lbl_SingulateSlug.AutoSize = True
        Me.lbl_SingulateSlug.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SingulateSlug.Location = New System.Drawing.Point(16, 30)
        Me.lbl_SingulateSlug.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SingulateSlug.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_SingulateSlug.Name = "lbl_SingulateSlug"
        Me.lbl_SingulateSlug.Size = New System.Drawing.Size(200, 13)
        Me.lbl_SingulateSlug.TabIndex = 30
        Me.lbl_SingulateSlug.Text = "lbl_SingulateSlug"
        '
        'lbl_SleepTimer
        '
        Me.lbl_SleepTimer.AutoSize = True
        Me.lbl_SleepTimer.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SleepTimer.Location = New System.Drawing.Point(16, 10)
        Me.lbl_SleepTimer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SleepTimer.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbl_SleepTimer.Name = "lbl_SleepTimer"
        Me.lbl_SleepTimer.Size = New System.Drawing.Size(200, 13)
        Me.lbl_SleepTimer.TabIndex = 29
        Me.lbl_SleepTimer.Text = "lbl_SleepTimer"
        '
        'btn_Edit
        '
        Me.btn_Edit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Edit.Location = New System.Drawing.Point(308, 619)
        Me.btn_Edit.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Edit.Name = "btn_Edit"
        Me.btn_Edit.Size = New System.Drawing.Size(112, 30)
        Me.btn_Edit.TabIndex = 4
        Me.btn_Edit.Text = "Edit"
        Me.btn_Edit.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsl_LocalAddress, Me.tsl_RemoteAddress, Me.ToolStripProgressBar1, Me.tsl_RemoteStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 658)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(711, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsl_LocalAddress
        '
        Me.tsl_LocalAddress.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsl_LocalAddress.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsl_LocalAddress.Name = "tsl_LocalAddress"
        Me.tsl_LocalAddress.Size = New System.Drawing.Size(58, 19)
        Me.tsl_LocalAddress.Text = "Standard"
        '
        'tsl_RemoteAddress
        '
        Me.tsl_RemoteAddress.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsl_RemoteAddress.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsl_RemoteAddress.Name = "tsl_RemoteAddress"
        Me.tsl_RemoteAddress.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.tsl_RemoteAddress.Size = New System.Drawing.Size(8, 19)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(133, 28)
        Me.ToolStripProgressBar1.Visible = False
        '
        'tsl_RemoteStatus
        '
        Me.tsl_RemoteStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsl_RemoteStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsl_RemoteStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsl_RemoteStatus.Name = "tsl_RemoteStatus"
        Me.tsl_RemoteStatus.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.tsl_RemoteStatus.Size = New System.Drawing.Size(8, 19)
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.Location = New System.Drawing.Point(188, 619)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(112, 30)
        Me.btn_Cancel.TabIndex = 6
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        Me.btn_Cancel.Visible = False
        '
        'lblPreview
        '
        Me.lblPreview.AutoSize = True
        Me.lblPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.Location = New System.Drawing.Point(0, 0)
        Me.lblPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(95, 25)
        Me.lblPreview.TabIndex = 7
        Me.lblPreview.Text = "Preview"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "EZ Config files|*.ezl|All files|*.*"
        '
        'btn_AcceptPreview
        '
        Me.btn_AcceptPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AcceptPreview.Location = New System.Drawing.Point(581, 619)
        Me.btn_AcceptPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_AcceptPreview.Name = "btn_AcceptPreview"
        Me.btn_AcceptPreview.Size = New System.Drawing.Size(100, 28)
        Me.btn_AcceptPreview.TabIndex = 8
        Me.btn_AcceptPreview.Text = "Accept"
        Me.btn_AcceptPreview.UseVisualStyleBackColor = True
        '
        'btn_CancelPreview
        '
        Me.btn_CancelPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_CancelPreview.Location = New System.Drawing.Point(473, 619)
        Me.btn_CancelPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_CancelPreview.Name = "btn_CancelPreview"
        Me.btn_CancelPreview.Size = New System.Drawing.Size(100, 30)
        Me.btn_CancelPreview.TabIndex = 9
        Me.btn_CancelPreview.Text = "Cancel"
        Me.btn_CancelPreview.UseVisualStyleBackColor = True
        '
        'lblIOPPreview
        '
        Me.lblIOPPreview.AutoSize = True
        Me.lblIOPPreview.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblIOPPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIOPPreview.Location = New System.Drawing.Point(187, 0)
        Me.lblIOPPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIOPPreview.Name = "lblIOPPreview"
        Me.lblIOPPreview.Size = New System.Drawing.Size(57, 28)
        Me.lblIOPPreview.TabIndex = 10
        Me.lblIOPPreview.Text = "Contains" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IOP Info..."
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "ezl"
        Me.SaveFileDialog1.FileName = "Configuration"
        Me.SaveFileDialog1.Filter = "EZLogic Config Files|*.ezl|All files|*.*"
        Me.SaveFileDialog1.Title = "Save Configuration File"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.DefaultExt = "ezd"
        Me.SaveFileDialog2.FileName = "Model"
        Me.SaveFileDialog2.Filter = "EZLogic Model Default Files|*.ezd|All files|*.*"
        Me.SaveFileDialog2.Title = "Save Model File"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.lblPreview)
        Me.Panel1.Controls.Add(Me.lblIOPPreview)
        Me.Panel1.Controls.Add(Me.gbxPreview)
        Me.Panel1.Location = New System.Drawing.Point(437, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(259, 591)
        Me.Panel1.TabIndex = 11
        '
        'gbxPreview
        '
        Me.gbxPreview.Controls.Add(Me.pnlPreview)
        Me.gbxPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxPreview.Location = New System.Drawing.Point(8, 43)
        Me.gbxPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.gbxPreview.Name = "gbxPreview"
        Me.gbxPreview.Padding = New System.Windows.Forms.Padding(4)
        Me.gbxPreview.Size = New System.Drawing.Size(241, 527)
        Me.gbxPreview.TabIndex = 3
        Me.gbxPreview.TabStop = False
        Me.gbxPreview.Text = "Preview"
        '
        'pnlPreview
        '
        Me.pnlPreview.BackColor = System.Drawing.Color.Transparent
        Me.pnlPreview.Controls.Add(Me.lblDivertIDPreview)
        Me.pnlPreview.Controls.Add(Me.GroupBox2)
        Me.pnlPreview.Controls.Add(Me.lblTrackFunctionPreview)
        Me.pnlPreview.Controls.Add(Me.lblAuxOutModePreview)
        Me.pnlPreview.Controls.Add(Me.lblAuxInModePreview)
        Me.pnlPreview.Controls.Add(Me.lblSpeedPreview)
        Me.pnlPreview.Controls.Add(Me.lblSpecialLogicPreview)
        Me.pnlPreview.Controls.Add(Me.lblZoneLengthPreview)
        Me.pnlPreview.Controls.Add(Me.lblUnloadZonePreview)
        Me.pnlPreview.Controls.Add(Me.lblLoadZonePreview)
        Me.pnlPreview.Controls.Add(Me.lblAccumDelayPreview)
        Me.pnlPreview.Controls.Add(Me.lblZoneStopModePreview)
        Me.pnlPreview.Controls.Add(Me.lblSensorConfigPreview)
        Me.pnlPreview.Controls.Add(Me.lblZoneOperatingModePreview)
        Me.pnlPreview.Controls.Add(Me.lblDiffusePreview)
        Me.pnlPreview.Controls.Add(Me.lblJamProtectionPreview)
        Me.pnlPreview.Controls.Add(Me.lblZoneOutModePreview)
        Me.pnlPreview.Controls.Add(Me.lblSingulateSlugPreview)
        Me.pnlPreview.Controls.Add(Me.lblSleepTimerPreview)
        Me.pnlPreview.Location = New System.Drawing.Point(3, 10)
        Me.pnlPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(233, 490)
        Me.pnlPreview.TabIndex = 29
        '
        'lblDivertIDPreview
        '
        Me.lblDivertIDPreview.AutoSize = True
        Me.lblDivertIDPreview.Location = New System.Drawing.Point(17, 368)
        Me.lblDivertIDPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDivertIDPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblDivertIDPreview.Name = "lblDivertIDPreview"
        Me.lblDivertIDPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblDivertIDPreview.TabIndex = 42
        Me.lblDivertIDPreview.Text = "lblDivertIDPreview"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(4, 245)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(199, 12)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        '
        'lblTrackFunctionPreview
        '
        Me.lblTrackFunctionPreview.AutoSize = True
        Me.lblTrackFunctionPreview.Location = New System.Drawing.Point(17, 351)
        Me.lblTrackFunctionPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTrackFunctionPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblTrackFunctionPreview.Name = "lblTrackFunctionPreview"
        Me.lblTrackFunctionPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblTrackFunctionPreview.TabIndex = 42
        Me.lblTrackFunctionPreview.Text = "lblTrackFunctionPreview"
        '
        'lblAuxOutModePreview
        '
        Me.lblAuxOutModePreview.AutoSize = True
        Me.lblAuxOutModePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblAuxOutModePreview.Location = New System.Drawing.Point(17, 279)
        Me.lblAuxOutModePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAuxOutModePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblAuxOutModePreview.Name = "lblAuxOutModePreview"
        Me.lblAuxOutModePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblAuxOutModePreview.TabIndex = 42
        Me.lblAuxOutModePreview.Text = "lblAuxOutModePreview"
        '
        'lblAuxInModePreview
        '
        Me.lblAuxInModePreview.AutoSize = True
        Me.lblAuxInModePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblAuxInModePreview.Location = New System.Drawing.Point(16, 260)
        Me.lblAuxInModePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAuxInModePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblAuxInModePreview.Name = "lblAuxInModePreview"
        Me.lblAuxInModePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblAuxInModePreview.TabIndex = 41
        Me.lblAuxInModePreview.Text = "lblAuxInModePreview"
        '
        'lblSpeedPreview
        '
        Me.lblSpeedPreview.AutoSize = True
        Me.lblSpeedPreview.Location = New System.Drawing.Point(17, 331)
        Me.lblSpeedPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpeedPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblSpeedPreview.Name = "lblSpeedPreview"
        Me.lblSpeedPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblSpeedPreview.TabIndex = 42
        Me.lblSpeedPreview.Text = "lblSpeedPreview"
        '
        'lblSpecialLogicPreview
        '
        Me.lblSpecialLogicPreview.AutoSize = True
        Me.lblSpecialLogicPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpecialLogicPreview.Location = New System.Drawing.Point(16, 228)
        Me.lblSpecialLogicPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpecialLogicPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblSpecialLogicPreview.Name = "lblSpecialLogicPreview"
        Me.lblSpecialLogicPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblSpecialLogicPreview.TabIndex = 40
        Me.lblSpecialLogicPreview.Text = "lblSpecialLogicPreview"
        '
        'lblZoneLengthPreview
        '
        Me.lblZoneLengthPreview.AutoSize = True
        Me.lblZoneLengthPreview.Location = New System.Drawing.Point(17, 312)
        Me.lblZoneLengthPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblZoneLengthPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblZoneLengthPreview.Name = "lblZoneLengthPreview"
        Me.lblZoneLengthPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblZoneLengthPreview.TabIndex = 42
        Me.lblZoneLengthPreview.Text = "lblZoneLengthPreview"
        '
        'lblUnloadZonePreview
        '
        Me.lblUnloadZonePreview.AutoSize = True
        Me.lblUnloadZonePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnloadZonePreview.Location = New System.Drawing.Point(16, 207)
        Me.lblUnloadZonePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUnloadZonePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblUnloadZonePreview.Name = "lblUnloadZonePreview"
        Me.lblUnloadZonePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblUnloadZonePreview.TabIndex = 39
        Me.lblUnloadZonePreview.Text = "lblUnloadZonePreview"
        '
        'lblLoadZonePreview
        '
        Me.lblLoadZonePreview.AutoSize = True
        Me.lblLoadZonePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoadZonePreview.Location = New System.Drawing.Point(16, 187)
        Me.lblLoadZonePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLoadZonePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblLoadZonePreview.Name = "lblLoadZonePreview"
        Me.lblLoadZonePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblLoadZonePreview.TabIndex = 38
        Me.lblLoadZonePreview.Text = "lblLoadZonePreview"
        '
        'lblAccumDelayPreview
        '
        Me.lblAccumDelayPreview.AutoSize = True
        Me.lblAccumDelayPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblAccumDelayPreview.Location = New System.Drawing.Point(16, 167)
        Me.lblAccumDelayPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAccumDelayPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblAccumDelayPreview.Name = "lblAccumDelayPreview"
        Me.lblAccumDelayPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblAccumDelayPreview.TabIndex = 37
        Me.lblAccumDelayPreview.Text = "lblAccumDelayPreview"
        '
        'lblZoneStopModePreview
        '
        Me.lblZoneStopModePreview.AutoSize = True
        Me.lblZoneStopModePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblZoneStopModePreview.Location = New System.Drawing.Point(16, 148)
        Me.lblZoneStopModePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblZoneStopModePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblZoneStopModePreview.Name = "lblZoneStopModePreview"
        Me.lblZoneStopModePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblZoneStopModePreview.TabIndex = 36
        Me.lblZoneStopModePreview.Text = "lblZoneStopModePreview"
        '
        'lblSensorConfigPreview
        '
        Me.lblSensorConfigPreview.AutoSize = True
        Me.lblSensorConfigPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblSensorConfigPreview.Location = New System.Drawing.Point(16, 128)
        Me.lblSensorConfigPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorConfigPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblSensorConfigPreview.Name = "lblSensorConfigPreview"
        Me.lblSensorConfigPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblSensorConfigPreview.TabIndex = 35
        Me.lblSensorConfigPreview.Text = "lblSensorConfigPreview"
        '
        'lblZoneOperatingModePreview
        '
        Me.lblZoneOperatingModePreview.AutoSize = True
        Me.lblZoneOperatingModePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblZoneOperatingModePreview.Location = New System.Drawing.Point(16, 108)
        Me.lblZoneOperatingModePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblZoneOperatingModePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblZoneOperatingModePreview.Name = "lblZoneOperatingModePreview"
        Me.lblZoneOperatingModePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblZoneOperatingModePreview.TabIndex = 34
        Me.lblZoneOperatingModePreview.Text = "lblZoneOperatingModePreview"
        '
        'lblDiffusePreview
        '
        Me.lblDiffusePreview.AutoSize = True
        Me.lblDiffusePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblDiffusePreview.Location = New System.Drawing.Point(16, 89)
        Me.lblDiffusePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDiffusePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblDiffusePreview.Name = "lblDiffusePreview"
        Me.lblDiffusePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblDiffusePreview.TabIndex = 33
        Me.lblDiffusePreview.Text = "lblDiffusePreview"
        '
        'lblJamProtectionPreview
        '
        Me.lblJamProtectionPreview.AutoSize = True
        Me.lblJamProtectionPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblJamProtectionPreview.Location = New System.Drawing.Point(16, 69)
        Me.lblJamProtectionPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblJamProtectionPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblJamProtectionPreview.Name = "lblJamProtectionPreview"
        Me.lblJamProtectionPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblJamProtectionPreview.TabIndex = 32
        Me.lblJamProtectionPreview.Text = "lblJamProtectionPreview"
        '
        'lblZoneOutModePreview
        '
        Me.lblZoneOutModePreview.AutoSize = True
        Me.lblZoneOutModePreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblZoneOutModePreview.Location = New System.Drawing.Point(16, 49)
        Me.lblZoneOutModePreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblZoneOutModePreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblZoneOutModePreview.Name = "lblZoneOutModePreview"
        Me.lblZoneOutModePreview.Size = New System.Drawing.Size(200, 13)
        Me.lblZoneOutModePreview.TabIndex = 31
        Me.lblZoneOutModePreview.Text = "lblZoneOutModePreview"
        '
        'lblSingulateSlugPreview
        '
        Me.lblSingulateSlugPreview.AutoSize = True
        Me.lblSingulateSlugPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblSingulateSlugPreview.Location = New System.Drawing.Point(16, 30)
        Me.lblSingulateSlugPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSingulateSlugPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblSingulateSlugPreview.Name = "lblSingulateSlugPreview"
        Me.lblSingulateSlugPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblSingulateSlugPreview.TabIndex = 30
        Me.lblSingulateSlugPreview.Text = "lblSingulateSlugPreview"
        '
        'lblSleepTimerPreview
        '
        Me.lblSleepTimerPreview.AutoSize = True
        Me.lblSleepTimerPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblSleepTimerPreview.Location = New System.Drawing.Point(16, 10)
        Me.lblSleepTimerPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSleepTimerPreview.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblSleepTimerPreview.Name = "lblSleepTimerPreview"
        Me.lblSleepTimerPreview.Size = New System.Drawing.Size(200, 13)
        Me.lblSleepTimerPreview.TabIndex = 29
        Me.lblSleepTimerPreview.Text = "lblSleepTimerPreview"
        '
        'Genesis
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(711, 682)
        Me.Controls.Add(Me.btn_CancelPreview)
        Me.Controls.Add(Me.btn_AcceptPreview)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.gbx_ControllerDescription)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btn_Edit)
        Me.Controls.Add(Me.gbx_Configuration)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Genesis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Genesis 2015"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbx_ControllerDescription.ResumeLayout(False)
        Me.gbx_ControllerDescription.PerformLayout()
        Me.pnl_Description.ResumeLayout(False)
        Me.pnl_Description.PerformLayout()
        Me.gbx_Configuration.ResumeLayout(False)
        Me.gbx_Configuration.PerformLayout()
        Me.pnl_ParmLabels.ResumeLayout(False)
        Me.pnl_ParmLabels.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbxPreview.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        Me.pnlPreview.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
