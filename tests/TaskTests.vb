''' <summary>
''' Start Automatically and the clean-up of an old task at start, on the Task Scheduler and
''' SCHTASKS stand-ins.
''' </summary>
Public Class TaskTests
    ''' <summary>
    ''' Registry path under HKEY_LOCAL_MACHINE where each scheduled task has a key; the tests append
    ''' a task name to it and check whether that key exists.
    ''' </summary>
    Private Const TreeKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Schedule\TaskCache\Tree\"

    Public Sub StartAutomaticallyRegistersTheLogonTaskAndRemoveDeletesIt()
        Dim frm As frmMain = StartMain()
        ' The task key is expected under the name that ReturnFileFriendName gives for the prefix
        ' joined with the current user's name, not under the raw joined string.
        Dim sTask As String = ReturnFileFriendName("ServiceCheck_AutoStart_" & Global.ServiceCheck.My.User.Name)
        frm.cmdPutInStartup.PerformClick()
        Using oKey As RegistryKey = WindowsStandIns.OpenMachineKey(TreeKey & sTask)
            Check(oKey IsNot Nothing, "the task " & sTask & " registered")
            Same("Start ServiceCheck on Logon", oKey.GetValue("Description"), "description")
            Same(Bin.TrimEnd("/"c) & "\ServiceCheck.exe", oKey.GetValue("Command"), "command")
            ' The registered task must carry exactly four triggers.
            Same(4, CType(oKey.GetValue("Triggers"), String()).Length, "triggers")
        End Using
        ' The button colour is polled by WaitFor with a limit of 2 rather than checked at once, so
        ' it may turn green a little after the click.
        WaitFor(Function() frm.cmdPutInStartup.BackColor = Color.LightGreen, "the button green", 2)

        frm.cmdDeleteScheduleTask.PerformClick()
        Using oKey As RegistryKey = WindowsStandIns.OpenMachineKey(TreeKey & sTask)
            Check(oKey Is Nothing, "the task deleted")
        End Using
        WaitFor(Function() frm.cmdPutInStartup.BackColor = SystemColors.Control, "the button back", 2)
    End Sub

    Public Sub StartDeletesTheOldTask()
        ' The key is made under the old name, which has no user suffix, so that StartMain finds an
        ' old task to remove.
        Registry.LocalMachine.CreateSubKey(TreeKey & "ServiceCheck_AutoStart").Close()
        StartMain()
        Using oKey As RegistryKey = WindowsStandIns.OpenMachineKey(TreeKey & "ServiceCheck_AutoStart")
            Check(oKey Is Nothing, "the old task deleted")
        End Using
        ' An ErrorLog.txt file would mean the removal at start raised an error, even if the key is
        ' gone.
        Check(Not File.Exists(BinFile("ErrorLog.txt")), "no error logged")
    End Sub
End Class
