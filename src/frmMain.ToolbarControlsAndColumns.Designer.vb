Partial Class frmMain

    Friend WithEvents InsertDefaultsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertVeeamToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertTerminalServiceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkUsage As CheckBox
    Friend WithEvents chkProcesses As CheckBox
    Friend WithEvents chkServices As CheckBox
    Friend WithEvents cmdTimerProcesses As ToolStripButton
    Friend WithEvents cmdTimerUsage As ToolStripButton
    Friend WithEvents StatusStrip3 As StatusStrip
    Friend WithEvents ToolStripStatusLabel13 As ToolStripStatusLabel
    Friend WithEvents lblUsageSeconds As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As ToolStripStatusLabel
    Friend WithEvents cmdUpdate As ToolStripButton
    Friend WithEvents cmdOnTop As ToolStripButton
    Friend WithEvents cmdPutInStartup As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents cmdDeleteScheduleTask As ToolStripButton
    Friend WithEvents ToolStripMenuItem12 As ToolStripSeparator
    Friend WithEvents DefaultServerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdResizeHeight As ToolStripButton
    Friend WithEvents ToolStripMenuItem13 As ToolStripSeparator
    Friend WithEvents GainAccessToServiceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FullServiceINFOToolStripMenuItem As ToolStripMenuItem

    Private Enum ListCol_Processes As Integer
        Name = 0
        Running = 1
        Instance = 2
        ID = 3
        Always = 4
    End Enum

    Private Enum ListCol_Services As Integer
        Name = 0
        Running = 1
        Startup = 2
        Path = 3
        LogOnAs = 4
    End Enum
End Class
