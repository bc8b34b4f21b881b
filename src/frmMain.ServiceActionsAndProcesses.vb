' Handles the service list's context-menu actions, the logon autostart task and the
' watched-process list on the main form. The service actions read the first selected row of
' lstServices. Disable, enable and uninstall act on the service through ServiceControl and
' SetServiceStartType, then call RefreshTheServicesList. CreateAutoStartTask registers a Task
' Scheduler task named msAutoStartName, DeleteAutoStartTask removes it by running SCHTASKS through
' RunMyProcessAndReturnText, and a timer colours cmdPutInStartup by whether that task exists.
' Process rows in lstProcesses are loaded from and saved to gsXmlFileProcesses, and
' RefreshProcessesList matches them against the running processes to fill their status, colours
' and warning count.
Imports System.Runtime.InteropServices
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Management

Imports Microsoft.Win32.TaskScheduler    'Nuget Install-Package TaskScheduler
Imports System.ComponentModel
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.ServiceProcess

Partial Public Class frmMain


    ''' <summary>
    ''' Starts myApp by passing it as the argument to explorer.exe from the Windows folder, so
    ''' explorer opens it rather than this process launching it directly. Failures are only logged;
    ''' the caller gets no result.
    ''' </summary>
    Public Sub RunAsUser(myApp As String)
        Try

            Dim oProcess As Process = New Process()
            oProcess.StartInfo.UseShellExecute = True
            oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            'create a process using current user credentials
            oProcess.StartInfo.FileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "explorer.exe")
            ' An empty verb uses the default action for the file.
            oProcess.StartInfo.Verb = ""
            'Set the application to start
            oProcess.StartInfo.Arguments = myApp
            'Start the process 
            oProcess.Start()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RunAsUser", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the service list now and sets the miServicesSeconds counter to 11.
    ''' cmdTimerServices_Click sets the same counter to the refresh interval.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        RefreshTheServicesList()
        miServicesSeconds = 11
    End Sub
    ''' <summary>
    ''' Builds and registers a task that starts this program's exe for the current user at logon, on
    ''' remote or console connect and on session unlock. Errors are shown in a message box and
    ''' logged.
    ''' </summary>
    Private Sub CreateAutoStartTask()
        Try
            'Create a new task definition for the current user
            Using MyTaskService As New Microsoft.Win32.TaskScheduler.TaskService()

                Dim MyTask As TaskDefinition = MyTaskService.NewTask

                ' Highest run level makes the task start the program elevated when the user holds
                ' administrator rights.
                MyTask.Principal.RunLevel = TaskRunLevel.Highest

                MyTask.RegistrationInfo.Description = "Start " & My.Application.Info.AssemblyName & " on Logon"
                ' With an interactive token the task runs in the user's own desktop session, which
                ' it needs because it starts a windowed form.
                MyTask.Principal.LogonType = TaskLogonType.InteractiveToken

                ' The exe path is the application folder plus the assembly name plus ".exe", so it
                ' only points at the program when the exe file carries the assembly name.
                MyTask.Actions.Add(New ExecAction(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"))

                ' =========================================================
                ' Create first starting trigger
                Dim MyTrigger As New SessionStateChangeTrigger
                ' The session-state triggers start the program again when the user reconnects or
                ' unlocks, not only at the first logon.
                MyTrigger.StateChange = TaskSessionStateChangeType.RemoteConnect
                'Use Current User
                MyTrigger.UserId = My.User.Name

                MyTask.Triggers.Add(MyTrigger)

                ' =========================================================
                ' Create second starting trigger
                Dim MyTrigger2 As New SessionStateChangeTrigger
                MyTrigger2.StateChange = TaskSessionStateChangeType.ConsoleConnect
                'Use Current User
                MyTrigger2.UserId = My.User.Name

                MyTask.Triggers.Add(MyTrigger2)

                ' =========================================================
                ' Create third starting trigger
                Dim MyTrigger3 As New SessionStateChangeTrigger
                MyTrigger3.StateChange = TaskSessionStateChangeType.SessionUnlock
                'Use Current User
                MyTrigger3.UserId = My.User.Name

                MyTask.Triggers.Add(MyTrigger3)

                ' =========================================================
                Dim MyTrigger5 As New LogonTrigger
                'Use Current User
                MyTrigger5.UserId = My.User.Name

                MyTask.Triggers.Add(MyTrigger5)

                ' =========================================================


                MyTaskService.RootFolder.RegisterTaskDefinition(msAutoStartName, MyTask)

            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
            WriteToErrorLog(msModuleName, "CreateAutoStartTask", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the named scheduled task by running SCHTASKS, defaulting to msAutoStartName. It
    ''' returns True only when the process ran and wrote something to standard output. Standard
    ''' error is not captured, so an error message from SCHTASKS leaves sReturn empty. That empty
    ''' result counts as the task not existing and gives False.
    ''' </summary>
    Public Function DeleteAutoStartTask(ByRef sReturn As String, Optional sTaskName As String = "") As Boolean
        Dim bRetval As Boolean = False
        Try
            If sTaskName = "" Then sTaskName = msAutoStartName
            'Remove any existing one
            Dim sProcToRun As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\SCHTASKS.exe"
            ' /F skips the confirmation prompt. Quotes are stripped from the name so it cannot
            ' close the quoted argument early: a name My"Task becomes /TN "MyTask".
            Dim sArguments As String = " /Delete /F /TN """ & sTaskName.Replace("""", "") & """"

            Dim bSuccess As Boolean = RunMyProcessAndReturnText(sProcToRun, sArguments, sReturn)

            If bSuccess Then
                If sReturn = "" Then
                    'Task did not exist
                Else
                    'Successfully deleted
                    bRetval = True
                End If
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DeleteAutoStartTask", ex.Message, Erl())
        End Try
        Return bRetval
    End Function
    ''' <summary>
    ''' Runs a program with its standard output redirected and returns that output in sTextReturned.
    ''' The result is True whenever the process started and was waited on, whatever its exit code.
    ''' Any exception, such as a missing file, is logged and gives False.
    ''' </summary>
    Public Function RunMyProcessAndReturnText(ByVal sProcToRun As String, ByVal sArgument As String, ByRef sTextReturned As String, Optional TimeOutInSeconds As Long = 216000) As Boolean
        Dim bRetval As Boolean = False
        Try
            ' The default of 216000 seconds becomes 216,000,000 ms, which fits in an Integer.
            ' Values above 2,147,483 seconds make CInt below throw, and the function returns
            ' False.
            TimeOutInSeconds = TimeOutInSeconds * 1000 '(in milliseconds)


            Dim oStartInfo As New ProcessStartInfo
            oStartInfo.FileName = sProcToRun
            oStartInfo.UseShellExecute = False
            oStartInfo.Arguments = sArgument
            oStartInfo.RedirectStandardOutput = True
            oStartInfo.RedirectStandardError = False
            oStartInfo.WindowStyle = ProcessWindowStyle.Normal
            oStartInfo.CreateNoWindow = False


            Dim oProcess As Process = System.Diagnostics.Process.Start(oStartInfo)

            ' Reading all output before waiting matters. If the child fills the output pipe while
            ' nobody reads it, it blocks and would never exit.
            sTextReturned = oProcess.StandardOutput.ReadToEnd

            ' The result of WaitForExit is not checked, so a timeout still returns True with the
            ' output read so far.
            oProcess.WaitForExit(CInt(TimeOutInSeconds))
            oProcess.Dispose()
            oProcess = Nothing
            bRetval = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RunMyProcessAndReturnText", ex.Message, Erl())
            bRetval = False
        Finally

        End Try
        Return bRetval
    End Function

    ''' <summary>
    ''' Polls the task list and shows cmdPutInStartup green while the autostart task is registered.
    ''' </summary>
    Private Sub TimerScheduledTask_Tick(sender As Object, e As EventArgs) Handles TimerScheduledTask.Tick
        If ScheduledTaskExists(msAutoStartName) Then
            cmdPutInStartup.BackColor = Color.LightGreen
        Else
            cmdPutInStartup.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub


    ''' <summary>
    ''' Stops the first selected service, sets its start type to disabled, then rebuilds the list so
    ''' the new state shows. The name comes from the row's first column.
    ''' </summary>
    Private Sub DisableTheServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableTheServiceToolStripMenuItem.Click
        Try
            If lstServices.SelectedItems.Count > 0 Then

                Dim sServiceName As String = lstServices.SelectedItems(0).Text
                ServiceControl(sServiceName, ServiceFunction_enum.Stop_e, Me, "", "", "", "", "")

                SetServiceStartType(sServiceName, "disabled")

                RefreshTheServicesList()

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DisableTheServiceToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub EnableTheServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableTheServiceToolStripMenuItem.Click
        Try
            If lstServices.SelectedItems.Count > 0 Then
                Dim sServiceName As String = lstServices.SelectedItems(0).Text


                ' The start type is changed to auto before starting, because Windows refuses to
                ' start a service whose start type is disabled.
                SetServiceStartType(sServiceName, "auto")
                ServiceControl(sServiceName, ServiceFunction_enum.Start_e, Me, "", "", "", "", "")

                RefreshTheServicesList()

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "EnableTheServiceToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub

  
    ''' <summary>
    ''' Asks for the service refresh interval in seconds, with the current value as the default.
    ''' Only a result above zero is saved to the ini file and applied. It also restarts the
    ''' countdown at the new interval.
    ''' </summary>
    Private Sub cmdTimerServices_Click(sender As Object, e As EventArgs) Handles cmdTimerServices.Click
        Try
            Dim iSeconds As Integer = MakeZeroIfNull(InputBox("Number of Seconds Between Refresh", , CStr(miServicesRefresh)), "")

            If iSeconds > 0 Then
                WriteIni("Settings", "miServicesRefresh", CStr(iSeconds))
                miServicesRefresh = iSeconds
                miServicesSeconds = miServicesRefresh
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdTimerServices_Click", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' Opens Explorer on the folder holding the selected service's executable. The path column may
    ''' contain a quoted exe path followed by arguments.
    ''' </summary>
    Private Sub ExploreTheSourceFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExploreTheSourceFolderToolStripMenuItem.Click
        Try
            If lstServices.SelectedItems.Count > 0 Then
                Dim sPath As String

                sPath = lstServices.SelectedItems(0).SubItems(ListCol_Services.Path).Text

                sPath = sPath.Replace("""", "")
                ' Example: C:\A\svc.exe -k x. InStr finds ".exe" at position 9, and Substring(0,
                ' 9) gives C:\A\svc. (up to the dot). The last backslash there is at position 5,
                ' so Substring(0, 4) gives C:\A. With no ".exe" in the path, Substring gets -1 and
                ' throws, and the error is logged.
                If sPath.Contains(" ") Or File.Exists(sPath) Then
                    Dim InStrPos As Integer = InStr(sPath, ".exe")
                    Dim sPathTemp As String = sPath.Substring(0, InStrPos)

                    InStrPos = InStrRev(sPathTemp, "\") - 1

                    sPath = sPath.Substring(0, InStrPos).Trim

                End If


                ' Nothing happens unless the result names an existing folder. /select then opens
                ' its parent with that folder highlighted.
                If Directory.Exists(sPath) Then
                    Shell("explorer.exe /select,""" & sPath & """", AppWinStyle.NormalFocus)
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ExploreTheSourceFolderToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub UninstallTheServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UninstallTheServiceToolStripMenuItem.Click
        Try
            If lstServices.SelectedItems.Count > 0 Then
                Dim sServiceName As String

                ' The name is read from the Name column, while the disable and enable handlers use
                ' the row's main text.
                sServiceName = lstServices.SelectedItems(0).SubItems(ListCol_Services.Name).Text

                Dim sMessage As String = ""
                sMessage = sMessage & "Use this function VERY carefully!" & vbNewLine
                sMessage = sMessage & vbNewLine
                sMessage = sMessage & "If you remove an essential service, Windows could" & vbNewLine
                sMessage = sMessage & "stop functionning properly." & vbNewLine
                sMessage = sMessage & vbNewLine
                sMessage = sMessage & "Are you sure, you want to UnInstall" & vbNewLine
                sMessage = sMessage & "The " & sServiceName & " Service?" & vbNewLine

                ' Uninstalling needs three confirmations: Yes in this box, then two
                ' ConfirmDeletion prompts. Any other answer leaves the service alone.
                If MsgBox(sMessage, vbYesNoCancel, "UnInstall " & sServiceName & " Serivce") = vbYes Then
                    If ConfirmDeletion("Are you sure?") Then
                        If ConfirmDeletion("Are you ABSOLUTELY sure?") Then
                            Dim bSuccess As Boolean
                            bSuccess = ServiceControl(sServiceName, ServiceFunction_enum.UnInstall_e, Me, "", "", "", "", "")
                            If bSuccess Then
                                RemoveSelectedServiceFromTheListByName(sServiceName)
                                MsgBox("The " & sServiceName & " Service has been Uninstalled")
                            Else
                                MsgBox("Something went wrong.")
                            End If
                            ' The list is rebuilt whether or not the uninstall succeeded.
                            RefreshTheServicesList()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "UninstallTheServiceToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub RemoveSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSelectedToolStripMenuItem.Click
        RemoveSelectedServiceFromTheList(False)
    End Sub
    ''' <summary>
    ''' Removes each row whose Name column equals sName. After each removal it writes the remaining
    ''' rows to gsXmlFile and rebuilds the service list, so the saved list no longer holds the
    ''' service.
    ''' </summary>
    Private Sub RemoveSelectedServiceFromTheListByName(sName As String)
        Try
            If lstServices.Items.Count > 0 Then
                For Each cListViewItem As ListViewItem In lstServices.Items
                    If cListViewItem.SubItems(ListCol_Services.Name).Text = sName Then
                        cListViewItem.Remove()
                        Wait(1)
                        ListViewToXML(lstServices, gsXmlFile, "Table1")

                        RefreshTheServicesList()

                    End If
                Next
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RemoveSelectedServiceFromTheListByName", ex.Message, Erl())
        End Try
    End Sub


    Private Sub lstServices_MouseUp(sender As Object, e As MouseEventArgs) Handles lstServices.MouseUp
        If lstServices.SelectedItems.Count > 0 Then
            Dim sStartup As String = lstServices.SelectedItems(0).SubItems(ListCol_Services.Startup).Text

            ' The Startup column reading "Not Found" means there is no installed service to remove, so
            ' Uninstall is disabled.
            UninstallTheServiceToolStripMenuItem.Enabled = sStartup <> "Not Found"

        End If
    End Sub


    ''' <summary>
    ''' The persisted ColapseProcessList value is CStr of a Boolean, "True" or "False". Show writes
    ''' False and Hide writes True, so the splitter state comes back on the next start.
    ''' </summary>
    Private Sub ShowProcessesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowProcessesToolStripMenuItem.Click
        SplitContainer1.Panel2Collapsed = False
        WriteIni("Settings", "ColapseProcessList", CStr(False))

    End Sub

    Private Sub HideProcessesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HideProcessesToolStripMenuItem.Click
        SplitContainer1.Panel2Collapsed = True
        WriteIni("Settings", "ColapseProcessList", CStr(True))

    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If Me.Visible Then
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a process name in frmProcessSelection, which fills sProcessName and
    ''' returns True when one was chosen. A name already in the list is ignored. Otherwise it is
    ''' added and the whole list is saved at once.
    ''' </summary>
    Private Sub AddProcessFromList()
        Try
            Dim sProcessName As String = ""
            If frmProcessSelection.LoadTheForm(sProcessName, Me) Then

                If ProcessAlreadyInTheList(sProcessName) Then

                Else
                    AddProcessToListByName(sProcessName, True)
                    SaveProcessList()

                End If

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddProcessFromList", ex.Message, Erl())
        End Try
    End Sub
    ''' <summary>
    ''' Persists lstProcesses to gsXmlFileProcesses under the table name Table1.
    ''' </summary>
    Private Sub SaveProcessList()
        Try
            ListViewToXML(lstProcesses, gsXmlFileProcesses, "Table1")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveProcessList", ex.Message, Erl())
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the watched names from storage first, then queries the running processes so the
    ''' status columns match the reloaded rows.
    ''' </summary>
    Private Sub cmdRefreshProcesses_Click(sender As Object, e As EventArgs) Handles cmdRefreshProcesses.Click
        LoadProcessList()
        RefreshProcessesList()
    End Sub

    Private Function LoadDataTableProcesses() As Boolean
        Dim bRetval As Boolean = False
        Try

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadDataTableProcesses", ex.Message, Erl())
        End Try
        Return bRetval
    End Function
    ''' <summary>
    ''' Replaces the table's rows with the list items, copying sub-items to columns by position. The
    ''' table needs at least as many columns as the list view, and each item as many sub-items.
    ''' Otherwise an exception is logged and False returns with only the rows copied so far.
    ''' </summary>
    Private Function ListViewToDataTable(ByRef MyListView As ListView, ByRef MyDT As DataTable) As Boolean
        Dim bRetval As Boolean = False
        Try
            MyDT.Rows.Clear()
            For Each cListViewItem As ListViewItem In MyListView.Items
                Dim dr As DataRow = MyDT.NewRow

                For iCol As Integer = 0 To MyListView.Columns.Count - 1
                    dr(iCol) = cListViewItem.SubItems(iCol).Text
                Next
                MyDT.Rows.Add(dr)
            Next
            bRetval = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ListViewToDataTable", ex.Message, Erl())
        End Try
        Return bRetval
    End Function
    ''' <summary>
    ''' Copies each table row onto every list item whose text equals the row's first column, column
    ''' by column. Rows without a matching item are skipped, and items without a row keep their
    ''' values.
    ''' </summary>
    Private Function DataTableToListView(ByRef MyDT As DataTable, ByRef MyListView As ListView) As Boolean
        Dim bRetval As Boolean = False
        Try
            For Each dr As DataRow In MyDT.Rows
                For Each cListViewItem As ListViewItem In MyListView.Items
                    If cListViewItem.Text = dr(0) Then
                        For iCol As Integer = 0 To MyListView.Columns.Count - 1
                            cListViewItem.SubItems(iCol).Text = dr(iCol).ToString
                        Next

                    End If
                Next

            Next
            bRetval = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DataTableToListView", ex.Message, Erl())
        End Try
        Return bRetval
    End Function
    ''' <summary>
    ''' Updates moDataTableProcesses in place from the current process list, filling Running,
    ''' Instance and ID for rows whose first column names a running process. Unmatched rows keep
    ''' their old values.
    ''' </summary>
    Private Sub RefreshProcessesDataTable()
        Try
            Dim aProcs() As Process = Process.GetProcesses
            For Each dr As DataRow In moDataTableProcesses.Rows


                Dim sProcessName As String = dr.ItemArray(0).ToString

                For Each oProcess As Process In aProcs
                    ' Process names are compared without regard to case. A name with several
                    ' running instances matches once per instance and writes the same values each
                    ' time.
                    If sProcessName.ToUpper = oProcess.ProcessName.ToUpper Then
                        dr(ListCol_Processes.Running) = "True"

                        Dim iProcCount As Integer = Process.GetProcessesByName(oProcess.ProcessName).Length


                        dr(ListCol_Processes.Instance) = iProcCount

                        If Process.GetProcessesByName(oProcess.ProcessName).Length > 1 Then
                            Dim aoInstances() As Process = Process.GetProcessesByName(oProcess.ProcessName)

                            Dim sProcIDs As String = ""
                            For Each oInstance As Process In aoInstances
                                sProcIDs = sProcIDs & oInstance.Id & ","
                            Next
                            ' Drops the trailing comma. Two instances with IDs 100 and 200 give
                            ' "100,200".
                            sProcIDs = sProcIDs.Substring(0, sProcIDs.Length - 1)
                            dr(ListCol_Processes.ID) = sProcIDs
                        Else
                            dr(ListCol_Processes.ID) = oProcess.Id
                        End If

                    End If
                Next

            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RefreshProcessesDataTable", ex.Message, Erl())
        Finally
            ' TimerProcesses is switched back on here even after an error, so the timer keeps
            ' running.
            TimerProcesses.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Recolours the rows from their current column text without querying processes. It uses the
    ''' same colour rules as RefreshProcessesList but keeps no warning count.
    ''' </summary>
    Private Sub ReformatProcessList()
        Try
            For Each cListViewItem As ListViewItem In lstProcesses.Items
                cListViewItem.BackColor = Color.LightYellow
            Next


            For Each cListViewItem As ListViewItem In lstProcesses.Items
                If cListViewItem.SubItems(ListCol_Processes.Running).Text = "True" Then
                    cListViewItem.BackColor = Color.LightGreen
                End If

                ' Any instance count above zero overrides the colour set from the Running column
                ' above.
                If MakeZeroIfNull(cListViewItem.SubItems(ListCol_Processes.Instance).Text, "") > 0 Then
                    If cListViewItem.SubItems(ListCol_Processes.Always).Text = "Yes" Then
                        cListViewItem.BackColor = Color.LightGreen
                    Else
                        cListViewItem.BackColor = Color.Aqua
                    End If

                Else
                    If cListViewItem.SubItems(ListCol_Processes.Instance).Text = "0" Then
                        cListViewItem.SubItems(ListCol_Processes.ID).Text = ""
                    End If

                    If cListViewItem.SubItems(ListCol_Processes.Instance).Text = "0" And cListViewItem.SubItems(ListCol_Processes.Always).Text = "Yes" Then
                        cListViewItem.BackColor = Color.LightPink
                    End If
                End If


            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ReformatProcessList", ex.Message, Erl())
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes every watched row from a single process snapshot, then recolours it and counts
    ''' the rows that are missing but marked Always.
    ''' </summary>
    Private Sub RefreshProcessesList()
        Try
            Dim iWarningCount As Integer = 0

            ' Each row is reset to not running with zero instances first, so a process that has
            ' exited since the last pass shows as stopped.
            For Each cListViewItem As ListViewItem In lstProcesses.Items
                cListViewItem.BackColor = Color.LightYellow

                cListViewItem.SubItems(ListCol_Processes.Running).Text = "False"
                cListViewItem.SubItems(ListCol_Processes.Instance).Text = "0"

            Next

            Dim aProcs() As Process = Process.GetProcesses
            For Each cListViewItem As ListViewItem In lstProcesses.Items
                Dim sProcessName As String = cListViewItem.Text

                For Each oProcess As Process In aProcs
                    ' ProcessName carries no ".exe" extension, so list entries must be stored
                    ' without it to match. The comparison ignores case.
                    If sProcessName.ToUpper = oProcess.ProcessName.ToUpper Then
                        cListViewItem.BackColor = Color.LightGreen
                        cListViewItem.SubItems(ListCol_Processes.Running).Text = "True"

                        Dim iProcCount As Integer = Process.GetProcessesByName(oProcess.ProcessName).Length

                        cListViewItem.SubItems(ListCol_Processes.Instance).Text = CStr(iProcCount)

                        If Process.GetProcessesByName(oProcess.ProcessName).Length > 1 Then
                            Dim aoInstances() As Process = Process.GetProcessesByName(oProcess.ProcessName)

                            Dim sProcIDs As String = ""
                            For Each oInstance As Process In aoInstances
                                sProcIDs = sProcIDs & oInstance.Id & ","
                            Next
                            sProcIDs = sProcIDs.Substring(0, sProcIDs.Length - 1)

                            cListViewItem.SubItems(ListCol_Processes.ID).Text = sProcIDs

                        Else
                            cListViewItem.SubItems(ListCol_Processes.ID).Text = CStr(oProcess.Id)
                        End If

                    End If
                Next

                ' Colours: green means running and Always is Yes, aqua means running and Always
                ' is not Yes, pink means not running and Always is Yes. Rows that stay yellow
                ' are not running and Always is not Yes.
                If MakeZeroIfNull(cListViewItem.SubItems(ListCol_Processes.Instance).Text, "") > 0 Then
                    If cListViewItem.SubItems(ListCol_Processes.Always).Text = "Yes" Then
                        cListViewItem.BackColor = Color.LightGreen
                    Else
                        cListViewItem.BackColor = Color.Aqua
                    End If

                Else
                    If cListViewItem.SubItems(ListCol_Processes.Instance).Text = "0" Then
                        cListViewItem.SubItems(ListCol_Processes.ID).Text = ""
                    End If

                    If cListViewItem.SubItems(ListCol_Processes.Instance).Text = "0" And cListViewItem.SubItems(ListCol_Processes.Always).Text = "Yes" Then
                        cListViewItem.BackColor = Color.LightPink

                        iWarningCount = iWarningCount + 1

                    End If
                End If


            Next

            ' The label shows how many Always processes are not running and turns pink when there
            ' is at least one.
            lblWarningCount.Text = CStr(iWarningCount)
            If iWarningCount = 0 Then
                lblWarningCount.BackColor = SystemColors.Control
            Else
                lblWarningCount.BackColor = Color.LightPink
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RefreshProcessesList", ex.Message, Erl())
        End Try

    End Sub



    Private Sub KillToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KillToolStripMenuItem.Click
        Try
            If lstProcesses.SelectedItems.Count > 0 Then
                ' More than one instance goes to the selection form. A single instance is killed
                ' by its ID column, which must hold exactly one number.
                If MakeZeroIfNull(lstProcesses.SelectedItems(0).SubItems(ListCol_Processes.Instance).Text, "") > 1 Then
                    frmKillProcesses.LoadTheForm(lstProcesses.SelectedItems(0).Text, Me)

                Else
                    If ConfirmDeletion("Are you sure you want to kill " & lstProcesses.SelectedItems(0).Text) Then
                        ' The ID column must hold a single number. An empty ID makes CInt throw,
                        ' and a process that has already exited makes GetProcessById throw; both
                        ' are logged.
                        Dim MyProcess As Process = Process.GetProcessById(CInt(lstProcesses.SelectedItems(0).SubItems(ListCol_Processes.ID).Text))
                        MyProcess.Kill()
                    End If

                End If
                ' Reloads the process list after either branch, including when the user declined
                ' the kill.
                LoadProcessList()
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "KillToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub cmdInsertDefault_Click(sender As Object, e As EventArgs) Handles cmdInsertDefault.Click
    End Sub

End Class
