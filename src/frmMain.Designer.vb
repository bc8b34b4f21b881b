Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cmdSelectServices = New System.Windows.Forms.ToolStripButton()
        Me.cmdInsertDefault = New System.Windows.Forms.ToolStripSplitButton()
        Me.InsertDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertVeeamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertTerminalServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefaultServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdTimerServices = New System.Windows.Forms.ToolStripButton()
        Me.cmdShowLogOnAs = New System.Windows.Forms.ToolStripButton()
        Me.cmdWindowsServices = New System.Windows.Forms.ToolStripButton()
        Me.cmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblServicesWarningCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblOnTop = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.HideProcessesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowProcessesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstServices = New System.Windows.Forms.ListView()
        Me.Name_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Running_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Startup = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.path_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LogOnAs_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.StartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisableTheServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableTheServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChangeSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExploreTheSourceFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.UninstallTheServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveColumWidthsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetListColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.GainAccessToServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerServices = New System.Windows.Forms.Timer(Me.components)
        Me.TimerScheduledTask = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lstProcesses = New System.Windows.Forms.ListView()
        Me.Process_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Process_Running = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Process_Instance = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Process_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Process_Always = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddProcessByNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddProcessFromRunningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveFromTheListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarkAsShouldAlwaysRunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.KillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblProcessesSeconds = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblWarningCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.cmdSelectProcesses = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.cmdRefreshProcesses = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdInsertDefaultProcesses = New System.Windows.Forms.ToolStripButton()
        Me.cmdTimerProcesses = New System.Windows.Forms.ToolStripButton()
        Me.TimerProcesses = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.StatusStrip3 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsageSeconds = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblCpu = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgCpu = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMemory = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgMemory = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblVirtual = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgVirtual = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblNetworkUpload = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgNetworkUpload = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblNetworkDownload = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgNetworkDownload = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblHddActivity = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgHddActivity = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.cmdStatStop = New System.Windows.Forms.ToolStripButton()
        Me.cmdGo = New System.Windows.Forms.ToolStripButton()
        Me.cmdTimerUsage = New System.Windows.Forms.ToolStripButton()
        Me.TimerUsage = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.cmdShowingServices = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdShowingProcesses = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdShowingUsage = New System.Windows.Forms.ToolStripButton()
        Me.cmdUpdate = New System.Windows.Forms.ToolStripButton()
        Me.cmdOnTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDeleteScheduleTask = New System.Windows.Forms.ToolStripButton()
        Me.cmdPutInStartup = New System.Windows.Forms.ToolStripButton()
        Me.cmdResizeHeight = New System.Windows.Forms.ToolStripButton()
        Me.chkServices = New System.Windows.Forms.CheckBox()
        Me.chkProcesses = New System.Windows.Forms.CheckBox()
        Me.chkUsage = New System.Windows.Forms.CheckBox()
        Me.FullServiceINFOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.StatusStrip3.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.cmdSelectServices, Me.cmdInsertDefault, Me.cmdTimerServices, Me.cmdShowLogOnAs, Me.cmdWindowsServices, Me.cmdRefresh})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(363, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripLabel1.Text = "Services"
        '
        'cmdSelectServices
        '
        Me.cmdSelectServices.Image = CType(resources.GetObject("cmdSelectServices.Image"), System.Drawing.Image)
        Me.cmdSelectServices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSelectServices.Name = "cmdSelectServices"
        Me.cmdSelectServices.Size = New System.Drawing.Size(58, 22)
        Me.cmdSelectServices.Text = "Select"
        Me.cmdSelectServices.ToolTipText = "Select What Services To Monitor"
        '
        'cmdInsertDefault
        '
        Me.cmdInsertDefault.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdInsertDefault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdInsertDefault.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertDefaultsToolStripMenuItem, Me.InsertVeeamToolStripMenuItem, Me.InsertTerminalServiceToolStripMenuItem, Me.ToolStripMenuItem12, Me.DefaultServerToolStripMenuItem})
        Me.cmdInsertDefault.Image = My.Resources.Resources.InsertDefault
        Me.cmdInsertDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdInsertDefault.Name = "cmdInsertDefault"
        Me.cmdInsertDefault.Size = New System.Drawing.Size(32, 22)
        Me.cmdInsertDefault.Text = "Insert Default Services"
        '
        'InsertDefaultsToolStripMenuItem
        '
        Me.InsertDefaultsToolStripMenuItem.Name = "InsertDefaultsToolStripMenuItem"
        Me.InsertDefaultsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.InsertDefaultsToolStripMenuItem.Text = "Insert Defaults"
        '
        'InsertVeeamToolStripMenuItem
        '
        Me.InsertVeeamToolStripMenuItem.Name = "InsertVeeamToolStripMenuItem"
        Me.InsertVeeamToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.InsertVeeamToolStripMenuItem.Text = "Insert Veeam"
        '
        'InsertTerminalServiceToolStripMenuItem
        '
        Me.InsertTerminalServiceToolStripMenuItem.Name = "InsertTerminalServiceToolStripMenuItem"
        Me.InsertTerminalServiceToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.InsertTerminalServiceToolStripMenuItem.Text = "Insert Terminal Service"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(188, 6)
        '
        'DefaultServerToolStripMenuItem
        '
        Me.DefaultServerToolStripMenuItem.Name = "DefaultServerToolStripMenuItem"
        Me.DefaultServerToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.DefaultServerToolStripMenuItem.Text = "Default Server"
        '
        'cmdTimerServices
        '
        Me.cmdTimerServices.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdTimerServices.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTimerServices.Image = My.Resources.Resources.CLOCK02
        Me.cmdTimerServices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTimerServices.Name = "cmdTimerServices"
        Me.cmdTimerServices.Size = New System.Drawing.Size(23, 22)
        Me.cmdTimerServices.Text = "Refresh Delay"
        '
        'cmdShowLogOnAs
        '
        Me.cmdShowLogOnAs.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdShowLogOnAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdShowLogOnAs.Image = My.Resources.Resources.LogOnAs
        Me.cmdShowLogOnAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowLogOnAs.Name = "cmdShowLogOnAs"
        Me.cmdShowLogOnAs.Size = New System.Drawing.Size(23, 22)
        '
        'cmdWindowsServices
        '
        Me.cmdWindowsServices.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdWindowsServices.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdWindowsServices.Image = CType(resources.GetObject("cmdWindowsServices.Image"), System.Drawing.Image)
        Me.cmdWindowsServices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdWindowsServices.Name = "cmdWindowsServices"
        Me.cmdWindowsServices.Size = New System.Drawing.Size(23, 22)
        Me.cmdWindowsServices.Text = "Windows Services"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(66, 22)
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.ToolTipText = "Refresh The Services List"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblStatus, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel10, Me.lblServicesWarningCount, Me.ToolStripStatusLabel12, Me.ToolStripStatusLabel3, Me.lblOnTop, Me.ToolStripStatusLabel4, Me.ToolStripSplitButton1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 245)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(363, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(36, 17)
        Me.ToolStripStatusLabel1.Text = "Read:"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(29, 17)
        Me.lblStatus.Text = "N/A"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel2.Text = "|"
        '
        'ToolStripStatusLabel10
        '
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        Me.ToolStripStatusLabel10.Size = New System.Drawing.Size(91, 17)
        Me.ToolStripStatusLabel10.Text = "Warning Count:"
        '
        'lblServicesWarningCount
        '
        Me.lblServicesWarningCount.Name = "lblServicesWarningCount"
        Me.lblServicesWarningCount.Size = New System.Drawing.Size(13, 17)
        Me.lblServicesWarningCount.Text = "0"
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel12.Text = "|"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(48, 17)
        Me.ToolStripStatusLabel3.Text = "On Top:"
        '
        'lblOnTop
        '
        Me.lblOnTop.Name = "lblOnTop"
        Me.lblOnTop.Size = New System.Drawing.Size(23, 17)
        Me.lblOnTop.Text = "No"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel4.Text = "|"
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideProcessesToolStripMenuItem, Me.ShowProcessesToolStripMenuItem})
        Me.ToolStripSplitButton1.Image = My.Resources.Resources.process
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(32, 20)
        Me.ToolStripSplitButton1.Text = "ToolStripSplitButton1"
        '
        'HideProcessesToolStripMenuItem
        '
        Me.HideProcessesToolStripMenuItem.Name = "HideProcessesToolStripMenuItem"
        Me.HideProcessesToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.HideProcessesToolStripMenuItem.Text = "Hide Process List"
        '
        'ShowProcessesToolStripMenuItem
        '
        Me.ShowProcessesToolStripMenuItem.Name = "ShowProcessesToolStripMenuItem"
        Me.ShowProcessesToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ShowProcessesToolStripMenuItem.Text = "Show Process List"
        '
        'lstServices
        '
        Me.lstServices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Name_c, Me.Running_c, Me.Startup, Me.path_c, Me.LogOnAs_c})
        Me.lstServices.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstServices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstServices.FullRowSelect = True
        Me.lstServices.HideSelection = False
        Me.lstServices.Location = New System.Drawing.Point(0, 25)
        Me.lstServices.Name = "lstServices"
        Me.lstServices.Size = New System.Drawing.Size(363, 220)
        Me.lstServices.TabIndex = 2
        Me.lstServices.UseCompatibleStateImageBehavior = False
        Me.lstServices.View = System.Windows.Forms.View.Details
        '
        'Name_c
        '
        Me.Name_c.Text = "Name"
        Me.Name_c.Width = 126
        '
        'Running_c
        '
        Me.Running_c.Text = "Running"
        '
        'Startup
        '
        Me.Startup.Text = "Startup"
        Me.Startup.Width = 70
        '
        'path_c
        '
        Me.path_c.Text = "Path"
        Me.path_c.Width = 0
        '
        'LogOnAs_c
        '
        Me.LogOnAs_c.Text = "Log On As"
        Me.LogOnAs_c.Width = 79
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.FullServiceINFOToolStripMenuItem, Me.ToolStripMenuItem3, Me.StartToolStripMenuItem, Me.StopToolStripMenuItem, Me.RestartToolStripMenuItem, Me.ToolStripMenuItem1, Me.DisableTheServiceToolStripMenuItem, Me.EnableTheServiceToolStripMenuItem, Me.ToolStripMenuItem4, Me.ChangeSelectionToolStripMenuItem, Me.RemoveSelectedToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExploreTheSourceFolderToolStripMenuItem, Me.ToolStripMenuItem5, Me.UninstallTheServiceToolStripMenuItem, Me.ToolStripMenuItem6, Me.CancelToolStripMenuItem, Me.ToolStripMenuItem8, Me.SaveColumWidthsToolStripMenuItem, Me.mnuResetListColumnWidths, Me.ToolStripMenuItem13, Me.GainAccessToServiceToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(193, 404)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(189, 6)
        '
        'StartToolStripMenuItem
        '
        Me.StartToolStripMenuItem.Name = "StartToolStripMenuItem"
        Me.StartToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.StartToolStripMenuItem.Text = "Start"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'RestartToolStripMenuItem
        '
        Me.RestartToolStripMenuItem.Name = "RestartToolStripMenuItem"
        Me.RestartToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.RestartToolStripMenuItem.Text = "Restart"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(189, 6)
        '
        'DisableTheServiceToolStripMenuItem
        '
        Me.DisableTheServiceToolStripMenuItem.Name = "DisableTheServiceToolStripMenuItem"
        Me.DisableTheServiceToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.DisableTheServiceToolStripMenuItem.Text = "Disable The Service"
        '
        'EnableTheServiceToolStripMenuItem
        '
        Me.EnableTheServiceToolStripMenuItem.Name = "EnableTheServiceToolStripMenuItem"
        Me.EnableTheServiceToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.EnableTheServiceToolStripMenuItem.Text = "Enable The Service"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(189, 6)
        '
        'ChangeSelectionToolStripMenuItem
        '
        Me.ChangeSelectionToolStripMenuItem.Name = "ChangeSelectionToolStripMenuItem"
        Me.ChangeSelectionToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ChangeSelectionToolStripMenuItem.Text = "Change Selection"
        '
        'RemoveSelectedToolStripMenuItem
        '
        Me.RemoveSelectedToolStripMenuItem.Name = "RemoveSelectedToolStripMenuItem"
        Me.RemoveSelectedToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.RemoveSelectedToolStripMenuItem.Text = "Remove Selected"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(189, 6)
        '
        'ExploreTheSourceFolderToolStripMenuItem
        '
        Me.ExploreTheSourceFolderToolStripMenuItem.Name = "ExploreTheSourceFolderToolStripMenuItem"
        Me.ExploreTheSourceFolderToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ExploreTheSourceFolderToolStripMenuItem.Text = "Explore Image Path"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(189, 6)
        '
        'UninstallTheServiceToolStripMenuItem
        '
        Me.UninstallTheServiceToolStripMenuItem.Image = CType(resources.GetObject("UninstallTheServiceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UninstallTheServiceToolStripMenuItem.Name = "UninstallTheServiceToolStripMenuItem"
        Me.UninstallTheServiceToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.UninstallTheServiceToolStripMenuItem.Text = "Uninstall The Service"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(189, 6)
        '
        'CancelToolStripMenuItem
        '
        Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CancelToolStripMenuItem.Text = "Cancel"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(189, 6)
        '
        'SaveColumWidthsToolStripMenuItem
        '
        Me.SaveColumWidthsToolStripMenuItem.Name = "SaveColumWidthsToolStripMenuItem"
        Me.SaveColumWidthsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SaveColumWidthsToolStripMenuItem.Text = "Save Colum Widths"
        '
        'mnuResetListColumnWidths
        '
        Me.mnuResetListColumnWidths.Name = "mnuResetListColumnWidths"
        Me.mnuResetListColumnWidths.Size = New System.Drawing.Size(192, 22)
        Me.mnuResetListColumnWidths.Text = "Reset Column Widths"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(189, 6)
        '
        'GainAccessToServiceToolStripMenuItem
        '
        Me.GainAccessToServiceToolStripMenuItem.Name = "GainAccessToServiceToolStripMenuItem"
        Me.GainAccessToServiceToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.GainAccessToServiceToolStripMenuItem.Text = "Gain Access To Service"
        '
        'TimerServices
        '
        Me.TimerServices.Enabled = True
        Me.TimerServices.Interval = 1000
        '
        'TimerScheduledTask
        '
        Me.TimerScheduledTask.Enabled = True
        Me.TimerScheduledTask.Interval = 1000
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstServices)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstProcesses)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(363, 496)
        Me.SplitContainer1.SplitterDistance = 267
        Me.SplitContainer1.TabIndex = 3
        '
        'lstProcesses
        '
        Me.lstProcesses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Process_Name, Me.Process_Running, Me.Process_Instance, Me.Process_ID, Me.Process_Always})
        Me.lstProcesses.ContextMenuStrip = Me.ContextMenuStrip2
        Me.lstProcesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProcesses.FullRowSelect = True
        Me.lstProcesses.HideSelection = False
        Me.lstProcesses.Location = New System.Drawing.Point(0, 25)
        Me.lstProcesses.Name = "lstProcesses"
        Me.lstProcesses.Size = New System.Drawing.Size(363, 178)
        Me.lstProcesses.TabIndex = 3
        Me.lstProcesses.UseCompatibleStateImageBehavior = False
        Me.lstProcesses.View = System.Windows.Forms.View.Details
        '
        'Process_Name
        '
        Me.Process_Name.Text = "Name"
        Me.Process_Name.Width = 187
        '
        'Process_Running
        '
        Me.Process_Running.Text = "Running"
        '
        'Process_Instance
        '
        Me.Process_Instance.Text = "Instances"
        Me.Process_Instance.Width = 70
        '
        'Process_ID
        '
        Me.Process_ID.Text = "PIDs"
        Me.Process_ID.Width = 0
        '
        'Process_Always
        '
        Me.Process_Always.Text = "Always"
        Me.Process_Always.Width = 0
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddProcessByNameToolStripMenuItem, Me.AddProcessFromRunningToolStripMenuItem, Me.ToolStripMenuItem11, Me.RemoveFromTheListToolStripMenuItem, Me.ToolStripMenuItem9, Me.MarkAsShouldAlwaysRunToolStripMenuItem, Me.MarkAsToolStripMenuItem, Me.ToolStripMenuItem10, Me.KillToolStripMenuItem, Me.ToolStripMenuItem7, Me.CancelToolStripMenuItem1})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(225, 182)
        '
        'AddProcessByNameToolStripMenuItem
        '
        Me.AddProcessByNameToolStripMenuItem.Name = "AddProcessByNameToolStripMenuItem"
        Me.AddProcessByNameToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AddProcessByNameToolStripMenuItem.Text = "Add Process By Name"
        '
        'AddProcessFromRunningToolStripMenuItem
        '
        Me.AddProcessFromRunningToolStripMenuItem.Name = "AddProcessFromRunningToolStripMenuItem"
        Me.AddProcessFromRunningToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AddProcessFromRunningToolStripMenuItem.Text = "Add Process From Running"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(221, 6)
        '
        'RemoveFromTheListToolStripMenuItem
        '
        Me.RemoveFromTheListToolStripMenuItem.Name = "RemoveFromTheListToolStripMenuItem"
        Me.RemoveFromTheListToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RemoveFromTheListToolStripMenuItem.Text = "Remove From the List"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(221, 6)
        '
        'MarkAsShouldAlwaysRunToolStripMenuItem
        '
        Me.MarkAsShouldAlwaysRunToolStripMenuItem.Name = "MarkAsShouldAlwaysRunToolStripMenuItem"
        Me.MarkAsShouldAlwaysRunToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.MarkAsShouldAlwaysRunToolStripMenuItem.Text = "Mark As Should Always Run"
        '
        'MarkAsToolStripMenuItem
        '
        Me.MarkAsToolStripMenuItem.Name = "MarkAsToolStripMenuItem"
        Me.MarkAsToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.MarkAsToolStripMenuItem.Text = "Mark As Not Always Needed"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(221, 6)
        '
        'KillToolStripMenuItem
        '
        Me.KillToolStripMenuItem.Name = "KillToolStripMenuItem"
        Me.KillToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.KillToolStripMenuItem.Text = "Kill"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(221, 6)
        '
        'CancelToolStripMenuItem1
        '
        Me.CancelToolStripMenuItem1.Name = "CancelToolStripMenuItem1"
        Me.CancelToolStripMenuItem1.Size = New System.Drawing.Size(224, 22)
        Me.CancelToolStripMenuItem1.Text = "Cancel"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel5, Me.lblProcessesSeconds, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel8, Me.lblWarningCount})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 203)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(363, 22)
        Me.StatusStrip2.TabIndex = 4
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(62, 17)
        Me.ToolStripStatusLabel5.Text = "Refresh In:"
        '
        'lblProcessesSeconds
        '
        Me.lblProcessesSeconds.Name = "lblProcessesSeconds"
        Me.lblProcessesSeconds.Size = New System.Drawing.Size(13, 17)
        Me.lblProcessesSeconds.Text = "0"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel6.Text = "|"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(91, 17)
        Me.ToolStripStatusLabel8.Text = "Warning Count:"
        '
        'lblWarningCount
        '
        Me.lblWarningCount.Name = "lblWarningCount"
        Me.lblWarningCount.Size = New System.Drawing.Size(13, 17)
        Me.lblWarningCount.Text = "0"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.cmdSelectProcesses, Me.ToolStripButton1, Me.cmdRefreshProcesses, Me.ToolStripSeparator2, Me.cmdInsertDefaultProcesses, Me.cmdTimerProcesses})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(363, 25)
        Me.ToolStrip2.TabIndex = 1
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(58, 22)
        Me.ToolStripLabel2.Text = "Processes"
        '
        'cmdSelectProcesses
        '
        Me.cmdSelectProcesses.Image = CType(resources.GetObject("cmdSelectProcesses.Image"), System.Drawing.Image)
        Me.cmdSelectProcesses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSelectProcesses.Name = "cmdSelectProcesses"
        Me.cmdSelectProcesses.Size = New System.Drawing.Size(83, 22)
        Me.cmdSelectProcesses.Text = "+ Running"
        Me.cmdSelectProcesses.ToolTipText = "Select What Process To Monitor"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(70, 22)
        Me.ToolStripButton1.Text = "+ Name"
        Me.ToolStripButton1.ToolTipText = "Select What Process To Monitor"
        '
        'cmdRefreshProcesses
        '
        Me.cmdRefreshProcesses.Image = CType(resources.GetObject("cmdRefreshProcesses.Image"), System.Drawing.Image)
        Me.cmdRefreshProcesses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRefreshProcesses.Name = "cmdRefreshProcesses"
        Me.cmdRefreshProcesses.Size = New System.Drawing.Size(66, 22)
        Me.cmdRefreshProcesses.Text = "Refresh"
        Me.cmdRefreshProcesses.ToolTipText = "Refresh The Processes List"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'cmdInsertDefaultProcesses
        '
        Me.cmdInsertDefaultProcesses.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdInsertDefaultProcesses.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdInsertDefaultProcesses.Image = My.Resources.Resources.InsertDefault
        Me.cmdInsertDefaultProcesses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdInsertDefaultProcesses.Name = "cmdInsertDefaultProcesses"
        Me.cmdInsertDefaultProcesses.Size = New System.Drawing.Size(23, 22)
        Me.cmdInsertDefaultProcesses.Text = "Insert Default"
        Me.cmdInsertDefaultProcesses.ToolTipText = "Insert Default Processes"
        '
        'cmdTimerProcesses
        '
        Me.cmdTimerProcesses.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdTimerProcesses.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTimerProcesses.Image = My.Resources.Resources.CLOCK02
        Me.cmdTimerProcesses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTimerProcesses.Name = "cmdTimerProcesses"
        Me.cmdTimerProcesses.Size = New System.Drawing.Size(23, 22)
        Me.cmdTimerProcesses.Text = "Refresh Delay"
        '
        'TimerProcesses
        '
        Me.TimerProcesses.Enabled = True
        Me.TimerProcesses.Interval = 1000
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.StatusStrip3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.StatusStrip)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ToolStrip3)
        Me.SplitContainer2.Size = New System.Drawing.Size(538, 496)
        Me.SplitContainer2.SplitterDistance = 363
        Me.SplitContainer2.TabIndex = 4
        '
        'StatusStrip3
        '
        Me.StatusStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel13, Me.lblUsageSeconds, Me.ToolStripStatusLabel15})
        Me.StatusStrip3.Location = New System.Drawing.Point(0, 474)
        Me.StatusStrip3.Name = "StatusStrip3"
        Me.StatusStrip3.Size = New System.Drawing.Size(171, 22)
        Me.StatusStrip3.TabIndex = 5
        Me.StatusStrip3.Text = "StatusStrip3"
        '
        'ToolStripStatusLabel13
        '
        Me.ToolStripStatusLabel13.Name = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.Size = New System.Drawing.Size(62, 17)
        Me.ToolStripStatusLabel13.Text = "Refresh In:"
        '
        'lblUsageSeconds
        '
        Me.lblUsageSeconds.Name = "lblUsageSeconds"
        Me.lblUsageSeconds.Size = New System.Drawing.Size(13, 17)
        Me.lblUsageSeconds.Text = "0"
        '
        'ToolStripStatusLabel15
        '
        Me.ToolStripStatusLabel15.Name = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel15.Text = "|"
        '
        'StatusStrip
        '
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCpu, Me.ProgCpu, Me.ToolStripStatusLabel7, Me.lblMemory, Me.ProgMemory, Me.lblVirtual, Me.ProgVirtual, Me.ToolStripStatusLabel9, Me.lblNetworkUpload, Me.ProgNetworkUpload, Me.lblNetworkDownload, Me.ProgNetworkDownload, Me.ToolStripStatusLabel11, Me.lblHddActivity, Me.ProgHddActivity})
        Me.StatusStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.StatusStrip.Location = New System.Drawing.Point(0, 25)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(171, 471)
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblCpu
        '
        Me.lblCpu.Name = "lblCpu"
        Me.lblCpu.Size = New System.Drawing.Size(168, 15)
        Me.lblCpu.Text = "Cpu Usage: 00"
        '
        'ProgCpu
        '
        Me.ProgCpu.Name = "ProgCpu"
        Me.ProgCpu.Size = New System.Drawing.Size(166, 15)
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(168, 15)
        Me.ToolStripStatusLabel7.Text = " "
        '
        'lblMemory
        '
        Me.lblMemory.Name = "lblMemory"
        Me.lblMemory.Size = New System.Drawing.Size(168, 15)
        Me.lblMemory.Text = "Memory: 4.5 / 8.0"
        '
        'ProgMemory
        '
        Me.ProgMemory.Name = "ProgMemory"
        Me.ProgMemory.Size = New System.Drawing.Size(166, 15)
        '
        'lblVirtual
        '
        Me.lblVirtual.Name = "lblVirtual"
        Me.lblVirtual.Size = New System.Drawing.Size(168, 15)
        Me.lblVirtual.Text = "Virtual Memory: 2.5 / 6.0"
        '
        'ProgVirtual
        '
        Me.ProgVirtual.Name = "ProgVirtual"
        Me.ProgVirtual.Size = New System.Drawing.Size(166, 15)
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(168, 15)
        Me.ToolStripStatusLabel9.Text = " "
        '
        'lblNetworkUpload
        '
        Me.lblNetworkUpload.Name = "lblNetworkUpload"
        Me.lblNetworkUpload.Size = New System.Drawing.Size(168, 15)
        Me.lblNetworkUpload.Text = "Network Upload: 46.0"
        '
        'ProgNetworkUpload
        '
        Me.ProgNetworkUpload.Name = "ProgNetworkUpload"
        Me.ProgNetworkUpload.Size = New System.Drawing.Size(166, 15)
        '
        'lblNetworkDownload
        '
        Me.lblNetworkDownload.Name = "lblNetworkDownload"
        Me.lblNetworkDownload.Size = New System.Drawing.Size(168, 15)
        Me.lblNetworkDownload.Text = "Network Download: 46.0"
        '
        'ProgNetworkDownload
        '
        Me.ProgNetworkDownload.Name = "ProgNetworkDownload"
        Me.ProgNetworkDownload.Size = New System.Drawing.Size(166, 15)
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(168, 15)
        Me.ToolStripStatusLabel11.Text = " "
        '
        'lblHddActivity
        '
        Me.lblHddActivity.Name = "lblHddActivity"
        Me.lblHddActivity.Size = New System.Drawing.Size(168, 15)
        Me.lblHddActivity.Text = "Hard Drive Activity"
        '
        'ProgHddActivity
        '
        Me.ProgHddActivity.Name = "ProgHddActivity"
        Me.ProgHddActivity.Size = New System.Drawing.Size(166, 15)
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.cmdStatStop, Me.cmdGo, Me.cmdTimerUsage})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(171, 25)
        Me.ToolStrip3.TabIndex = 0
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripLabel3.Text = "Usage"
        '
        'cmdStatStop
        '
        Me.cmdStatStop.BackColor = System.Drawing.Color.LightGreen
        Me.cmdStatStop.Image = My.Resources.Resources._Stop
        Me.cmdStatStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdStatStop.Name = "cmdStatStop"
        Me.cmdStatStop.Size = New System.Drawing.Size(51, 22)
        Me.cmdStatStop.Text = "Stop"
        Me.cmdStatStop.ToolTipText = "Stop"
        Me.cmdStatStop.Visible = False
        '
        'cmdGo
        '
        Me.cmdGo.Image = My.Resources.Resources.Execute
        Me.cmdGo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(42, 22)
        Me.cmdGo.Text = "Go"
        Me.cmdGo.ToolTipText = "Go"
        '
        'cmdTimerUsage
        '
        Me.cmdTimerUsage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdTimerUsage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTimerUsage.Image = My.Resources.Resources.CLOCK02
        Me.cmdTimerUsage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTimerUsage.Name = "cmdTimerUsage"
        Me.cmdTimerUsage.Size = New System.Drawing.Size(23, 22)
        Me.cmdTimerUsage.Text = "Refresh Delay"
        '
        'TimerUsage
        '
        Me.TimerUsage.Interval = 1000
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdShowingServices, Me.ToolStripSeparator3, Me.cmdShowingProcesses, Me.ToolStripSeparator4, Me.cmdShowingUsage, Me.cmdUpdate, Me.cmdOnTop, Me.ToolStripSeparator1, Me.cmdDeleteScheduleTask, Me.cmdPutInStartup, Me.cmdResizeHeight})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(538, 25)
        Me.ToolStrip4.TabIndex = 5
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'cmdShowingServices
        '
        Me.cmdShowingServices.BackColor = System.Drawing.Color.LightGreen
        Me.cmdShowingServices.Image = My.Resources.Resources.process
        Me.cmdShowingServices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowingServices.Name = "cmdShowingServices"
        Me.cmdShowingServices.Size = New System.Drawing.Size(118, 22)
        Me.cmdShowingServices.Text = "Showing Services"
        Me.cmdShowingServices.ToolTipText = "Select What Process To Monitor"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'cmdShowingProcesses
        '
        Me.cmdShowingProcesses.BackColor = System.Drawing.Color.LightGreen
        Me.cmdShowingProcesses.Image = My.Resources.Resources.ProcMan
        Me.cmdShowingProcesses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowingProcesses.Name = "cmdShowingProcesses"
        Me.cmdShowingProcesses.Size = New System.Drawing.Size(127, 22)
        Me.cmdShowingProcesses.Text = "Showing Processes"
        Me.cmdShowingProcesses.ToolTipText = "Showing Processes"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'cmdShowingUsage
        '
        Me.cmdShowingUsage.BackColor = System.Drawing.Color.LightGreen
        Me.cmdShowingUsage.Image = My.Resources.Resources.SpeedTest
        Me.cmdShowingUsage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowingUsage.Name = "cmdShowingUsage"
        Me.cmdShowingUsage.Size = New System.Drawing.Size(108, 22)
        Me.cmdShowingUsage.Text = "Showing Usage"
        Me.cmdShowingUsage.ToolTipText = "Showing Usage"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdUpdate.Image = My.Resources.Resources.Download2
        Me.cmdUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(23, 22)
        Me.cmdUpdate.Text = "Update Application"
        '
        'cmdOnTop
        '
        Me.cmdOnTop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdOnTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdOnTop.Image = CType(resources.GetObject("cmdOnTop.Image"), System.Drawing.Image)
        Me.cmdOnTop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOnTop.Name = "cmdOnTop"
        Me.cmdOnTop.Size = New System.Drawing.Size(23, 22)
        Me.cmdOnTop.Text = "On Top"
        Me.cmdOnTop.ToolTipText = "Keep On Top"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdDeleteScheduleTask
        '
        Me.cmdDeleteScheduleTask.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdDeleteScheduleTask.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteScheduleTask.Image = CType(resources.GetObject("cmdDeleteScheduleTask.Image"), System.Drawing.Image)
        Me.cmdDeleteScheduleTask.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteScheduleTask.Name = "cmdDeleteScheduleTask"
        Me.cmdDeleteScheduleTask.Size = New System.Drawing.Size(23, 22)
        Me.cmdDeleteScheduleTask.Text = "Remove Start Automatically"
        '
        'cmdPutInStartup
        '
        Me.cmdPutInStartup.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdPutInStartup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPutInStartup.Image = CType(resources.GetObject("cmdPutInStartup.Image"), System.Drawing.Image)
        Me.cmdPutInStartup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPutInStartup.Name = "cmdPutInStartup"
        Me.cmdPutInStartup.Size = New System.Drawing.Size(23, 22)
        Me.cmdPutInStartup.Text = "Start Automatically"
        '
        'cmdResizeHeight
        '
        Me.cmdResizeHeight.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdResizeHeight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdResizeHeight.Image = My.Resources.Resources.ResizeHeight
        Me.cmdResizeHeight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdResizeHeight.Name = "cmdResizeHeight"
        Me.cmdResizeHeight.Size = New System.Drawing.Size(23, 22)
        Me.cmdResizeHeight.Text = "On Top"
        Me.cmdResizeHeight.ToolTipText = "Keep On Top"
        '
        'chkServices
        '
        Me.chkServices.AutoSize = True
        Me.chkServices.Checked = True
        Me.chkServices.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkServices.Location = New System.Drawing.Point(26, 101)
        Me.chkServices.Name = "chkServices"
        Me.chkServices.Size = New System.Drawing.Size(67, 17)
        Me.chkServices.TabIndex = 3
        Me.chkServices.Text = "Services"
        Me.chkServices.UseVisualStyleBackColor = True
        Me.chkServices.Visible = False
        '
        'chkProcesses
        '
        Me.chkProcesses.AutoSize = True
        Me.chkProcesses.Checked = True
        Me.chkProcesses.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProcesses.Location = New System.Drawing.Point(26, 125)
        Me.chkProcesses.Name = "chkProcesses"
        Me.chkProcesses.Size = New System.Drawing.Size(75, 17)
        Me.chkProcesses.TabIndex = 4
        Me.chkProcesses.Text = "Processes"
        Me.chkProcesses.UseVisualStyleBackColor = True
        Me.chkProcesses.Visible = False
        '
        'chkUsage
        '
        Me.chkUsage.AutoSize = True
        Me.chkUsage.Checked = True
        Me.chkUsage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUsage.Location = New System.Drawing.Point(26, 149)
        Me.chkUsage.Name = "chkUsage"
        Me.chkUsage.Size = New System.Drawing.Size(57, 17)
        Me.chkUsage.TabIndex = 5
        Me.chkUsage.Text = "Usage"
        Me.chkUsage.UseVisualStyleBackColor = True
        Me.chkUsage.Visible = False
        '
        'FullServiceINFOToolStripMenuItem
        '
        Me.FullServiceINFOToolStripMenuItem.Name = "FullServiceINFOToolStripMenuItem"
        Me.FullServiceINFOToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.FullServiceINFOToolStripMenuItem.Text = "Full Service INFO"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 521)
        Me.Controls.Add(Me.chkUsage)
        Me.Controls.Add(Me.chkServices)
        Me.Controls.Add(Me.chkProcesses)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.ToolStrip4)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Services"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.StatusStrip3.ResumeLayout(False)
        Me.StatusStrip3.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
