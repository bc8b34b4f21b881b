Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Environment
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Net

Partial Public Class frmMain

    ''' <summary>
    ''' msModuleName is the first argument of every WriteToErrorLog call in this class, so each log
    ''' entry names this form along with the method that failed.
    ''' </summary>
    Private msModuleName As String = "frmMain"

    ' For handling timers.
    '##-- Seconds for first refresh
    Private miServicesSeconds As Integer = 3
    '##-- Seconds for next refreshes
    Private miServicesRefresh As Integer = 3

    '##-- Seconds for first refresh
    Private miProcessesSeconds As Integer = 3
    '##-- Seconds for next refreshes
    Private miProcessesRefresh As Integer = 3

    '##-- Seconds for first refresh
    Private miUsageSeconds As Integer = 3
    '##-- Seconds for next refreshes
    Private miUsageRefresh As Integer = 3

    ''' <summary>
    ''' SaveColumnWidth returns at once while this is False, so a form closed before it was ever
    ''' activated writes no column widths to the registry.
    ''' </summary>
    Private mbOkToSetWidth As Boolean = False
    ''' <summary>
    ''' mbShowLogOnAs picks the branch in RefreshTheServicesList. True asks GetServiceInformations
    ''' for the state, start mode, path and account. False uses ServiceIsRunning plus the registry
    ''' ImagePath, and the Log On As column shows "Not Showing".
    ''' </summary>
    Private mbShowLogOnAs As Boolean = False

    ''' <summary>
    ''' SetDataTable gives both tables their columns in Load, one per list view column, named after
    ''' each ColumnHeader's Name rather than its header text.
    ''' </summary>
    Private moDataTableServices As DataTable = New DataTable()
    Private moDataTableProcesses As DataTable = New DataTable()

    ''' <summary>
    ''' moServiceList is filled only at the end of Load, by CloneListView from lstServices, so it
    ''' holds the rows read from the XML file at startup.
    ''' </summary>
    Private moServiceList As ListView = New ListView()

    ' To be able to control showing services, processes, usage pc.
    Private mbShowingServices As Boolean = True
    Private mbShowingProcesses As Boolean = True
    Private mbShowingUsage As Boolean = False

    ''' <summary>
    ''' The installer is downloaded into the user's local application data folder. DownloadAndUpdate
    ''' deletes any file already at this path before downloading again.
    ''' </summary>
    Private msTargetForDownloadUpdateFile As String = Environment.GetFolderPath(SpecialFolder.LocalApplicationData) & "\ServiceCheck_Install.exe"

    ''' <summary>
    ''' This is a per-user task name built from the assembly name and the current user name. Load
    ''' looks for the name without the user part.
    ''' </summary>
    Private msAutoStartName As String = ReturnFileFriendName(My.Application.Info.AssemblyName & "_AutoStart_" & My.User.Name, "_")

    ''' <summary>
    ''' Each list view column becomes a string column named after the ColumnHeader's Name. The table
    ''' takes the list view's Name.
    ''' </summary>
    Private Sub SetDataTable(ByRef MyTable As DataTable, ByRef MyListView As ListView)
        Try
            MyTable.TableName = MyListView.Name
            For Each oColumn As System.Windows.Forms.ColumnHeader In MyListView.Columns
                MyTable.Columns.Add(oColumn.Name)
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetDataTable", ex.Message, Erl())
        End Try
    End Sub
    Private mlPageFileSize As Long = 0
    ''' <summary>
    ''' Load runs in a fixed order: it removes any older auto-start task, reads the refresh
    ''' intervals, builds the tables, places the form, loads both lists from XML, restores the check
    ''' boxes and splitter, and only then sets up the usage bars and the copy of the service list.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim sPassword As String
            ' A task named "<AssemblyName>_AutoStart" is deleted on every start when it exists.
            ' The password argument is passed empty.
            If ScheduledTaskExists(My.Application.Info.AssemblyName & "_AutoStart") Then
                sPassword = ""
                DeleteAutoStartTask(sPassword, My.Application.Info.AssemblyName & "_AutoStart")
            End If

            ' Double buffering reduces flicker while the timers repaint the lists every few
            ' seconds.
            Call Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

            Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString
            cmdShowLogOnAs.ToolTipText = "Show Log On As " & vbCrLf & "(User used to start the service)"
            cmdPutInStartup.ToolTipText = "Create Schedule Task" & vbCrLf & "To Open This App when Logging In Windows"
            cmdDeleteScheduleTask.ToolTipText = "Delete Schedule Task" & vbCrLf & "That Opens This App when Logging In Windows"

            ' Each interval falls back to 3 seconds when the INI has no value, because both the
            ' ReadIni default and the MakeZeroIfNull fallback are 3.
            miServicesRefresh = MakeZeroIfNull(ReadIni("Settings", "miServicesRefresh", 3), 3)
            miProcessesRefresh = MakeZeroIfNull(ReadIni("Settings", "miProcessesRefresh", 3), 3)
            miUsageRefresh = MakeZeroIfNull(ReadIni("Settings", "miUsageRefresh", 3), 3)

            Call SetDataTable(moDataTableProcesses, lstProcesses)
            Call SetDataTable(moDataTableServices, lstServices)

            ' The form sits at the top right with a 10 pixel margin. The stored height defaults to
            ' half the working area, for example 520 when the working area is 1040 pixels high.
            Me.Left = My.Computer.Screen.WorkingArea.Width - Me.Width - 10
            Me.Top = 10
            Me.Height = GetSetting(My.Application.Info.AssemblyName, "FormPosition", Me.Name & "_Height", My.Computer.Screen.WorkingArea.Height / 2)
            Call LoadTheLists()

            ' With the countdowns at 0, the first tick of each timer takes them to -1 and
            ' refreshes at once instead of waiting 3 seconds. miUsageSeconds keeps its initial 3.
            miServicesSeconds = 0
            miProcessesSeconds = 0

            chkServices.Checked = ReadIni("Settings", "chkServices", True)
            chkProcesses.Checked = ReadIni("Settings", "chkProcesses", True)
            chkUsage.Checked = ReadIni("Settings", "chkUsage", True)
            ' When ColapseProcessList is True in the INI, the lower panel, which holds the process
            ' list, is hidden.
            If ReadIni("Settings", "ColapseProcessList", False) Then SplitContainer1.Panel2Collapsed = True

            ' The default splitter distance is half of the height set just above, not half of the
            ' screen.
            SplitContainer1.SplitterDistance = GetSetting(My.Application.Info.AssemblyName, "Settings", "SplitterDistance", Me.Height / 2)

            'Set focus = toolstrip, so the menu cmdselectservices does not look selected.
            ToolStrip1.Focus()
            ' LoadServiceList already applied the saved widths. This applies them again after the
            ' height and splitter changes.
            LoadColumnWidth(lstServices)
            Call InitializeUsage()
            ' The copy is taken last, so it reflects the rows loaded from XML during this Load.
            Call CloneListView(lstServices, moServiceList)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "frmMain_Load", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Save some settings down to the registry
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form position and splitter go to the registry, and the check box states go to the
        ' INI file. Load reads each from the same place.
        Try
            SaveFormPosition(Me)
            SaveSetting(My.Application.Info.AssemblyName, "Settings", "SplitterDistance", SplitContainer1.SplitterDistance)

            WriteIni("Settings", "chkServices", chkServices.Checked)
            WriteIni("Settings", "chkProcesses", chkProcesses.Checked)
            WriteIni("Settings", "chkUsage", chkUsage.Checked)

            ' This saves nothing unless the form was activated at least once, because of
            ' mbOkToSetWidth.
            Call SaveColumnWidth(lstServices)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "frmMain_FormClosing", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Services load before processes. Each loader catches its own errors, so a failure in one does
    ''' not stop the other.
    ''' </summary>
    Private Sub LoadTheLists()
        Try
            Call LoadServiceList()
            Call LoadProcessList()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheLists", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' The selection is captured before XMLToListView replaces the rows and is restored afterwards,
    ''' so the periodic reload does not lose the user's selection.
    ''' </summary>
    Private Sub LoadServiceList()
        Try
            Dim rsli As RememberSelectListItem
            rsli = New RememberSelectListItem(lstServices)
            Call XMLToListView(lstServices, gsXmlFile, True)
            LoadColumnWidth(lstServices)
            rsli.ReSetSelectedRows()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadServiceList", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the service list, the process list is reloaded without keeping its selection or
    ''' reapplying column widths.
    ''' </summary>
    Private Sub LoadProcessList()
        Try
            Call XMLToListView(lstProcesses, gsXmlFileProcesses, True)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadProcessList", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' The current names go into an array, which is edited in frmServiceSelection. The list is
    ''' rebuilt from the result, saved to gsXmlFile as "Table1" and refreshed. If either step
    ''' returns False, the list and file stay unchanged.
    ''' </summary>
    Private Sub cmdSelectServices_Click(sender As Object, e As EventArgs) Handles cmdSelectServices.Click
        Try

            Dim asServices() As String = Nothing
            If ListToSelection(asServices) Then
                If frmServiceSelection.LoadTheForm(asServices, Me, "", True) Then
                    'Update the list and refresh the grid
                    If SelectionToList(asServices) Then
                        Call ListViewToXML(lstServices, gsXmlFile, "Table1")
                        Call RefreshTheServicesList()
                    End If
                End If
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdSelectServices_Click", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Index 0 is left as Nothing and names start at 1. Two rows "A" and "B" give (Nothing, "A",
    ''' "B"), and an empty list gives a single Nothing. SelectionToList skips Nothing entries, so
    ''' the empty first slot does no harm.
    ''' </summary>
    Private Function ListToSelection(ByRef ServicesToCheck() As String) As Boolean
        Dim bListToSelection As Boolean = False
        Dim iCount As Integer
        Try
            ReDim ServicesToCheck(0)
            If lstServices.Items.Count = 0 Then
                bListToSelection = True
            Else
                iCount = 0
                For Each li As ListViewItem In lstServices.Items
                    iCount = iCount + 1
                    ReDim Preserve ServicesToCheck(iCount)
                    ServicesToCheck(iCount) = li.Text
                Next
                bListToSelection = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ListToSelection", ex.Message, Erl())
        End Try
        Return bListToSelection
    End Function
    ''' <summary>
    ''' This has the same layout as ListToSelection: slot 0 is Nothing, and the process names start
    ''' at index 1.
    ''' </summary>
    Private Function ListToSelectionProcesses(ByRef ProcessesToCheck() As String) As Boolean
        Dim bListToSelection As Boolean = False
        Dim iCount As Integer
        Try
            ReDim ProcessesToCheck(0)
            If lstProcesses.Items.Count = 0 Then
                bListToSelection = True
            Else
                iCount = 0
                For Each li As ListViewItem In lstProcesses.Items
                    iCount = iCount + 1
                    ReDim Preserve ProcessesToCheck(iCount)
                    ProcessesToCheck(iCount) = li.Text
                Next
                bListToSelection = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ListToSelectionProcesses", ex.Message, Erl())
        End Try
        Return bListToSelection
    End Function
    ''' <summary>
    ''' Add services from the array to the list
    ''' </summary>
    ''' <param name="ServicesToCheck">Array of services to add</param>
    ''' <returns>Returns true or false</returns>
    Private Function SelectionToList(ByRef ServicesToCheck() As String) As Boolean
        Dim bSelectionToList As Boolean = False
        Try
            ' Clearing first means the array fully replaces the list. Nothing and blank entries
            ' are skipped. Duplicate names are not filtered and each one becomes its own row.
            lstServices.Items.Clear()
            For Each scName As String In ServicesToCheck
                If scName Is Nothing Then
                ElseIf scName.Trim <> "" Then
                    Call AddServiceToList(scName)
                End If
            Next
            bSelectionToList = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SelectionToList", ex.Message, Erl())
        End Try
        Return bSelectionToList
    End Function
    Private Sub AddServiceToList(ByVal sName As String)
        Try

            Dim oListItem As New ListViewItem
            oListItem.Text = sName.Trim
            ' The four "N/A" subitems give the row its status columns until RefreshTheServicesList
            ' overwrites them on the next refresh.
            oListItem.SubItems.Add("N/A")
            oListItem.SubItems.Add("N/A")
            oListItem.SubItems.Add("N/A")
            oListItem.SubItems.Add("N/A")

            lstServices.Items.Add(oListItem)

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddServiceToList", ex.Message, Erl())
        End Try
    End Sub
    Private Function SelectionToProcessList(ByRef ServicesToCheck() As String) As Boolean
        Dim bSelectionToList As Boolean = False
        Try
            ' The process list is replaced in the same way. Every name is added with Always set to
            ' "Yes", whatever it was before.
            lstProcesses.Items.Clear()
            For Each scName As String In ServicesToCheck
                If scName Is Nothing Then
                ElseIf scName.Trim <> "" Then
                    Call AddProcessToListByName(scName, True)
                End If
            Next
            bSelectionToList = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SelectionToProcessList", ex.Message, Erl())
        End Try
        Return bSelectionToList
    End Function
    ''' <summary>
    ''' Add process to the lstProcess ListView
    ''' </summary>
    ''' <param name="sName">Name of the process.  ex.  "explorer"</param>
    ''' <returns>Boolean - process added = true</returns>
    Private Function AddProcessToListByName(ByVal sName As String, Optional ByVal bShouldRunAlways As Boolean = True) As Boolean
        Dim bAdded As Boolean = False
        Try
            ' A blank name adds no row but the function still returns True. Only an exception
            ' makes it return False.
            If sName.Trim <> "" Then
                Dim oListItem As New ListViewItem
                oListItem.Text = sName.Trim
                oListItem.SubItems.Add("N/A")
                ' The new row starts with "N/A", "0" and an empty string in its first three
                ' subitems, and then "Yes" or "No" in the Always column.
                oListItem.SubItems.Add("0")
                oListItem.SubItems.Add("")
                oListItem.SubItems.Add(If(bShouldRunAlways, "Yes", "No"))

                lstProcesses.Items.Add(oListItem)
                ' The form repaints after each row, so a long list repaints once per name.
                Me.Refresh()
            End If
            bAdded = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddProcessToListByName", ex.Message, Erl())
        End Try
        Return bAdded
    End Function

    ''' <summary>
    ''' Timer tick that counts down and refreshes the services list
    ''' </summary>
    Private Sub TimerServices_Tick(sender As Object, e As EventArgs) Handles TimerServices.Tick
        Try
            ' lblStatus shows the remaining count on each tick. With miServicesRefresh = 3, the
            ' label shows 2, 1 and 0, and the refresh runs on the tick that reaches 0.
            miServicesSeconds = miServicesSeconds - 1
            lblStatus.Text = miServicesSeconds
            If miServicesSeconds <= 0 Then
                ' Turning the timer off for the reload and refresh, then on again, restarts its
                ' interval, so the next countdown starts after the refresh finishes.
                TimerServices.Enabled = False
                ' The list is reloaded from the XML file before the statuses are read, so the
                ' services checked follow the saved file.
                Call LoadServiceList()              'Load records into list
                Call RefreshTheServicesList()
                miServicesSeconds = miServicesRefresh
                TimerServices.Enabled = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "TimerServices_Tick", ex.Message, Erl())
        End Try
    End Sub
    Private Sub RefreshTheServicesList()
        Dim li As ListViewItem
        Dim rsli As RememberSelectListItem
        Dim iFailedCount As Integer
        Dim ServiceInformation As ServiceInfo_struc
        'Current color code
        'Running             =  lightGreen
        'Disabled = lightYellow
        'Not Disabled and Not Running  =  lightPink
        Try

            ' The selection is captured before the loop clears each row's Selected flag and is
            ' restored after EndUpdate. BeginUpdate holds the repaint until all rows are updated.
            rsli = New RememberSelectListItem(lstServices)
            iFailedCount = 0
            lstServices.BeginUpdate()
            For Each li In lstServices.Items
                li.Selected = False
                Dim sPath As String = ""
                Dim sServiceName As String = li.Text

                ServiceInformation = New ServiceInfo_struc
                If mbShowLogOnAs Then
                    ServiceInformation.Name = sServiceName
                    ' When GetServiceInformations returns False, the row keeps its previous texts
                    ' and colour and is not counted as failed.
                    If GetServiceInformations(ServiceInformation) Then
                        ' Assigning the Boolean Started to Text stores "True" or "False", which
                        ' matches the other branch.
                        li.SubItems(ListCol_Services.Running).Text = ServiceInformation.Started
                        li.BackColor = IIf(ServiceInformation.Started, Color.LightGreen, Color.LightPink)
                        If Not ServiceInformation.Started Then iFailedCount = iFailedCount + 1
                        li.SubItems(ListCol_Services.Startup).Text = ServiceInformation.StartMode
                        li.SubItems(ListCol_Services.Path).Text = ServiceInformation.PathName
                        li.SubItems(ListCol_Services.LogOnAs).Text = ServiceInformation.StartName
                    End If
                Else
                    li.SubItems(ListCol_Services.LogOnAs).Text = "Not Showing"
                    If ServiceIsRunning(li.Text, sPath) Then
                        li.SubItems(ListCol_Services.Running).Text = "True"
                        li.BackColor = Color.LightGreen
                    Else
                        ' ServiceIsRunning fills sPath. For "Disabled" the row turns yellow, the
                        ' Running text is left unchanged and the row is not counted as a failure.
                        If sPath = "Disabled" Then
                            li.BackColor = Color.LightYellow
                        Else
                            li.SubItems(ListCol_Services.Running).Text = "False"
                            li.BackColor = Color.LightPink
                            iFailedCount = iFailedCount + 1
                        End If
                    End If
                    ' An empty start value becomes "Not Found". lstServices_DoubleClick checks for
                    ' that text before it opens a status window.
                    If sPath.Trim = "" Then
                        sPath = "Not Found"
                    End If
                    li.SubItems(ListCol_Services.Startup).Text = sPath
                    Call SetImagePath(li.Text, li)
                End If

            Next
            lstServices.EndUpdate()
            rsli.ReSetSelectedRows()

            ' The count covers only pink rows, meaning services that are not running and not
            ' disabled. The label stays the normal control colour at 0.
            lblServicesWarningCount.Text = iFailedCount
            If iFailedCount = 0 Then
                lblServicesWarningCount.BackColor = SystemColors.Control
            Else
                lblServicesWarningCount.BackColor = Color.LightPink
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RefreshTheServicesList", ex.Message, Erl())
        End Try

    End Sub
    ''' <summary>
    ''' Registry.GetValue returns Nothing when the service key is missing and "" when the key has no
    ''' ImagePath value. So a missing key leaves the Path column as it was, and a missing value
    ''' clears it.
    ''' </summary>
    Private Sub SetImagePath(ByVal sName As String, ByRef li As ListViewItem)
        Try
            Dim svcImagePath As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\" + sName, "ImagePath", "")
            If svcImagePath IsNot Nothing Then
                li.SubItems(ListCol_Services.Path).Text = svcImagePath
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetImagePath", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Open the Windows Services MMC
    ''' </summary>
    Private Sub cmdWindowsServices_Click(sender As Object, e As EventArgs) Handles cmdWindowsServices.Click
        Try
            ' mmc.exe is run from the system folder with services.msc. A failure is shown to the
            ' user rather than written to the log.
            Process.Start(Environment.GetFolderPath(SpecialFolder.System) & "\mmc.exe", "services.msc")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub StartOrStopMyService(ByVal DoThis As frmServiceStatus.ServiceFunction_en)
        Try
            ' Only the first selected row is used, and its name comes from the Name column. The
            ' menu handlers check that something is selected first.
            Dim sServiceName As String = lstServices.SelectedItems(0).SubItems(ListCol_Services.Name).Text
            Dim frm As New frmServiceStatus
            frm.LoadTheForm(sServiceName, DoThis, Me)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "StartOrStopMyService", ex.Message, Erl())
        End Try
    End Sub

    Private Sub StartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartToolStripMenuItem.Click
        Try
            If lstServices.SelectedItems.Count > 0 Then
                ' StartOrStopMyService catches its own errors, so MouseGo runs even when opening
                ' the status form fails.
                MouseWait(Me)
                StartOrStopMyService(frmServiceStatus.ServiceFunction_en.Start_e)
                MouseGo(Me)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "StartToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub
    Private Sub StopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopToolStripMenuItem.Click

        Try
            If lstServices.SelectedItems.Count > 0 Then
                MouseWait(Me)
                StartOrStopMyService(frmServiceStatus.ServiceFunction_en.Stop_e)
                MouseGo(Me)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            WriteToErrorLog(msModuleName, "StopToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub
    Private Sub RestartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestartToolStripMenuItem.Click
        Try
            If lstServices.SelectedItems.Count > 0 Then
                MouseWait(Me)
                StartOrStopMyService(frmServiceStatus.ServiceFunction_en.Restart_e)
                ' Only a restart refreshes the list at once. After a start or stop, the change
                ' shows on the next timer refresh.
                Call RefreshTheServicesList()
                MouseGo(Me)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RestartToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub
    Private Sub AddNewToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub ChangeSelectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeSelectionToolStripMenuItem.Click

        ' The click handler is called with Nothing arguments, which it never reads. It already
        ' refreshes when the selection changes, so this second refresh also runs when the dialog
        ' was cancelled.
        Call cmdSelectServices_Click(Nothing, Nothing)
        Call RefreshTheServicesList()
    End Sub
    Private Sub RemoveSelectedServiceFromTheList(Optional ByVal BypassQuestion As Boolean = False)
        Try
            If lstServices.SelectedItems.Count > 0 Then
                ' BypassQuestion skips the Yes/No prompt. After removal the list is saved and then
                ' reloaded from the file, so what is shown matches gsXmlFile.
                If BypassQuestion OrElse MsgBox("Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For Each li As ListViewItem In lstServices.SelectedItems
                        li.Remove()
                    Next
                    Me.Refresh()
                    Call SaveServiceList()
                    Call LoadServiceList()
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RemoveSelectedServiceFromTheList", ex.Message, Erl())
        End Try
    End Sub
    Private Sub RemoveSelectedServiceInMoServicesList(ByVal sServiceName As String)
        Try

            ' Only the selected rows of lstServices are searched, and only the first row whose
            ' text matches is removed.
            For Each li As ListViewItem In lstServices.SelectedItems
                If li.Text = sServiceName Then
                    li.Remove()
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RemoveSelectedServiceInMoServicesList", ex.Message, Erl())
        End Try
    End Sub
    Private Sub SaveServiceList()
        Try
            ' The table name "Table1" is the same one cmdSelectServices_Click writes, so both save
            ' paths produce the same XML layout.
            Call ListViewToXML(lstServices, gsXmlFile, "Table1")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveServiceList", ex.Message, Erl())
        End Try
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        ' A value of 1 makes the next tick count down to 0 and refresh, instead of waiting the
        ' full interval.
        miServicesSeconds = 1
    End Sub
    Private mbOnTop As Boolean = False
    ''' <summary>
    ''' Any old installer is deleted, the new one is downloaded to msTargetForDownloadUpdateFile and
    ''' started through RunAsUser, and then the application ends. The True result is never returned
    ''' to a caller, and False comes back only when no file was found or an exception was logged.
    ''' </summary>
    Private Function DownloadAndUpdate() As Boolean
        Dim downloadAndUpdated As Boolean = False
        Try
            Dim bCanContinue As Boolean = False
            Cursor = Cursors.WaitCursor

            If File.Exists(msTargetForDownloadUpdateFile) Then
                File.Delete(msTargetForDownloadUpdateFile)
                bCanContinue = True
            Else
                bCanContinue = True
            End If
            If bCanContinue Then
                bCanContinue = False
                Dim updateSite = New WebClient
                updateSite.DownloadFile("https://updates.example/zips/tools/ServiceCheck/ServiceCheck.install.exe", msTargetForDownloadUpdateFile)
                updateSite.Dispose()
                updateSite = Nothing
                Wait(1)
                bCanContinue = True
            End If

            ' The End statement stops the process at once, so frmMain_FormClosing does not run and
            ' the form position, check boxes and column widths are not saved on this path.
            If File.Exists(msTargetForDownloadUpdateFile) Then
                Call RunAsUser(msTargetForDownloadUpdateFile)
                downloadAndUpdated = True
                End ' Terminate application
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DownloadAndUpdate", ex.Message, Erl())
        End Try
        Return downloadAndUpdated
    End Function

End Class
