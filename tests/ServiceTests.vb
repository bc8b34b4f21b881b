Imports System.ServiceProcess

''' <summary>
''' The services pane, on stand-in services that each test makes and removes.
''' </summary>
Public Class ServiceTests

    ''' <summary>
    ''' ServiceController asks the service manager to start the service and is disposed afterwards.
    ''' It does not wait for the service to reach Running.
    ''' </summary>
    Private Shared Sub StartService(ByVal sName As String)
        Using oService As New ServiceController(sName)
            oService.Start()
        End Using
    End Sub

    ''' <summary>Opens frmMain on these services and waits for its first refresh.</summary>
    Private Shared Function StartMainOn(ParamArray asNames As String()) As frmMain
        WriteServiceList(asNames)
        Dim frm As frmMain = StartMain()
        ' Unlike the process pane, this first checks that the list has a row before it reads row
        ' 0.
        WaitFor(Function() frm.lstServices.Items.Count > 0 AndAlso frm.lstServices.Items(0).SubItems(1).Text <> "N/A", "the first refresh")
        Return frm
    End Function

    ''' <summary>
    ''' The status form is not shown as a dialog, so it is found among the open forms. The last one
    ''' is taken, or Nothing when none is open.
    ''' </summary>
    Private Shared Function StatusForm() As frmServiceStatus
        Return Application.OpenForms.OfType(Of frmServiceStatus).LastOrDefault
    End Function

    Public Sub TimedRefreshColoursEachService()
        ' The start modes auto, demand and disabled should show as Automatic, Manual and Disabled.
        ' MakeService returns the folder that holds the service's worker.exe.
        Dim sFolder As String = MakeService("runsvc", "auto")
        MakeService("stopsvc", "demand")
        MakeService("offsvc", "disabled")
        StartService("runsvc")

        ' nosuchsvc is never created, so it shows as a service that cannot be found.
        Dim frm As frmMain = StartMainOn("runsvc", "stopsvc", "offsvc", "nosuchsvc")
        ' Two warnings come from the stopped stopsvc and the missing nosuchsvc. The disabled
        ' offsvc is shown in yellow and is not counted.
        WaitFor(Function() frm.lblServicesWarningCount.Text = "2", "two warnings")

        Dim oRun As ListViewItem = Row(frm.lstServices, "runsvc")
        ' Columns 1 to 4 are running, startup, the path with forward slashes turned to backslashes
        ' plus worker.exe's argument 600, and the log-on column. The log-on column reads "Not
        ' Showing" until Show Log On As is used.
        Same("True|Automatic|" & sFolder.Replace("/", "\") & "\worker.exe 600|Not Showing", String.Join("|", oRun.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Take(4).Select(Function(s) s.Text)), "running service's columns")
        Same(Color.LightGreen, oRun.BackColor, "running colour")
        Same("False|Manual", Row(frm.lstServices, "stopsvc").SubItems(1).Text & "|" & Row(frm.lstServices, "stopsvc").SubItems(2).Text, "stopped service's columns")
        Same(Color.LightPink, Row(frm.lstServices, "stopsvc").BackColor, "stopped colour")
        Same(Color.LightYellow, Row(frm.lstServices, "offsvc").BackColor, "disabled colour")
        Same("Disabled", Row(frm.lstServices, "offsvc").SubItems(2).Text, "disabled startup")
        Same(Color.LightPink, Row(frm.lstServices, "nosuchsvc").BackColor, "missing service's colour")
        Same("Not Found", Row(frm.lstServices, "nosuchsvc").SubItems(2).Text, "missing service's startup")
        Same(Color.LightPink, frm.lblServicesWarningCount.BackColor, "warning label colour")
        ' After refreshes start, lblStatus counts down the seconds to the next one.
        Check(IsNumeric(frm.lblStatus.Text), "a countdown, not " & frm.lblStatus.Text)
    End Sub

    Public Sub RefreshButtonsAndIntervalTakeEffect()
        MakeService("refsvc", "demand")
        Dim frm As frmMain = StartMainOn("refsvc")
        Answer(Typed("30"))
        frm.cmdTimerServices.PerformClick()
        ' Line endings are normalised so that the whole file compares as one line: the section and
        ' this single key.
        Same("[Settings]|miServicesRefresh=30", SettingsIni.Replace(vbCr, "").Trim.Replace(vbLf, "|"), "Settings.ini")

        StartService("refsvc")
        Pump(1.5)
        ' The service is now running, but no timed refresh can fall inside 1.5 seconds of a
        ' 30-second interval.
        Same("False", Row(frm.lstServices, "refsvc").SubItems(1).Text, "no refresh within 30 s")
        frm.cmdRefresh.PerformClick()
        Same("True", Row(frm.lstServices, "refsvc").SubItems(1).Text, "refreshed by the button")

        ' Ending the service's process stops it without the service manager's help. The menu
        ' refresh must then show False within 3 seconds.
        Process.GetProcessById(ServicePid("refsvc")).Kill()
        frm.RefreshToolStripMenuItem.PerformClick()
        WaitFor(Function() Row(frm.lstServices, "refsvc").SubItems(1).Text = "False", "a refresh from the menu", 3)
        CheckDialogsDone()
    End Sub

    Public Sub ShowLogOnAsReadsWmi()
        MakeService("logsvc", "auto")
        ' sc sets the account the service logs on as, which the WMI columns should then report.
        Sc("config", "logsvc", "obj=", "WORKGROUP\runner", "password=", "secret")
        StartService("logsvc")
        Dim frm As frmMain = StartMainOn("logsvc")

        frm.cmdShowLogOnAs.PerformClick()
        Same(Color.LightGreen, frm.cmdShowLogOnAs.BackColor, "button colour")
        Dim oRow As ListViewItem = Row(frm.lstServices, "logsvc")
        ' Read through WMI, the startup column shows Auto rather than Automatic, and column 4
        ' holds the log-on account.
        Same("True|Auto|WORKGROUP\runner", oRow.SubItems(1).Text & "|" & oRow.SubItems(2).Text & "|" & oRow.SubItems(4).Text, "columns read from WMI")
        Check(oRow.SubItems(3).Text.EndsWith("\worker.exe 600"), "the path name, not " & oRow.SubItems(3).Text)
    End Sub

    Public Sub SelectServicesSavesTheTickedOnes()
        MakeService("selone")
        MakeService("seltwo")
        Dim frm As frmMain = StartMain()
        Dim sFound As String = ""
        Answer(Sub(f)
                   Dim oSelection As frmServiceSelection = CType(f, frmServiceSelection)
                   Same("Service Selection", oSelection.Text, "title")
                   oSelection.txtFind.Text = "seltwo"
                   ' Enter in the find box selects the matching row. Sub-item 3 of the selection
                   ' list holds the display name.
                   Raise(oSelection.txtFind, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   sFound = oSelection.ListView1.SelectedItems(0).Text & "|" & oSelection.ListView1.SelectedItems(0).SubItems(3).Text
                   Row(oSelection.ListView1, "selone").Checked = True
                   ' Clear Selection drops the tick on selone, so only seltwo is ticked when
                   ' Select is pressed.
                   oSelection.cmdClearSelection.PerformClick()
                   Check(oSelection.ListView1.CheckedItems.Count = 0, "no ticks after Clear Selection")
                   Row(oSelection.ListView1, "seltwo").Checked = True
                   oSelection.cmdSelect.PerformClick()
               End Sub)
        frm.cmdSelectServices.PerformClick()
        CheckDialogsDone()

        Same("seltwo|seltwo Display", sFound, "the row found")
        Same("seltwo", String.Join(",", frm.lstServices.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)), "services listed")
        Same("seltwo", ReadList("ServiceList.xml").Single.Split("|"c)(0), "ServiceList.xml")
    End Sub

    Public Sub PresetsAddNamesAndDefaultServerReplacesTheList()
        Dim frm As frmMain = StartMainOn("keepme")
        frm.InsertDefaultsToolStripMenuItem.PerformClick()
        ' Insert Defaults keeps keepme and appends the eight defaults after it, then saves the
        ' list.
        Same("keepme,AnyDesk,Gr-Backup-Service,IISADMIN,MSSQL$MICROSOFT##WID,PcToSugarService,SnapshotLoaderService,Spooler,wuauserv", String.Join(",", ReadList("ServiceList.xml").Select(Function(r) r.Split("|"c)(0))), "saved after Insert Defaults")
        ' Spooler's startup column has been filled, so the list was refreshed after the insert.
        Same("Not Found", Row(frm.lstServices, "Spooler").SubItems(2).Text, "refreshed")

        frm.DefaultServerToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        Dim asSaved As String() = ReadList("ServiceList.xml").Select(Function(r) r.Split("|"c)(0)).ToArray
        ' Default Server does not append: it replaces the list with 13 names, dropping keepme.
        Same(13, asSaved.Length, "services saved after Default Server")
        Check(Not asSaved.Contains("keepme") And asSaved.Contains("TermService") And asSaved.Contains("wuauserv"), "the defaults and terminal services in place of the list")
    End Sub

    Public Sub StartStopAndRestartThroughTheStatusForm()
        MakeService("ctlsvc", "demand")
        Dim frm As frmMain = StartMainOn("ctlsvc")
        SelectRow(frm.lstServices, "ctlsvc")

        ' Start opens the status form, and by the time the click returns the service has a
        ' process.
        frm.StartToolStripMenuItem.PerformClick()
        Check(ServicePid("ctlsvc") > 0, "the service running")
        Dim oStatus As frmServiceStatus = StatusForm()
        ' Right after Start, the status form shows the names, the Running state and "Done".
        Same("ctlsvc|ctlsvc Display|Running|Done", oStatus.txtName.Text & "|" & oStatus.txtDisplayName.Text & "|" & oStatus.txtState.Text & "|" & oStatus.lblStatus.Text, "status form")
        WaitFor(Function() oStatus.txtStatus.Text = "Running", "the live status")
        ' The status form opened by Start closes itself, within the 8 seconds allowed.
        WaitFor(Function() oStatus.IsDisposed, "the status form to close itself", 8)
        Dim iFirst As Integer = ServicePid("ctlsvc")

        frm.RestartToolStripMenuItem.PerformClick()
        ' Restart must give a new process id and end the old process.
        Check(ServicePid("ctlsvc") > 0 And ServicePid("ctlsvc") <> iFirst And Not Running(iFirst), "a new process after Restart")
        frm.StopToolStripMenuItem.PerformClick()
        Same(0, ServicePid("ctlsvc"), "no process after Stop")
    End Sub

    Public Sub DoubleClickOpensTheStatusFormWithItsOwnButtons()
        MakeService("dblsvc", "demand")
        Dim frm As frmMain = StartMainOn("dblsvc")
        SelectRow(frm.lstServices, "dblsvc")
        ' A double-click only opens the status form; the service stays stopped with process id 0.
        Raise(frm.lstServices, "OnDoubleClick", EventArgs.Empty)
        Dim oStatus As frmServiceStatus = StatusForm()
        Same(0, ServicePid("dblsvc"), "nothing done on opening")

        oStatus.cmdStart.PerformClick()
        ' Kill is enabled only while the service runs, together with the green status box.
        WaitFor(Function() oStatus.cmdKill.Enabled And oStatus.txtStatus.BackColor = Color.LightGreen, "Kill enabled for the running service")
        Same(CStr(ServicePid("dblsvc")), oStatus.txtProcessID.Text, "process id shown")
        oStatus.cmdRestart.PerformClick()
        WaitFor(Function() oStatus.txtProcessID.Text = CStr(ServicePid("dblsvc")), "the new process id")
        oStatus.cmdKill.PerformClick()
        ' After Kill the status reads Stopped and Kill is disabled again.
        WaitFor(Function() oStatus.txtStatus.Text = "Stopped" And Not oStatus.cmdKill.Enabled, "the killed service stopped")
        oStatus.cmdStart.PerformClick()
        oStatus.cmdStop.PerformClick()
        Same(0, ServicePid("dblsvc"), "no process after Stop")
        ' The id box is blanked first, so that "0" afterwards proves Refresh read the id again.
        oStatus.txtProcessID.Text = ""
        oStatus.cmdRefresh.PerformClick()
        Same("0", oStatus.txtProcessID.Text, "process id read again")
        ' Unlike the form opened by Start, the form opened by a double-click stays open past 6
        ' seconds.
        Pump(6)
        Check(Not oStatus.IsDisposed, "the form left open")
    End Sub

    Public Sub FullServiceInfoListsTheWmiProperties()
        MakeService("infosvc", "demand")
        ' sc sets the description so that the info form has a known text to list.
        Sc("description", "infosvc", "Does the info")
        Dim frm As frmMain = StartMainOn("infosvc")
        SelectRow(frm.lstServices, "infosvc")
        Dim asShown As String() = Nothing
        Answer(Sub(f)
                   asShown = CType(f, frmServiceFullInfo).ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text).ToArray
                   f.Close()
               End Sub)
        frm.FullServiceINFOToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        ' Only these properties are required; the form may list others beside them.
        For Each sProperty As String In {"Name=infosvc", "DisplayName=infosvc Display", "Description=Does the info", "StartMode=Manual", "State=Stopped", "Started=False", "ProcessId=0", "StartName=LocalSystem", "Status=OK"}
            Check(asShown.Contains(sProperty), sProperty & " among " & String.Join(", ", asShown))
        Next
    End Sub

    Public Sub DisableStopsAndEnableStartsTheService()
        MakeService("offon", "auto")
        StartService("offon")
        Dim frm As frmMain = StartMainOn("offon")
        SelectRow(frm.lstServices, "offon")

        ' Disable stops the service and sets its registry Start value to 4, the value Windows uses
        ' for a disabled service.
        frm.DisableTheServiceToolStripMenuItem.PerformClick()
        Same(0, ServicePid("offon"), "no process after Disable")
        Using oKey As RegistryKey = ServiceKey("offon")
            Same(4, oKey.GetValue("Start"), "start type after Disable")
        End Using
        WaitFor(Function() Row(frm.lstServices, "offon").BackColor = Color.LightYellow, "the disabled colour")
        ' A disabled service raises no warning, so the count drops to 0.
        Same("0", frm.lblServicesWarningCount.Text, "warnings for a disabled service")

        SelectRow(frm.lstServices, "offon")
        ' Enable sets Start back to 2, the value for automatic start, and starts the service.
        frm.EnableTheServiceToolStripMenuItem.PerformClick()
        Check(ServicePid("offon") > 0, "the service running after Enable")
        Using oKey As RegistryKey = ServiceKey("offon")
            Same(2, oKey.GetValue("Start"), "start type after Enable")
        End Using
        ' The colour is checked without a wait, so Enable refreshes the row itself.
        Same(Color.LightGreen, Row(frm.lstServices, "offon").BackColor, "the running colour")
    End Sub

    Public Sub RemoveSelectedAsksThenSaves()
        Dim frm As frmMain = StartMainOn("gone", "kept")
        SelectRow(frm.lstServices, "gone")
        ' Answering No must leave both rows in ServiceList.xml.
        Answer(Reply(DialogResult.No))
        frm.RemoveSelectedToolStripMenuItem.PerformClick()
        Same(2, ReadList("ServiceList.xml").Length, "rows after No")

        SelectRow(frm.lstServices, "gone")
        Answer(Reply(DialogResult.Yes))
        frm.RemoveSelectedToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        Same("kept", ReadList("ServiceList.xml").Single.Split("|"c)(0), "ServiceList.xml")
        Same("kept", frm.lstServices.Items.Cast(Of ListViewItem).Single.Text, "services listed")
    End Sub

    Public Sub ExploreTheSourceFolderSelectsItInExplorer()
        Dim sFolder As String = MakeService("explsvc")
        Dim frm As frmMain = StartMainOn("explsvc")
        SelectRow(frm.lstServices, "explsvc")
        frm.ExploreTheSourceFolderToolStripMenuItem.PerformClick()
        ' The command log must record explorer selecting the service's folder, written with
        ' backslashes.
        WaitFor(Function() CommandsLog.Contains("explorer.exe selects " & sFolder.Replace("/", "\")), "explorer to select " & sFolder)
    End Sub

    Public Sub UninstallAsksThreeTimesThenDeletesTheService()
        MakeService("unsvc", "auto")
        StartService("unsvc")
        Dim iProcessId As Integer = ServicePid("unsvc")
        Dim frm As frmMain = StartMainOn("unsvc", "other")
        SelectRow(frm.lstServices, "unsvc")
        ' Yes to the first question and No to the second stop the uninstall. The registry key must
        ' remain and the process must still run.
        Answer(Reply(DialogResult.Yes), Reply(DialogResult.No))
        frm.UninstallTheServiceToolStripMenuItem.PerformClick()
        Check(ServiceKey("unsvc") IsNot Nothing And Running(iProcessId), "the service kept after a No")

        ' Three Yes answers go through all three questions, and OK closes the final message.
        Answer(Reply(DialogResult.Yes), Reply(DialogResult.Yes), Reply(DialogResult.Yes), Reply(DialogResult.OK))
        frm.UninstallTheServiceToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        Same("The unsvc Service has been Uninstalled", Shown.Last, "the last message")
        Check(ServiceKey("unsvc") Is Nothing And Not Running(iProcessId), "the service stopped and deleted")
        ' The uninstalled service is also removed from the saved list, leaving only other.
        Same("other", String.Join(",", ReadList("ServiceList.xml").Select(Function(r) r.Split("|"c)(0))), "ServiceList.xml")
    End Sub

    Public Sub GainAccessShowsScsAnswer()
        MakeService("sdsvc")
        Dim frm As frmMain = StartMainOn("sdsvc")
        SelectRow(frm.lstServices, "sdsvc")
        Answer(Reply(DialogResult.OK))
        frm.GainAccessToServiceToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        ' The message box shows sc's output, compared here without surrounding white space.
        Same("[SC] SetServiceObjectSecurity SUCCESS", Shown.Single.Trim, "sc's answer")
        Using oKey As RegistryKey = ServiceKey("sdsvc")
            ' The service's Security value is read as text, and it must begin with this SDDL
            ' string.
            Check(CStr(oKey.GetValue("Security")).StartsWith("D:(A;;CCLCSWLORC;;;AU)"), "the security descriptor set")
        End Using
    End Sub

    Public Sub ColumnWidthsAreSavedReadBackAndReset()
        Dim frm As frmMain = StartMain()
        ' The width is set in code, saved with the menu item, then read back after a restart.
        frm.lstServices.Columns(0).Width = 123
        frm.SaveColumWidthsToolStripMenuItem.PerformClick()
        CloseMain()
        frm = StartMain()
        Same(123, frm.lstServices.Columns(0).Width, "width read back")

        Answer(Reply(DialogResult.Yes))
        frm.mnuResetListColumnWidths.PerformClick()
        CheckDialogsDone()
        ' Resetting the widths deletes the whole Settings key under the VB and VBA Program
        ' Settings path where they are kept.
        Check(Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings\ServiceCheck\Settings") Is Nothing, "the saved widths deleted")
    End Sub

    Public Sub WindowsServicesButtonOpensTheConsole()
        StartMain().cmdWindowsServices.PerformClick()
        ' The button must run mmc.exe with the services.msc snap-in, as recorded in the command
        ' log.
        WaitFor(Function() CommandsLog.Contains("mmc.exe opens the snap-in services.msc"), "the services console")
    End Sub
End Class
