''' <summary>
''' The processes pane, on copies of sleep that each test starts under names of its
''' own.
''' </summary>
Public Class ProcessTests

    ''' <summary>Opens frmMain on these rows ("name:Yes") and waits for the first refresh.</summary>
    Private Shared Function StartMainOn(ParamArray asRows As String()) As frmMain
        ' Rows use the form "name:Yes" or "name:No", where the flag says whether the process
        ' should always run. They are written before StartMain so that the form loads them when it
        ' starts.
        WriteProcessList(asRows)
        Dim frm As frmMain = StartMain()
        ' Column 1 reads "N/A" until the first timed pass has filled it. A saved row keeps that
        ' text, as in "pickme|N/A|0||Yes". Only row 0 is checked, so callers must pass at least
        ' one row.
        WaitFor(Function() frm.lstProcesses.Items(0).SubItems(1).Text <> "N/A", "the first refresh")
        Return frm
    End Function

    ''' <summary>
    ''' Joins the row texts of lstProcesses in list order with commas. For example, the rows listed
    ''' and newproc give "listed,newproc".
    ''' </summary>
    Private Shared Function Names(ByVal frm As frmMain) As String
        Return String.Join(",", frm.lstProcesses.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Function

    Public Sub TimedRefreshCountsAndColoursEachProcess()
        ' Two copies under one name should give an instance count of 2 and two ids. The single
        ' copy under another name should give one id.
        Dim aiTwo As Integer() = {StartProcess("twoinst").Id, StartProcess("twoinst").Id}
        Dim iOne As Integer = StartProcess("oneinst").Id
        ' The four rows cover each pair of running or missing with Yes or No, and that pair
        ' decides the row colour.
        Dim frm As frmMain = StartMainOn("twoinst:Yes", "oneinst:No", "absent:Yes", "absentno:No")
        ' Only absent:Yes is a missing process that should always run. absentno is missing but
        ' marked No, and oneinst is running, so the count is 1.
        WaitFor(Function() frm.lblWarningCount.Text = "1", "one warning")

        Dim oTwo As ListViewItem = Row(frm.lstProcesses, "twoinst")
        Same("True|2", oTwo.SubItems(1).Text & "|" & oTwo.SubItems(2).Text, "running and instances")
        ' Column 3 holds the ids separated by commas in no fixed order. Both sides are parsed and
        ' sorted before they are compared.
        Same(String.Join(",", aiTwo.OrderBy(Function(i) i)), String.Join(",", oTwo.SubItems(3).Text.Split(","c).Select(Function(s) CInt(s)).OrderBy(Function(i) i)), "process ids")
        Same(Color.LightGreen, oTwo.BackColor, "colour of a running process that should always run")
        Same(CStr(iOne), Row(frm.lstProcesses, "oneinst").SubItems(3).Text, "a single process id")
        Same(Color.Aqua, Row(frm.lstProcesses, "oneinst").BackColor, "colour of a running process not always needed")
        ' A process with no instance shows False, a count of 0 and an empty id column.
        Same("False|0|", Row(frm.lstProcesses, "absent").SubItems(1).Text & "|" & Row(frm.lstProcesses, "absent").SubItems(2).Text & "|" & Row(frm.lstProcesses, "absent").SubItems(3).Text, "a process not running")
        Same(Color.LightPink, Row(frm.lstProcesses, "absent").BackColor, "colour of a missing process that should always run")
        Same(Color.LightYellow, Row(frm.lstProcesses, "absentno").BackColor, "colour of a missing process not always needed")
        Same(Color.LightPink, frm.lblWarningCount.BackColor, "warning label colour")
    End Sub

    Public Sub RefreshButtonAndIntervalTakeEffect()
        Dim frm As frmMain = StartMainOn("later:Yes")
        ' The answer is set before the click, because the interval button prompts for a number of
        ' seconds.
        Answer(Typed("40"))
        frm.cmdTimerProcesses.PerformClick()
        CheckDialogsDone()
        Check(SettingsIni.Contains("miProcessesRefresh=40"), "the interval in Settings.ini")
        ' Started after the first refresh, so only a later refresh can show it.
        StartProcess("later")
        ' 1.5 seconds is well inside the 40-second interval just set, so no timed pass may have
        ' run and the row must still read False.
        Pump(1.5)
        Same("False", Row(frm.lstProcesses, "later").SubItems(1).Text, "no refresh within 40 s")
        ' The button refreshes at once, so the check that follows needs no wait.
        frm.cmdRefreshProcesses.PerformClick()
        Same("True", Row(frm.lstProcesses, "later").SubItems(1).Text, "refreshed by the button")
    End Sub

    Public Sub AddByNameRefusesEmptyAndListedNames()
        Dim frm As frmMain = StartMainOn("listed:No")
        Answer(Typed("newproc"))
        frm.ToolStripButton1.PerformClick()
        ' An empty name is dropped with no message, so nothing but the typed text is answered
        ' here.
        Answer(Typed(""))
        frm.ToolStripButton1.PerformClick()
        ' LISTED differs from the saved name listed only in case, yet it is refused. The refusal
        ' message is answered with OK.
        Answer(Typed("LISTED"), Reply(DialogResult.OK))
        frm.AddProcessByNameToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        Same("Process LISTED is already in the list.", Shown.Last, "the refusal")
        Same("listed,newproc", Names(frm), "processes listed")
        ' Fields 0 and 4 of each saved row are the name and the always-run flag. A typed name is
        ' saved with Yes, while listed keeps its No.
        Same("listed|No;newproc|Yes", String.Join(";", ReadList("ProcessList.xml").Select(Function(r) r.Split("|"c)(0) & "|" & r.Split("|"c)(4))), "ProcessList.xml")
    End Sub

    Public Sub AddFromRunningTakesTheTickedProcess()
        StartProcess("pickme")
        Dim frm As frmMain = StartMain()
        ' The handler runs on the selection dialog: it ticks the running process and confirms it.
        Answer(Sub(f)
                   Dim oSelection As frmServiceSelection = CType(f, frmServiceSelection)
                   Same("Process Selection", oSelection.Text, "title")
                   Row(oSelection.ListView1, "pickme").Checked = True
                   oSelection.cmdSelect.PerformClick()
               End Sub)
        frm.cmdSelectProcesses.PerformClick()
        CheckDialogsDone()
        Same("pickme", Names(frm), "processes listed")
        ' A process taken from the running ones is saved as N/A, 0 instances, no ids and Yes, the
        ' same as a typed name.
        Same("pickme|N/A|0||Yes", ReadList("ProcessList.xml").Single, "ProcessList.xml")
    End Sub

    Public Sub InsertDefaultsClearsTheListAfterConfirmation()
        Dim frm As frmMain = StartMainOn("mine:Yes")
        ' Answering No to the confirmation must leave the list untouched.
        Answer(Reply(DialogResult.No))
        frm.cmdInsertDefaultProcesses.PerformClick()
        Same("mine", Names(frm), "the list after No")
        Answer(Reply(DialogResult.Yes))
        frm.cmdInsertDefaultProcesses.PerformClick()
        CheckDialogsDone()
        ' Answering Yes replaces the list, mine included, with these nine names in this order.
        Same("Acomba,AnyDesk,ClearAc,CopyThis,PcToSugar,Snapshot,SnapshotLoader,TsManager,ServiceCheck", Names(frm), "processes listed")
        ' Index 1 is the second default, which is saved with the same blank fields as any new row.
        Same("AnyDesk|N/A|0||Yes", ReadList("ProcessList.xml")(1), "a saved default")
    End Sub

    Public Sub RemoveAndMarkAreSaved()
        Dim frm As frmMain = StartMainOn("dropme:Yes", "markme:No")
        ' The menu acts on the selected row, so the row is selected before the click.
        SelectRow(frm.lstProcesses, "dropme")
        Answer(Reply(DialogResult.Yes))
        frm.RemoveFromTheListToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        Same("markme", Names(frm), "processes listed")

        SelectRow(frm.lstProcesses, "markme")
        ' Marking writes Yes to field 4 of the saved row at once, and the next menu item writes No
        ' again.
        frm.MarkAsShouldAlwaysRunToolStripMenuItem.PerformClick()
        Same("Yes", ReadList("ProcessList.xml").Single.Split("|"c)(4), "Always after marking")
        frm.MarkAsToolStripMenuItem.PerformClick()
        Same("No", ReadList("ProcessList.xml").Single.Split("|"c)(4), "Always after unmarking")
    End Sub

    Public Sub KillEndsOneInstanceOrOpensTheKillForm()
        Dim oOne As Process = StartProcess("killone")
        StartProcess("killmany")
        StartProcess("killmany")
        Dim frm As frmMain = StartMainOn("killone:Yes", "killmany:Yes")
        ' Both killmany copies must be counted before the kill, so that the later wait means
        ' something.
        WaitFor(Function() Row(frm.lstProcesses, "killmany").SubItems(2).Text = "2", "two instances counted")

        SelectRow(frm.lstProcesses, "killone")
        ' With one instance, a single Yes confirms and the process is ended directly, without the
        ' kill form.
        Answer(Reply(DialogResult.Yes))
        frm.KillToolStripMenuItem.PerformClick()
        Check(oOne.WaitForExit(5000), "the single instance killed")

        ' After the kill the list is refreshed, and killmany must still show 2 instances.
        WaitFor(Function() Row(frm.lstProcesses, "killmany").SubItems(2).Text = "2", "the list refreshed after the kill")
        SelectRow(frm.lstProcesses, "killmany")
        Dim iListed As Integer = 0
        ' With two instances the menu opens frmKillProcesses instead. The handler counts its rows
        ' and closes the form.
        Answer(Sub(f)
                   iListed = CType(f, frmKillProcesses).ListView1.Items.Count
                   f.Close()
               End Sub)
        frm.KillToolStripMenuItem.PerformClick()
        CheckDialogsDone()
        Same(2, iListed, "instances offered in the kill form")
    End Sub

    Public Sub DoubleClickListsInstancesToKill()
        Dim oFirst As Process = StartProcess("killme")
        Dim oSecond As Process = StartProcess("killme")
        Dim frm As frmMain = StartMainOn("killme:Yes")
        SelectRow(frm.lstProcesses, "killme")
        ' The handler sets asRows and oThird, and they are read after it returns.
        Dim asRows As String() = Nothing
        Dim oThird As Process = Nothing
        Answer(Sub(f)
                   Dim oKill As frmKillProcesses = CType(f, frmKillProcesses)
                   ' Each row of the kill form becomes its sub-item texts joined by "|". The rows
                   ' are sorted because the order of instances is not fixed.
                   asRows = oKill.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).OrderBy(Function(s) s).ToArray
                   ' A third copy is started while the form is open, so Refresh must raise the
                   ' count to 3.
                   oThird = StartProcess("killme")
                   oKill.cmdRefreshTheList.PerformClick()
                   Same("3", oKill.lblListCount.Text, "instances after Refresh")
                   Row(oKill.ListView1, CStr(oFirst.Id)).Selected = True
                   Row(oKill.ListView1, CStr(oSecond.Id)).Selected = True
                   ' oFirst is ended outside the form, so Kill Selected has to pass over a
                   ' selected instance that is already gone. It must still end oSecond and leave
                   ' oThird, which was not selected.
                   oFirst.Kill()
                   oFirst.WaitForExit()
                   oKill.cmdKillSelected.PerformClick()
                   Check(oSecond.WaitForExit(5000) And Not oThird.HasExited, "the selected instances killed past one that had ended, only")
                   Dim oFourth As Process = StartProcess("killme")
                   oKill.cmdRefreshTheList.PerformClick()
                   oThird.Kill()
                   oThird.WaitForExit()
                   ' oThird is already ended before Kill Them All, which must still end oFourth.
                   oKill.cmdKillThemAll.PerformClick()
                   Check(oFourth.WaitForExit(5000), "every instance killed past one that had ended")
                   f.Close()
               End Sub, Reply(DialogResult.Yes), Reply(DialogResult.Yes))
        ' Raise invokes the protected OnDoubleClick handler, standing for a double-click on the
        ' selected row.
        Raise(frm.lstProcesses, "OnDoubleClick", EventArgs.Empty)
        CheckDialogsDone()

        Dim sUser As String = Environment.MachineName & "\" & Environment.UserName
        Same(String.Join(";", {oFirst.Id, oSecond.Id}.Select(Function(i) i & "|killme.exe|" & sUser & "|" & Path.Combine(Work, "killme")).OrderBy(Function(s) s)), String.Join(";", asRows), "instances listed")
    End Sub

    Public Sub HideAndShowProcessesAreWrittenToSettings()
        Dim frm As frmMain = StartMain()
        frm.HideProcessesToolStripMenuItem.PerformClick()
        ' The setting is written under the key name ColapseProcessList, spelled as it is.
        Check(frm.SplitContainer1.Panel2Collapsed And SettingsIni.Contains("ColapseProcessList=True"), "the pane hidden and written")
        ' Closing and starting again proves that the collapsed state is read back from
        ' Settings.ini at start.
        CloseMain()
        frm = StartMain()
        Check(frm.SplitContainer1.Panel2Collapsed, "the pane still hidden at the next start")
        frm.ShowProcessesToolStripMenuItem.PerformClick()
        Check(Not frm.SplitContainer1.Panel2Collapsed And SettingsIni.Contains("ColapseProcessList=False"), "the pane shown and written")
        CloseMain()
        frm = StartMain()
        Check(Not frm.SplitContainer1.Panel2Collapsed, "the pane shown at the next start")
        Answer(Reply(DialogResult.OK))
        ' The label shows the program's folder in a message box answered with OK. Bin carries a
        ' trailing slash that the message does not.
        frm.ToolStripLabel2.PerformClick()
        CheckDialogsDone()
        Same(Bin.TrimEnd("/"c), Shown.Single, "the folder shown")
    End Sub
End Class
