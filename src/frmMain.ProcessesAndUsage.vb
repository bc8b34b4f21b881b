' Manages the main form's process watch list, saves and restores list column widths, and drives
' the live usage panel. Edits to lstProcesses are written back with SaveProcessList, or to the
' processes XML file when the defaults are inserted. Column widths go to the per-user registry
' through SaveSetting and GetSetting, keyed by list name and column header text. The usage panel
' starts when cmdGo builds the performance counters and enables TimerUsage. Each usage tick
' samples those counters, physical memory and the fixed drives, and updates labels and bars,
' including the drive bars that SetDriveBar adds to the status strip beforehand.
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports Microsoft.Win32.TaskScheduler

Partial Public Class frmMain

#Region "Processes"

    ''' <summary>
    ''' After confirmation, replaces the whole process list with a fixed default set, writes it to
    ''' gsXmlFileProcesses under the table name "Table1", then calls LoadProcessList. Declining the
    ''' prompt leaves the list and file untouched, and no duplicate check is made because the list
    ''' has just been cleared.
    ''' </summary>
    Private Sub cmdInsertDefaultProcesses_Click(sender As Object, e As EventArgs) Handles cmdInsertDefaultProcesses.Click

        Try

            If ConfirmDeletion("This will clear the list to insert the default Processes." & vbNewLine & "Are you sure?") Then

                lstProcesses.Items.Clear()

                AddProcessToListByName("Acomba", False)
                AddProcessToListByName("AnyDesk", True)
                AddProcessToListByName("ClearAc", False)
                AddProcessToListByName("CopyThis", False)
                AddProcessToListByName("PcToSugar", True)
                AddProcessToListByName("Snapshot", False)
                AddProcessToListByName("SnapshotLoader", True)
                AddProcessToListByName("TsManager", False)
                AddProcessToListByName("ServiceCheck", False)

                ListViewToXML(lstProcesses, gsXmlFileProcesses, "Table1")

                LoadProcessList()

            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdInsertDefaultProcesses_Click", ex.Message, Erl)
        End Try

    End Sub

#End Region

#Region "Column Width"

    ''' <summary>
    ''' Stores one registry value per column, holding its current width as a string, under the
    ''' application's "Settings" section.
    ''' </summary>
    Private Sub SaveColumnWidth(ByRef MyListView As ListView)

        Try

            ' mbOkToSetWidth only becomes True when the form is first activated, so any call
            ' before that stores nothing.
            If mbOkToSetWidth = False Then Exit Sub

            Dim i As Integer

            For i = 0 To MyListView.Columns.Count - 1
                ' The key joins the list name and the header text, so a "Name" column of
                ' lstServices is stored as "lstServices_Col_Name". Two columns with the same
                ' header text share one key, and the later one wins.
                SaveSetting(My.Application.Info.AssemblyName, "Settings", MyListView.Name & "_Col_" & MyListView.Columns(i).Text, CStr(MyListView.Columns(i).Width))
            Next

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveColumnWidth", ex.Message, Erl)
        End Try

    End Sub

    ''' <summary>
    ''' Restores widths saved by SaveColumnWidth, looking each column up by the same
    ''' list-name-plus-header key.
    ''' </summary>
    Private Sub LoadColumnWidth(ByRef MyListView As ListView)

        Try

            Dim i As Integer
            Dim iTmp As Integer

            For i = 0 To MyListView.Columns.Count - 1
                ' -11 serves as a marker for "never saved", so a column without a stored value
                ' keeps its designer width. A stored value that is not a number fails the Integer
                ' conversion, and the Catch then ends the loop for the remaining columns.
                iTmp = GetSetting(My.Application.Info.AssemblyName, "Settings", MyListView.Name & "_Col_" & MyListView.Columns(i).Text, CStr(-11))
                If iTmp = -11 Then Continue For
                MyListView.Columns(i).Width = GetSetting(My.Application.Info.AssemblyName, "Settings", MyListView.Name & "_Col_" & MyListView.Columns(i).Text, CStr(0))
            Next

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadColumnWidth", ex.Message, Erl)
        End Try

    End Sub

    Private Sub lstServices_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles lstServices.ColumnWidthChanged
    End Sub

    Private Sub frmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        mbOkToSetWidth = True
    End Sub

    Private Sub SaveColumWidthsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveColumWidthsToolStripMenuItem.Click
        SaveColumnWidth(lstServices)
    End Sub

    ''' <summary>
    ''' SaveSetting keeps values under HKCU\SOFTWARE\VB and VBA Program
    ''' Settings\&lt;app&gt;\&lt;section&gt;, so deleting the Settings subkey of the ServiceCheck
    ''' key removes every saved width for that app name. A missing key makes OpenSubKey return
    ''' Nothing, and the resulting exception is logged by the Catch.
    ''' </summary>
    Private Sub mnuResetListColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuResetListColumnWidths.Click
        Try

            If ConfirmDeletion("Are you sure you want To delete?") Then

                ' The use of True will let us overwrite it.
                Dim OpenKey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\VB and VBA Program Settings\ServiceCheck", True)

                ' Delete the key.
                OpenKey.DeleteSubKey("Settings")
                OpenKey.Close()

            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "mnuResetListColumnWidths_Click", ex.Message, Erl)
        End Try

    End Sub
    Private Sub lstServices_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstServices.SelectedIndexChanged
    End Sub

    Private Sub lstServices_DoubleClick(sender As Object, e As EventArgs) Handles lstServices.DoubleClick

        If lstServices.SelectedItems.Count > 0 Then
            ' The Startup column reads "Not Found" when the service is missing, and in that case no status
            ' window is opened.
            If lstServices.SelectedItems(0).SubItems(ListCol_Services.Startup).Text = "Not Found" Then
                MsgBox("Service Is Not Fount")
                Exit Sub
            End If
            StartOrStopMyService(frmServiceStatus.ServiceFunction_en.Nothing_e)
        End If

    End Sub

#End Region

    Private Sub frmMain_FontChanged(sender As Object, e As EventArgs) Handles Me.FontChanged

    End Sub

    ''' <summary>
    ''' Toggles mbShowLogOnAs, shows the button green while it is on, and then rebuilds the services
    ''' list.
    ''' </summary>
    Private Sub cmdShowLogOnAs_Click(sender As Object, e As EventArgs) Handles cmdShowLogOnAs.Click

        Try

            mbShowLogOnAs = Not mbShowLogOnAs
            cmdShowLogOnAs.BackColor = IIf(mbShowLogOnAs, Color.LightGreen, SystemColors.Control)

            Call RefreshTheServicesList()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdShowLogOnAs_Click", ex.Message, Erl)
        End Try

    End Sub

    ''' <summary>
    ''' The comparison ignores case through ToUpper, so "notepad" matches "NOTEPAD". The function
    ''' shows its own message on a match and stops at the first one. If an exception occurs, it
    ''' returns False.
    ''' </summary>
    Function ProcessAlreadyInTheList(ByVal sName As String) As Boolean

        Dim bRET As Boolean = False

        Try

            Dim objListViewItem As ListViewItem
            For Each objListViewItem In lstProcesses.Items
                If objListViewItem.Text.ToUpper = sName.ToUpper Then
                    bRET = True
                    MsgBox("Process " & sName & " is already in the list.")
                    Exit For
                End If
            Next

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ProcessAlreadyInTheList", ex.Message, Erl)
        End Try

        Return bRET

    End Function

    Private Sub AddProcessByName()

        Try

            Dim sName As String = InputBox("No .exe at the end", "Process name")

            ' InputBox returns an empty string on Cancel as well as on empty input, so both simply
            ' exit without adding anything.
            If sName = "" Then Exit Sub
            If ProcessAlreadyInTheList(sName) Then Exit Sub

            AddProcessToListByName(sName, True)

            SaveProcessList()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddProcessByName", ex.Message, Erl)
        End Try

    End Sub

    Private Sub RemoveFromTheListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveFromTheListToolStripMenuItem.Click
        Try

            If lstProcesses.SelectedItems.Count > 0 Then

                If ConfirmDeletion("Are you sure you want To delete?") Then
                    Dim objListViewItem As ListViewItem
                    For Each objListViewItem In lstProcesses.SelectedItems
                        objListViewItem.Remove()
                    Next
                    ' The list is saved once, after all the selected rows have been removed.
                    SaveProcessList()
                End If
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RemoveFromTheListToolStripMenuItem_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub ToolStrip2_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip2.ItemClicked
    End Sub

    Private Sub MarkAsShouldAlwaysRun(bYes As Boolean)

        Try

            If lstProcesses.SelectedItems.Count > 0 Then

                ' The Always column holds "Yes" or "No". Only the first selected row is changed, even when
                ' several are selected.
                lstProcesses.SelectedItems(0).SubItems(ListCol_Processes.Always).Text = IIf(bYes, "Yes", "No")
                SaveProcessList()

            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MarkAsShouldAlwaysRun", ex.Message, Erl)
        End Try

    End Sub

    ''' <summary>
    ''' Passing False sets the Always column of the first selected row to "No".
    ''' </summary>
    Private Sub MarkAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarkAsToolStripMenuItem.Click
        MarkAsShouldAlwaysRun(False)
    End Sub

    Private Sub MarkAsShouldAlwaysRunToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarkAsShouldAlwaysRunToolStripMenuItem.Click
        MarkAsShouldAlwaysRun(True)
    End Sub

    Private Sub AddProcessByNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddProcessByNameToolStripMenuItem.Click
        AddProcessByName()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        AddProcessByName()
    End Sub

    Private Sub cmdSelectProcesses_Click(sender As Object, e As EventArgs) Handles cmdSelectProcesses.Click
        AddProcessFromList()
    End Sub

    Private Sub AddProcessFromRunningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddProcessFromRunningToolStripMenuItem.Click
        AddProcessFromList()
    End Sub

    Private Sub ToolStripLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripLabel2.Click
        ' Shows the folder the running application was loaded from.
        MsgBox(My.Application.Info.DirectoryPath)
    End Sub

    Private Sub AddProcessByNameToolStripMenuItem_DoubleClick(sender As Object, e As EventArgs) Handles AddProcessByNameToolStripMenuItem.DoubleClick
    End Sub

    Private Sub lstProcesses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProcesses.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Opens the kill form for the Name column of the first selected row, passing this form as the
    ''' second argument.
    ''' </summary>
    Private Sub lstProcesses_DoubleClick(sender As Object, e As EventArgs) Handles lstProcesses.DoubleClick
        If lstProcesses.SelectedItems.Count > 0 Then
            frmKillProcesses.LoadTheForm(lstProcesses.SelectedItems(0).SubItems(ListCol_Processes.Name).Text, Me)
        End If
    End Sub

    ''' <summary>
    ''' Counts miProcessesSeconds down by one on each tick and shows the remaining value. For
    ''' example, with miProcessesRefresh at 10 the label shows 9 down to 0, then the list refreshes
    ''' and the count restarts at 10.
    ''' </summary>
    Private Sub TimerRefreshProcesses_Tick(sender As Object, e As EventArgs) Handles TimerProcesses.Tick

        Try

            miProcessesSeconds -= 1

            lblProcessesSeconds.Text = CStr(miProcessesSeconds)

            ' The timer is off while RefreshProcessesList runs. Finally turns it back on even when
            ' the refresh throws, so the countdown never stops because of a failed refresh.
            If miProcessesSeconds <= 0 Then
                TimerProcesses.Enabled = False
                RefreshProcessesList()
                miProcessesSeconds = miProcessesRefresh
                TimerProcesses.Enabled = True
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "TimerRefreshProcesses_Tick", ex.Message, Erl)
        Finally
            TimerProcesses.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Only a positive entry is accepted. It is saved with WriteIni, and the countdown restarts at
    ''' the new value straight away rather than after the current cycle.
    ''' </summary>
    Private Sub cmdTimerProcesses_Click(sender As Object, e As EventArgs) Handles cmdTimerProcesses.Click

        Try

            Dim iSeconds As Integer = MakeZeroIfNull(InputBox("Number of Seconds Between Refresh", "", CStr(miProcessesRefresh)), "")

            If iSeconds > 0 Then
                WriteIni("Settings", "miProcessesRefresh", CStr(iSeconds))
                miProcessesRefresh = iSeconds
                miProcessesSeconds = miProcessesRefresh
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdTimerProcesses_Click", ex.Message, Erl)
        End Try

    End Sub

#Region "Usage"

    ''' <summary>
    ''' Copies every item of SourceList into TargetList as a clone, so later edits to either list do
    ''' not affect the other. Layout is suspended around the rebuild, and the rows that were
    ''' selected are restored afterwards.
    ''' </summary>
    Private Sub CloneListToList(ByRef SourceList As ListView, ByRef TargetList As ListView)

        Try

            ' Remember the items (ProcessesInList) that were selected in the
            ' list before the list is refreshed
            Dim objRememberSelectListItem As New RememberSelectListItem(TargetList)

            TargetList.SuspendLayout()
            TargetList.Items.Clear()

            Dim objListItemSource As ListViewItem
            For Each objListItemSource In SourceList.Items
                TargetList.Items.Add(objListItemSource.Clone)
            Next

            TargetList.ResumeLayout()

            ' Re-select the ProcessesInList that were selected before we refreshed the tree.
            objRememberSelectListItem.ReSetSelectedRows()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CloneListToList", ex.Message, Erl)
        End Try

    End Sub

    ''' <summary>
    ''' These are declared As Object, so the NextValue calls in TimerUsage_Tick are late-bound. They
    ''' hold PerformanceCounter instances only after SetupCounters has run.
    ''' </summary>
    Private WithEvents PerformanceCPU As Object
    Private WithEvents pcNetworkDownload As Object
    Private WithEvents pcNetworkUpload As Object
    Private WithEvents pcPageFile As Object
    Private WithEvents pcHddActivity As Object

    ''' <summary>
    ''' Caches the page file size in mlPageFileSize for the usage label, and adds one status-strip
    ''' label and bar per fixed drive.
    ''' </summary>
    Private Sub InitializeUsage()
        Try

            mlPageFileSize = GetPageFileSize()
            SetDriveBar()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "InitializeUsage", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the process timer: a countdown in miUsageSeconds, with a full sample taken when
    ''' it reaches zero. The numeric labels on the statements let Erl report where a failure
    ''' happened. An exception raised after the timer is switched off leaves it off, because only
    ''' the normal path turns it back on.
    ''' </summary>
    Private Sub TimerUsage_Tick(sender As Object, e As EventArgs) Handles TimerUsage.Tick

        Dim lngSize As Long = 0
        Dim lngFreeSpace As Long = 0
        Dim lngUsedSpace As Long = 0
        Dim CpuUsage As Single
        Dim NetworkReceivedAPerSecond As Single
        Dim NetworkSentAPerSecond As Single
        Dim HddActivityAPerSecond As Single
        Dim tmpvirtualMemory As Long
        Dim tmpNetworkReceivedAPerSecond As Single
        Dim tmpNetworkSentAPerSecond As Single
        Dim dMemoryTotalGB As Double
        Dim dMemoryAvailableGB As Double

        Try

            miUsageSeconds -= 1

            lblUsageSeconds.Text = CStr(miUsageSeconds)

            ' Memory is shown in GB of 1073741824 bytes. For example, 17179869184 total and
            ' 6442450944 available bytes give "Memory: 10 / 16". The network and disk bars raise
            ' their Maximum to the highest value seen so far, so they scale to the peak instead of
            ' a fixed limit.
            If miUsageSeconds <= 0 Then
                TimerUsage.Enabled = False

10:             CpuUsage = Math.Round(PerformanceCPU.NextValue, 2)
20:             NetworkReceivedAPerSecond = pcNetworkDownload.NextValue
30:             NetworkSentAPerSecond = pcNetworkUpload.NextValue
                ' Rate counters such as these report a value computed between two samples, so the
                ' first reading after SetupCounters can be 0.
                HddActivityAPerSecond = pcHddActivity.NextValue
                ' Paging File % Usage is a percentage from 0 to 100, which is why
                ' ProgVirtual.Maximum is 100. The label treats mlPageFileSize as bytes: 25 and
                ' 8589934592 bytes (8192 MB) show "2048 / 8192".
                tmpvirtualMemory = pcPageFile.NextValue
40:             tmpNetworkReceivedAPerSecond = pcNetworkUpload.NextValue
50:             tmpNetworkSentAPerSecond = pcNetworkDownload.NextValue

60:
70:             lblCpu.Text = "Cpu Usage: " & CStr(CpuUsage)
80:             ProgCpu.Value = CpuUsage
90:             dMemoryTotalGB = Math.Round(My.Computer.Info.TotalPhysicalMemory / 1073741824, 2) ' Budget on additional zero behind the decimal point.
100:            dMemoryAvailableGB = Math.Round(My.Computer.Info.AvailablePhysicalMemory / 1073741824, 1) ' Budget on additional zero behind the decimal point.

110:            lblMemory.Text = "Memory: " & CStr(dMemoryTotalGB - dMemoryAvailableGB) & " / " & CStr(dMemoryTotalGB)
120:            ProgMemory.Maximum = dMemoryTotalGB
130:            ProgMemory.Value = dMemoryTotalGB - dMemoryAvailableGB

160:            lblVirtual.Text = "Page File: " & CStr(Math.Round((tmpvirtualMemory / 100 * Math.Round(mlPageFileSize / (1024 * 1024), 2)), 2)) & " / " & CStr(Math.Round(mlPageFileSize / (1024 * 1024), 2))
170:            ProgVirtual.Maximum = 100
180:            ProgVirtual.Value = tmpvirtualMemory

190:            lblNetworkDownload.Text = "Network Download: " & CStr(Math.Round(NetworkReceivedAPerSecond, 1))

200:            If NetworkReceivedAPerSecond > ProgNetworkDownload.Maximum Then
210:                ProgNetworkDownload.Maximum = NetworkReceivedAPerSecond
220:            End If
230:            ProgNetworkDownload.Value = NetworkReceivedAPerSecond

240:            lblNetworkUpload.Text = "Network Upload: " & CStr(Math.Round(NetworkSentAPerSecond, 1))

250:            If NetworkSentAPerSecond > ProgNetworkUpload.Maximum Then
260:                ProgNetworkUpload.Maximum = NetworkSentAPerSecond
270:            End If
280:            ProgNetworkUpload.Value = NetworkSentAPerSecond

281:            lblHddActivity.Text = "Hard Drive Activity: " & CStr(Math.Round(HddActivityAPerSecond, 1))

282:            If HddActivityAPerSecond > ProgHddActivity.Maximum Then
283:                ProgHddActivity.Maximum = HddActivityAPerSecond
284:            End If

285:            ProgHddActivity.Value = HddActivityAPerSecond

290:            Dim allDrives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()

                ' For each fixed drive that is ready, the loop walks every status-strip item and
                ' updates the ones whose names match that drive letter, as created by SetDriveBar.
                ' Sizes use decimal GB (1000^3) and are rounded to Long. For example, 500107862016
                ' total and 200000000000 free bytes give the text "C:\300 / 500" and a bar at 60.
                Dim d As System.IO.DriveInfo
                For Each d In allDrives
300:                If d.DriveType = System.IO.DriveType.Fixed Then
310:                    If d.IsReady Then

320:                        For Each itm As Object In StatusStrip.Items
330:                            lngSize = d.TotalSize / 1000 ^ 3
340:                            lngFreeSpace = d.TotalFreeSpace / 1000 ^ 3
350:                            lngUsedSpace = lngSize - lngFreeSpace
360:                            Dim sText As String = d.Name & lngUsedSpace & " / " & lngSize

370:                            If itm.Name = "DriveLabel-" & d.Name.Substring(0, 1) Then
380:                                itm.Text = sText 'returns drive name
390:                            End If
400:                            If itm.Name = "ProgressBar-" & d.Name.Substring(0, 1) Then
                                    ' A drive under half a GB rounds lngSize to 0. The check then
                                    ' leaves the bar unchanged, because 0 / 0 would give NaN and
                                    ' the conversion to Integer would fail.
                                    If lngSize > 0 Then
410:                                    Dim x As Integer = lngUsedSpace / lngSize * 100
420:                                    itm.Value = x
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next

                ' The countdown restarts from miUsageRefresh only after a full sample has
                ' completed.
                miUsageSeconds = miUsageRefresh
                TimerUsage.Enabled = True

            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "TimerUsage_Tick", ex.Message, Erl)
            Debug.Print(CStr(lngSize + lngFreeSpace + lngUsedSpace))
        Finally
            ' Repaints the form on every tick, whether or not a sample was taken.
            Refresh()

        End Try
    End Sub

    ''' <summary>
    ''' Adds one label and one progress bar to the status strip for each fixed drive that is ready,
    ''' named "DriveLabel-" and "ProgressBar-" plus the drive letter. TimerUsage_Tick finds them by
    ''' exactly these names. A drive that is not ready at this point gets no bar, and calling the
    ''' method again adds a second pair for each drive.
    ''' </summary>
    Private Sub SetDriveBar()

        Try

            Dim allDrives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()

            Dim d As System.IO.DriveInfo
            For Each d In allDrives
                If d.DriveType = System.IO.DriveType.Fixed Then
                    If d.IsReady = True Then
                        Dim tlabel As ToolStripStatusLabel = New ToolStripStatusLabel
                        tlabel.Name = "DriveLabel-" & d.Name.Substring(0, 1)
                        tlabel.Text = d.Name
                        StatusStrip.Items.Add(tlabel)

                        Dim tprogbar As ToolStripProgressBar = New ToolStripProgressBar
                        tprogbar.Name = "ProgressBar-" & d.Name.Substring(0, 1)
                        ' The maximum is 100 because the tick sets the bar to a used-space
                        ' percentage.
                        tprogbar.Maximum = 100
                        tprogbar.Value = 0
                        StatusStrip.Items.Add(tprogbar)
                    End If
                End If
            Next

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetDriveBar", ex.Message, Erl)
        End Try

    End Sub

    ''' <summary>
    ''' Creates read-only counters for total CPU time, IPv4 datagrams received and sent, total
    ''' paging file usage, and logical disk transfers. If one constructor throws, the counters after
    ''' it keep their previous value.
    ''' </summary>
    Private Sub SetupCounters()
        Try

            PerformanceCPU = New PerformanceCounter("Processor", "% Processor Time", "_Total", True)
            ' The empty instance name is used for the IPv4 category, which has a single instance.
            pcNetworkDownload = New PerformanceCounter("IPv4", "Datagrams Received/sec", "", True)
            pcNetworkUpload = New PerformanceCounter("IPv4", "Datagrams Sent/sec", "", True)
            pcPageFile = New PerformanceCounter("Paging File", "% Usage", "_Total", True)
            pcHddActivity = New PerformanceCounter("LogicalDisk", "Disk Transfers/sec", "_Total", True)

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetupCounters", ex.Message, Erl)
        End Try

    End Sub

    ''' <summary>
    ''' SetupCounters runs before the timer is enabled, so the first usage tick already has counters
    ''' to read. Each click creates a new set.
    ''' </summary>
    Private Sub cmdGo_Click(sender As Object, e As EventArgs) Handles cmdGo.Click
        MouseWait(Me)
        SetupCounters()
        cmdStatStop.Visible = True
        cmdGo.Visible = False
        TimerUsage.Enabled = True
        MouseGo(Me)

    End Sub

    ''' <summary>
    ''' Stops sampling and swaps the buttons back, then calls ClearUsage.
    ''' </summary>
    Private Sub cmdStatStop_Click(sender As Object, e As EventArgs) Handles cmdStatStop.Click
        cmdStatStop.Visible = False
        cmdGo.Visible = True
        TimerUsage.Enabled = False
        ClearUsage()
    End Sub

#End Region

End Class
