' Handles the main form's toolbar, menu and checkbox events for the services, processes and usage
' panes, the watched-services list, and window and startup settings. Each toolbar button flips a
' checkbox, and that checkbox's CheckedChanged handler does the real work: it switches a timer,
' colors the button and collapses a SplitContainer pane. Module flags mirror the checkbox state.
' The insert menu items add fixed service names, refresh the list and save it to the XML file.
' Most handlers catch exceptions and write them to the error log under their own name instead of
' showing them.
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.AccessControl

Partial Public Class frmMain

#Region "Toolbar Buttons"
    Private Sub cmdShowingServices_Click(sender As Object, e As EventArgs) Handles cmdShowingServices.Click
        Try
            ' Setting Checked raises chkServices_CheckedChanged synchronously, so the pane and
            ' timer change before the flag is copied.
            chkServices.Checked = Not chkServices.Checked

            mbShowingServices = chkServices.Checked
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdShowingServices_Click", ex.Message, Erl)
        End Try
    End Sub
    Private Sub cmdShowingProcesses_Click(sender As Object, e As EventArgs) Handles cmdShowingProcesses.Click
        Try
            chkProcesses.Checked = Not chkProcesses.Checked

            mbShowingProcesses = chkProcesses.Checked
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdShowingProcesses_Click", ex.Message, Erl)
        End Try
    End Sub
    Private Sub cmdShowingUsage_Click(sender As Object, e As EventArgs) Handles cmdShowingUsage.Click
        Try
            ' The CheckedChanged handler runs here and sets SplitContainer2.Panel2Collapsed, so
            ' the test below already sees the new state.
            chkUsage.Checked = Not chkUsage.Checked

            mbShowingUsage = chkUsage.Checked

            ' The form shrinks or grows by the usage pane's width. For example, a form 800 wide
            ' becomes 990 when usage is shown, and the splitter is put at 800 so the left side
            ' keeps its old width.
            If SplitContainer2.Panel2Collapsed Then
                Width -= 190
            Else
                Width += 190
                SplitContainer2.SplitterDistance = Width - 190
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdShowingUsage_Click", ex.Message, Erl)
        End Try
    End Sub
    Private Sub InsertDefaultsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertDefaultsToolStripMenuItem.Click
        Try
            ' Adds a fixed set of service names. The list is then refreshed and written to
            ' gsXmlFile as table "Table1".
            AddServiceToList("AnyDesk")
            AddServiceToList("Gr-Backup-Service")
            AddServiceToList("IISADMIN")
            AddServiceToList("MSSQL$MICROSOFT##WID")
            AddServiceToList("PcToSugarService")
            AddServiceToList("SnapshotLoaderService")
            AddServiceToList("Spooler")
            AddServiceToList("wuauserv")

            ' The list is refreshed before it is saved, so the saved table holds the rows as they
            ' now appear.
            Call RefreshTheServicesList()
            Call ListViewToXML(lstServices, gsXmlFile, "Table1")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "InsertDefaultsToolStripMenuItem_Click", ex.Message, Erl)
        End Try
    End Sub
    Private Sub InsertVeeamToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertVeeamToolStripMenuItem.Click
        Try
            ' Adds another fixed set of service names, then refreshes and saves the list in the
            ' same order as the other insert items.
            AddServiceToList("MSSQL$VEEAMSQL2016")
            AddServiceToList("VeeamAWSSvc")
            AddServiceToList("VeeamAzureSvc")
            AddServiceToList("VeeamBackupCdpSvc")
            AddServiceToList("VeeamBackupRESTSvc")
            AddServiceToList("VeeamBackupSvc")
            AddServiceToList("VeeamBrokerSvc")
            AddServiceToList("VeeamCloudSvc")
            AddServiceToList("VeeamDeploySvc")
            AddServiceToList("VeeamDistributionSvc")
            AddServiceToList("VeeamExplorersRecoverySvc")
            AddServiceToList("VeeamFilesysVssSvc")
            AddServiceToList("VeeamGCPSvc")
            AddServiceToList("VeeamMountSvc")
            AddServiceToList("VeeamNFSSvc")
            AddServiceToList("VeeamTransportSvc")

            Call RefreshTheServicesList()
            Call ListViewToXML(lstServices, gsXmlFile, "Table1")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "InsertVeeamToolStripMenuItem_Click", ex.Message, Erl)
        End Try
    End Sub
    Private Sub InsertTerminalServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertTerminalServiceToolStripMenuItem.Click
        Try
            ' Adds the remote desktop and terminal service names, then refreshes and saves the
            ' list in the same way.
            AddServiceToList("TermService")
            AddServiceToList("TermServLicensing")
            AddServiceToList("tssdis")
            AddServiceToList("TScPubRPC")
            AddServiceToList("RDMS")

            Call RefreshTheServicesList()
            Call ListViewToXML(lstServices, gsXmlFile, "Table1")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "InsertTerminalServiceToolStripMenuItem_Click", ex.Message, Erl)
        End Try
    End Sub
#End Region

#Region "Checkboxes"
    Private Sub chkServices_CheckedChanged(sender As Object, e As EventArgs) Handles chkServices.CheckedChanged
        Try
            TimerServices.Enabled = chkServices.Checked

            ' IIf returns Object, and it is converted back to Color on assignment.
            cmdShowingServices.BackColor = IIf(chkServices.Checked, Color.LightGreen, SystemColors.Control)

            cmdShowingServices.Text = "Services"

            ' A SplitContainer will not collapse both panels at once: collapsing Panel1 while
            ' Panel2 is collapsed expands Panel2.
            SplitContainer1.Panel1Collapsed = Not chkServices.Checked

            Call Wait(0)

            ' When services are hidden and the processes pane is still open, or has just been
            ' forced open, the processes checkbox is checked so it matches the visible pane. Its
            ' handler then runs, and its own final test is false, so the two handlers do not loop.
            If Not chkServices.Checked And Not SplitContainer1.Panel2Collapsed Then chkProcesses.Checked = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "chkServices_CheckedChanged", ex.Message, Erl)
        End Try
    End Sub
    Private Sub chkProcesses_CheckedChanged(sender As Object, e As EventArgs) Handles chkProcesses.CheckedChanged
        Try
            TimerProcesses.Enabled = chkProcesses.Checked

            cmdShowingProcesses.BackColor = IIf(chkProcesses.Checked, Color.LightGreen, SystemColors.Control)

            cmdShowingProcesses.Text = "Processes"

            SplitContainer1.Panel2Collapsed = Not chkProcesses.Checked

            Call Wait(0)

            ' Mirror of the services rule: hiding processes while the services pane stays open
            ' checks the services box.
            If Not chkProcesses.Checked And Not SplitContainer1.Panel1Collapsed Then chkServices.Checked = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "chkProcesses_CheckedChanged", ex.Message, Erl)
        End Try
    End Sub
    Private Sub chkUsage_CheckedChanged(sender As Object, e As EventArgs) Handles chkUsage.CheckedChanged
        Try
            cmdShowingUsage.BackColor = IIf(chkUsage.Checked, Color.LightGreen, SystemColors.Control)

            cmdShowingUsage.Text = "Usage"

            SplitContainer2.Panel2Collapsed = Not chkUsage.Checked

            ' In a single-line If, both statements after Else belong to Else. The usage timer runs
            ' only when usage is shown, the stop button is visible and the go button is hidden. In
            ' every other case the timer stops and the readouts are cleared.
            If chkUsage.Checked And cmdStatStop.Visible And Not cmdGo.Visible Then TimerUsage.Enabled = True Else TimerUsage.Enabled = False : ClearUsage()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "chkUsage_CheckedChanged", ex.Message, Erl)
        End Try
    End Sub
#End Region

    Private Sub cmdTimerUsage_Click(sender As Object, e As EventArgs) Handles cmdTimerUsage.Click
        Try
            Dim lResult As Integer

            ' Only a positive result is applied. For example, entering 5 saves "5" under
            ' Settings/miUsageRefresh, and the countdown restarts from 5. Cancelling or entering
            ' zero changes nothing.
            lResult = MakeZeroIfNull(InputBox("Number of Seconds Between Refresh", , CStr(miUsageRefresh)), "")

            If lResult > 0 Then
                Call WriteIni("Settings", "miUsageRefresh", CStr(lResult))

                miUsageRefresh = lResult
                miUsageSeconds = miUsageRefresh
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdTimerUsage_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub ClearUsage()
        Try
            lblCpu.Text = "Cpu Usage: "
            ProgCpu.Value = 0
            lblMemory.Text = "Memory: "
            ProgMemory.Value = 0
            lblVirtual.Text = "Page File: "
            ProgVirtual.Value = 0
            lblNetworkDownload.Text = "Network Download: "
            ProgNetworkDownload.Value = 0
            lblNetworkUpload.Text = "Network Upload: "
            ProgNetworkUpload.Value = 0
            lblHddActivity.Text = "Hard Drive Activity: "
            ProgHddActivity.Value = 0

            ' Status strip items are found by name, so only items whose names contain these
            ' markers are reset.
            For Each item In StatusStrip.Items
                ' InStr is 1-based, so the text is cut just after the first backslash. For
                ' example, "C:\ 45%" gives position 3 and keeps "C:\". Text with no backslash
                ' gives 0 and becomes empty.
                If item.Name.ToString.Contains("DriveLabel") Then item.Text = item.Text.ToString.Substring(0, InStr(item.Text.ToString, "\"))
                If item.Name.ToString.Contains("ProgressBar-") Then item.value = 0
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ClearUsage", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        ' End stops the whole application, but only when DownloadAndUpdate reports True.
        If DownloadAndUpdate() Then End

    End Sub

    Private Sub cmdOnTop_Click(sender As Object, e As EventArgs) Handles cmdOnTop.Click
        Try
            ' State is taken from mbOnTop rather than from TopMost, so the flag, the form, the
            ' label and the button color change together.
            If mbOnTop Then
                mbOnTop = False
                TopMost = False
                lblOnTop.Text = "No"
                cmdOnTop.BackColor = SystemColors.Control
            Else
                mbOnTop = True
                TopMost = True
                lblOnTop.Text = "Yes"
                cmdOnTop.BackColor = Color.LightGreen
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdOnTop_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdPutInStartup_Click(sender As Object, e As EventArgs) Handles cmdPutInStartup.Click
        Try
            CreateAutoStartTask()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdPutInStartup_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdDeleteScheduleTask_Click(sender As Object, e As EventArgs) Handles cmdDeleteScheduleTask.Click
        Dim lsDummy As String = ""

        DeleteAutoStartTask(lsDummy, "")
    End Sub

    Private Sub DefaultServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefaultServerToolStripMenuItem.Click
        ' Selects every row, then removes all selected rows, which empties the list before the two
        ' standard sets are inserted.
        SelectUnselectListViewItems(lstServices, True)

        RemoveSelectedServiceFromTheList(True)

        ' The insert handlers ignore sender and e, so Nothing is passed. Each one refreshes and
        ' saves the list again.
        InsertDefaultsToolStripMenuItem_Click(Nothing, Nothing)
        InsertTerminalServiceToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdResizeHeight_Click(sender As Object, e As EventArgs) Handles cmdResizeHeight.Click
        ' The services pane is sized to its list first. Fixing Panel1 then makes later form
        ' resizing change only the processes pane, and the form height is computed from Panel1's
        ' new height.
        ResizePanelsWithListview(SplitContainer1, lstServices)

        SplitContainer1.FixedPanel = FixedPanel.Panel1

        ResizeFormWithListview(Me, lstProcesses, SplitContainer1.Panel1.Height)

        ' The resulting size and position are saved.
        SaveFormPosition(Me)
    End Sub

    Private Sub GainAccessToServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GainAccessToServiceToolStripMenuItem.Click
        Dim lsOutput As String
        Try

            If lstServices.SelectedItems.Count > 0 Then

                Dim lsServiceName As String

                ' Only the first selected row is used; the Name column is the row's own text, the
                ' service name.
                lsServiceName = lstServices.SelectedItems(0).SubItems(ListCol_Services.Name).Text

                lsOutput = ""

                ' Quotes are stripped from the name so it cannot break out of the quoted argument
                ' to sc.exe. The command replaces the service's whole security descriptor with the
                ' fixed SDDL string that follows. Output comes back in lsOutput and is shown only
                ' when the call returns True.
                If RunMyProcessAndReturnText("sc.exe", "sdset """ & lsServiceName.Replace("""", "") & """ D:(A;;CCLCSWLORC;;;AU)(A;;CCDCLCSWRPWPDTLOCRSDRCWDWO;;;BA)(A;;CCDCLCSWRPWPDTLOCRSDRCWDWO;;;SY)(A;;CCLCSWLORC;;;BU)S:(AU;FA;CCDCLCSWRPWPDTLOCRSDRCWDWO;;;WD)", lsOutput) Then

                    MsgBox(lsOutput)

                End If

            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "GainAccessToServiceToolStripMenuItem_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub FullServiceINFOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullServiceINFOToolStripMenuItem.Click
        ' Only the first selected row is examined.
        If lstServices.SelectedItems.Count > 0 Then
            ' The Startup column reading "Not Found" marks a service that was not found, so no detail form
            ' is opened for it.
            If lstServices.SelectedItems(0).SubItems(ListCol_Services.Startup).Text = "Not Found" Then
                MsgBox("Service Is Not Fount")
            Else
                ' The row's own text, its first column, is passed as the service name, with this
                ' form passed as the second argument.
                Call frmServiceFullInfo.LoadTheForm(lstServices.SelectedItems(0).Text, Me)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components holds designer-created components and is Nothing when the designer
            ' created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
