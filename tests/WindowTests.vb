''' <summary>
''' The window and the usage pane.
''' </summary>
Public Class WindowTests

    Public Sub CloseSavesTheWindowAndTheNextStartReadsItBack()
        ' The services list gets one entry so that the list has a column to size and a row to
        ' save.
        WriteServiceList("one")
        Dim frm As frmMain = StartMain()
        ' The usage pane is hidden before closing, so the save should write chkUsage=False and the
        ' next start should open with that pane collapsed.
        frm.cmdShowingUsage.PerformClick()
        frm.Height = 420
        frm.SplitContainer1.SplitterDistance = 150
        frm.lstServices.Columns(1).Width = 77
        ' Pane flags go to Settings.ini, while the height is read back through GetSetting under
        ' FormPosition, so the close writes to both stores.
        CloseMain()
        Check(SettingsIni.Contains("chkServices=True") And SettingsIni.Contains("chkProcesses=True") And SettingsIni.Contains("chkUsage=False"), "the panes in Settings.ini")
        Same("420", GetSetting("ServiceCheck", "FormPosition", "frmMain_Height"), "height saved")

        ' A second start reads the same saved values, so each size set above must come back
        ' unchanged.
        frm = StartMain()
        Same(420, frm.Height, "height read back")
        Same(150, frm.SplitContainer1.SplitterDistance, "splitter read back")
        Same(77, frm.lstServices.Columns(1).Width, "column width read back")
        Check(frm.SplitContainer2.Panel2Collapsed And Not frm.chkUsage.Checked, "the usage pane hidden")
    End Sub

    Public Sub PaneButtonsShowAndHideTheirPanes()
        Dim frm As frmMain = StartMain()
        ' Each pane button toggles its pane: the first click collapses the pane and stops its
        ' timer, and the second click shows the pane and restarts the timer.
        frm.cmdShowingProcesses.PerformClick()
        Check(frm.SplitContainer1.Panel2Collapsed And Not frm.TimerProcesses.Enabled, "the processes pane hidden, its timer stopped")
        Same(SystemColors.Control, frm.cmdShowingProcesses.BackColor, "button colour")
        frm.cmdShowingProcesses.PerformClick()
        Check(Not frm.SplitContainer1.Panel2Collapsed And frm.TimerProcesses.Enabled, "the processes pane shown")
        frm.cmdShowingServices.PerformClick()
        Check(frm.SplitContainer1.Panel1Collapsed And Not frm.TimerServices.Enabled, "the services pane hidden")
        frm.cmdShowingServices.PerformClick()
        Check(Not frm.SplitContainer1.Panel1Collapsed And frm.TimerServices.Enabled And frm.cmdShowingServices.BackColor = Color.LightGreen, "the services pane shown")

        ' The width is taken before hiding, because the usage pane must take exactly 190 off the
        ' form's width and give the same 190 back.
        Dim iWidth As Integer = frm.Width
        frm.cmdShowingUsage.PerformClick()
        Check(frm.SplitContainer2.Panel2Collapsed And frm.Width = iWidth - 190, "the usage pane hidden, the form narrower")
        frm.cmdShowingUsage.PerformClick()
        Check(Not frm.SplitContainer2.Panel2Collapsed And frm.Width = iWidth, "the usage pane shown")
    End Sub

    Public Sub OnTopToggles()
        Dim frm As frmMain = StartMain()
        frm.cmdOnTop.PerformClick()
        Check(frm.TopMost And frm.lblOnTop.Text = "Yes" And frm.cmdOnTop.BackColor = Color.LightGreen, "on top")
        frm.cmdOnTop.PerformClick()
        Check(Not frm.TopMost And frm.lblOnTop.Text = "No", "not on top")
    End Sub

    Public Sub ResizeHeightFitsThePanesToTheLists()
        WriteServiceList("s1", "s2", "s3")
        WriteProcessList("p1:Yes", "p2:Yes")
        Dim frm As frmMain = StartMain()
        ' With three services and two processes, resizing must make the last row of each list
        ' visible.
        frm.cmdResizeHeight.PerformClick()
        For Each oList As ListView In {frm.lstServices, frm.lstProcesses}
            Check(IsListViewItemInsideVisibleListView(oList.Items(oList.Items.Count - 1)), "the last row of " & oList.Name & " in view")
        Next
        ' The services splitter must end below 267 once its pane is fitted to three rows.
        Check(frm.SplitContainer1.SplitterDistance < 267, "the services pane shrunk to its list, not " & frm.SplitContainer1.SplitterDistance)
        Same(CStr(frm.Height), GetSetting("ServiceCheck", "FormPosition", "frmMain_Height"), "height saved")
    End Sub

    Public Sub UsageGoRefreshesTheCountersAndStopClearsThem()
        Dim frm As frmMain = StartMain()
        ' The typed answer "1" is queued for the dialog opened by cmdTimerUsage, and
        ' CheckDialogsDone confirms that the dialog took it.
        Answer(Typed("1"))
        frm.cmdTimerUsage.PerformClick()
        CheckDialogsDone()
        Check(SettingsIni.Contains("miUsageRefresh=1"), "the interval in Settings.ini")
        ' Status strip items for a drive are found by names that end with the drive, here "/".
        Dim oDrive As ToolStripItem = frm.StatusStrip.Items("DriveLabel-/")
        Dim oBar As ToolStripProgressBar = CType(frm.StatusStrip.Items("ProgressBar-/"), ToolStripProgressBar)

        frm.cmdGo.PerformClick()
        Check(frm.cmdStatStop.Visible And Not frm.cmdGo.Visible, "Stop offered")
        WaitFor(Function() oBar.Value > 0, "the drive bar filled", 5)
        ' In Like, # matches one digit and * matches any run, so "/12 GB / 50 GB" passes while "/
        ' / " fails.
        Check(oDrive.Text Like "/#* / #*", "the drive's used and total sizes, not " & oDrive.Text)
        Check(frm.lblMemory.Text Like "Memory: #* / #*", "the memory, not " & frm.lblMemory.Text)
        Check(frm.lblCpu.Text Like "Cpu Usage: #*", "the CPU, not " & frm.lblCpu.Text)
        For Each sLabel As String In {frm.lblVirtual.Text, frm.lblNetworkDownload.Text, frm.lblNetworkUpload.Text, frm.lblHddActivity.Text}
            Check(sLabel Like "*: #*", "a reading in " & sLabel)
        Next
        ' If the error log exists, its text goes into the failure message.
        Check(Not File.Exists(BinFile("ErrorLog.txt")), "no error logged, but: " & If(File.Exists(BinFile("ErrorLog.txt")), File.ReadAllText(BinFile("ErrorLog.txt")), ""))

        frm.cmdStatStop.PerformClick()
        Check(frm.cmdGo.Visible And Not frm.TimerUsage.Enabled, "Go offered again, the timer stopped")
        ' After Stop, the labels keep only their prefixes and both bars read 0; joining the values
        ' with "|" lets one comparison cover all four.
        Same("Cpu Usage: |Memory: |0|0", frm.lblCpu.Text & "|" & frm.lblMemory.Text & "|" & frm.ProgMemory.Value & "|" & oBar.Value, "the pane cleared")
    End Sub
End Class
