''' <summary>
''' The start and what it rests on: the kernel32 INI stand-in behind ReadIni and WriteIni,
''' and the list files.
''' </summary>
Public Class StartTests

    Public Sub StartShowsTheSettingsAndListsBesideTheExe()
        ' miProcessesRefresh holds text that is not a number. The two False flags hide the
        ' processes and usage panes.
        File.WriteAllText(BinFile("Settings.ini"), "[Settings]" & vbCrLf & "miServicesRefresh=7" & vbCrLf & "miProcessesRefresh=soon" & vbCrLf & "chkProcesses=False" & vbCrLf & "chkUsage=False" & vbCrLf)
        WriteServiceList("alpha", "beta")
        WriteProcessList("gamma:Yes")

        Dim frm As Global.ServiceCheck.frmMain = StartMain()

        Same("alpha,beta", String.Join(",", frm.lstServices.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)), "services listed")
        Same("gamma", frm.lstProcesses.Items(0).Text, "process listed")
        Check(frm.SplitContainer1.Panel2Collapsed And frm.SplitContainer2.Panel2Collapsed, "the processes and usage panes hidden")
        Check(Not frm.SplitContainer1.Panel1Collapsed, "the services pane shown")
        ' Both interval prompts are cancelled; they are only needed for the values they offer.
        Answer(Reply(DialogResult.Cancel), Reply(DialogResult.Cancel))
        frm.cmdTimerServices.PerformClick()
        frm.cmdTimerProcesses.PerformClick()
        ' The services prompt offers 7, read from the file. The processes prompt offers 3, its
        ' default, because "soon" is no number.
        Same("7|3", String.Join("|", Shown), "refresh seconds offered, the default for text that is no number")
        CheckDialogsDone()
        ' No ErrorLog.txt may appear, so loading "soon" must not have raised an error.
        Check(Not File.Exists(BinFile("ErrorLog.txt")), "no error logged, but: " & If(File.Exists(BinFile("ErrorLog.txt")), File.ReadAllText(BinFile("ErrorLog.txt")), ""))
    End Sub

    Public Sub IniValuesReadBackAndAreReplaced()
        ' Before anything is written, there is no file and the default comes back.
        Same("dflt", ReadIni("Settings", "miServicesRefresh", "dflt"), "a missing file")
        WriteIni("Settings", "miServicesRefresh", "9")
        Same("dflt", ReadIni("Settings", "missing", "dflt"), "a missing key")
        Same("dflt", ReadIni("Other", "miServicesRefresh", "dflt"), "a missing section")
        Same("9", ReadIni("Settings", "miServicesRefresh", "dflt"), "a written value")
        WriteIni("Other", "name", "value")
        WriteIni("Settings", "miServicesRefresh", "12")
        WriteIni("Settings", "chkUsage", "False")
        ' Section and key names match without regard to case, and the second write replaced 9 with
        ' 12.
        Same("12", ReadIni("SETTINGS", "MISERVICESREFRESH", "dflt"), "the second value, names without case")
        Same("value", ReadIni("Other", "name", ""), "a key of another section")
        Same("False", ReadIni("Settings", "chkUsage", ""), "a key added to a section that another follows")
        ' The new chkUsage line goes inside Settings, before the Other section, not at the end of
        ' the file.
        Same("[Settings]|miServicesRefresh=12|chkUsage=False|[Other]|name=value", SettingsIni.Replace(vbCr, "").Trim.Replace(vbLf, "|"), "the file")
        ' Two writes of the same key must leave exactly one line for it.
        Same(1, SettingsIni.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("miServicesRefresh=")), "lines of the key")
    End Sub

    Public Sub ListsRoundTripWithoutMarkedRows()
        Dim oList As New ListView
        For Each sColumn As String In ServiceColumns
            oList.Columns.Add(sColumn)
        Next
        ' The row named "-1" is a marked row and should be left out on saving.
        For Each sName As String In {"one", "-1", "two"}
            oList.Items.Add(New ListViewItem({sName, "True", "Automatic", "\opt\" & sName, "LocalSystem"}))
        Next
        Check(ListViewToXML(oList, BinFile("RoundTrip.xml"), "Table1"), "the list saved")

        Dim oRead As New ListView
        For Each sColumn As String In ServiceColumns
            oRead.Columns.Add(sColumn)
        Next
        Check(XMLToListView(oRead, BinFile("RoundTrip.xml")), "the list read")
        ' Only the first five columns are compared. The "-1" row is gone, leaving one and two.
        Same("one|True|Automatic|\opt\one|LocalSystem;two|True|Automatic|\opt\two|LocalSystem", String.Join(";", oRead.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(5).Select(Function(s) s.Text)))), "rows read back")

        ' Sixty more rows make 63 in all, but only the first 50 are saved. Those are one, -1, two
        ' and p1 to p47; dropping -1 leaves 49.
        For i As Integer = 1 To 60
            oList.Items.Add(New ListViewItem({"p" & i, "", "", "", ""}))
        Next
        ListViewToXML(oList, BinFile("RoundTrip.xml"), "Table1")
        Same(49, ReadList("RoundTrip.xml").Length, "rows saved of the first 50, less the marked one")
    End Sub
End Class
