Imports System.Reflection

''' <summary>
''' What the tests share: the program's files, opening frmMain as the program does, answering its
''' dialogs, waiting on its timers, and the processes and stand-in services a test makes.
''' </summary>
Friend Module Harness
    ''' <summary>The folder of ServiceCheck.exe, where the program keeps its files.</summary>
    Public ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "servicecheck-tests-" & Process.GetCurrentProcess.Id)).FullName
    Public ReadOnly ServiceColumns As String() = {"Name", "Running", "Startup", "Path", "Log On As"}
    Public ReadOnly ProcessColumns As String() = {"Name", "Running", "Instances", "PIDs", "Always"}

    Private ReadOnly moProcesses As New List(Of Process)
    Private ReadOnly moServices As New List(Of String)

    Public Function BinFile(ByVal sName As String) As String
        Return Path.Combine(Bin, sName)
    End Function

    ''' <summary>The program's main form, the default instance that My.Forms gives it.</summary>
    Public ReadOnly Property Main As Global.ServiceCheck.frmMain
        Get
            Return Global.ServiceCheck.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>Opens frmMain as the program does: its Load reads the files beside the exe.</summary>
    Public Function StartMain() As Global.ServiceCheck.frmMain
        Main.Show()
        ' Under Xvfb no window manager activates the new window, as one does on a desktop.
        Raise(Main, "OnActivated", EventArgs.Empty)
        Pump(0.3)
        Return Main
    End Function

    Public Sub CloseMain()
        Main.Close()
        Pump(0.2)
    End Sub

#Region "Files"
    Public Sub WriteList(ByVal sFile As String, ByVal asColumns As String(), ByVal aasRows As IEnumerable(Of String()))
        Using oData As New DataSet
            Dim oTable As DataTable = oData.Tables.Add("Table1")
            For Each sColumn As String In asColumns
                oTable.Columns.Add(sColumn)
            Next
            For Each asRow As String() In aasRows
                oTable.Rows.Add(asRow)
            Next
            oData.WriteXml(BinFile(sFile), XmlWriteMode.WriteSchema)
        End Using
    End Sub

    Public Sub WriteServiceList(ParamArray asNames As String())
        WriteList("ServiceList.xml", ServiceColumns, asNames.Select(Function(s) {s, "N/A", "N/A", "N/A", "N/A"}))
    End Sub

    ''' <summary>Rows as "name:Yes" or "name:No", the Always column.</summary>
    Public Sub WriteProcessList(ParamArray asRows As String())
        WriteList("ProcessList.xml", ProcessColumns, asRows.Select(Function(s) {s.Split(":"c)(0), "N/A", "0", "", s.Split(":"c)(1)}))
    End Sub

    ''' <summary>The rows of a list file, each as its columns joined with "|".</summary>
    Public Function ReadList(ByVal sFile As String) As String()
        Using oData As New DataSet
            oData.ReadXml(BinFile(sFile))
            Return oData.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
        End Using
    End Function

    Public Function SettingsIni() As String
        Return If(File.Exists(BinFile("Settings.ini")), File.ReadAllText(BinFile("Settings.ini")), "")
    End Function

    Public Function CommandsLog() As String
        Dim sLog As String = Environment.GetEnvironmentVariable("COMMANDS_LOG")
        Return If(File.Exists(sLog), File.ReadAllText(sLog), "")
    End Function
#End Region

#Region "Waiting and clicking"
    ''' <summary>Lets the program's timers and events run for that long.</summary>
    Public Sub Pump(ByVal dSeconds As Double)
        Dim oWatch As Stopwatch = Stopwatch.StartNew
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While oWatch.Elapsed.TotalSeconds < dSeconds
    End Sub

    Public Sub WaitFor(ByVal bCondition As Func(Of Boolean), ByVal sWhat As String, Optional ByVal dSeconds As Double = 15)
        Dim oWatch As Stopwatch = Stopwatch.StartNew
        Do Until bCondition()
            If oWatch.Elapsed.TotalSeconds > dSeconds Then Throw New Exception("Timed out waiting for " & sWhat)
            Pump(0.05)
        Loop
    End Sub

    ''' <summary>Raises a protected event such as OnDoubleClick or OnKeyDown on a control.</summary>
    Public Sub Raise(ByVal oControl As Control, ByVal sMethod As String, ByVal oArgs As EventArgs)
        oControl.GetType.GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {oArgs.GetType}, Nothing).Invoke(oControl, {oArgs})
    End Sub

    Public Sub SelectRow(ByVal oList As ListView, ByVal sText As String)
        For Each oItem As ListViewItem In oList.Items
            oItem.Selected = oItem.Text.Equals(sText, StringComparison.OrdinalIgnoreCase)
        Next
        Check(oList.SelectedItems.Count = 1, "a row " & sText & " to select")
    End Sub

    Public Function Row(ByVal oList As ListView, ByVal sText As String) As ListViewItem
        Return oList.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text.Equals(sText, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Sub Check(ByVal bCondition As Boolean, ByVal sWhat As String)
        If Not bCondition Then Throw New Exception("Expected " & sWhat)
    End Sub

    Public Sub Same(ByVal oExpected As Object, ByVal oActual As Object, ByVal sWhat As String)
        If Not Object.Equals(oExpected, oActual) Then Throw New Exception(sWhat & ": expected [" & CStr(oExpected) & "] but was [" & CStr(oActual) & "]")
    End Sub
#End Region

#Region "Dialogs"
    Private ReadOnly moAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly moAnswered As New HashSet(Of Form)
    Private ReadOnly moUnexpected As New List(Of String)
    ''' <summary>The text of each dialog met, in order: a message box's message, an InputBox's default.</summary>
    Public ReadOnly Shown As New List(Of String)
    Private WithEvents moDialogTimer As New Timer With {.Interval = 50, .Enabled = True}

    ''' <summary>Queues the answers to the modal dialogs that the next steps open, in order.</summary>
    Public Sub Answer(ParamArray aoAnswers As Action(Of Form)())
        For Each oAnswer As Action(Of Form) In aoAnswers
            moAnswers.Enqueue(oAnswer)
        Next
    End Sub

    Public Function Reply(ByVal eResult As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = eResult
    End Function

    ''' <summary>Types the text into an InputBox and presses OK.</summary>
    Public Function Typed(ByVal sText As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of TextBox).First.Text = sText
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Checks that every queued answer was used and no other dialog came up.</summary>
    Public Sub CheckDialogsDone()
        Check(moAnswers.Count = 0, "every queued dialog to come up, " & moAnswers.Count & " did not")
        Check(moUnexpected.Count = 0, "no other dialog, but met: " & String.Join(" / ", moUnexpected))
    End Sub

    Private Sub moDialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles moDialogTimer.Tick
        moAnswered.RemoveWhere(Function(f) Not f.Visible)
        Dim oDialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not moAnswered.Contains(f))
        If oDialog Is Nothing Then Return
        moAnswered.Add(oDialog)
        Dim oMessage As FieldInfo = oDialog.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim sText As String = If(oMessage IsNot Nothing, CStr(oMessage.GetValue(oDialog)), If(oDialog.Controls.OfType(Of TextBox).FirstOrDefault()?.Text, oDialog.Text))
        Shown.Add(sText)
        If moAnswers.Count = 0 Then
            moUnexpected.Add(sText)
            oDialog.DialogResult = DialogResult.Cancel
        Else
            ' Run from the message queue, not inside this tick, so that a dialog the answer opens
            ' is met by the next tick.
            Dim oAnswer As Action(Of Form) = moAnswers.Dequeue()
            oDialog.BeginInvoke(Sub()
                                    Try
                                        oAnswer(oDialog)
                                    Catch ex As Exception
                                        moUnexpected.Add(sText & " (answer failed: " & ex.Message & ")")
                                        oDialog.DialogResult = DialogResult.Cancel
                                    End Try
                                End Sub)
        End If
    End Sub
#End Region

#Region "Processes and services"
    ''' <summary>Starts a copy of sleep under a name of its own, ended after the test.</summary>
    Public Function StartProcess(ByVal sName As String) As Process
        Dim sImage As String = Path.Combine(Work, sName)
        If Not File.Exists(sImage) Then File.Copy("/bin/sleep", sImage)
        Dim oProcess As Process = Process.Start(New ProcessStartInfo(sImage, "600") With {.UseShellExecute = False})
        moProcesses.Add(oProcess)
        Return oProcess
    End Function

    ''' <summary>Runs the sc stand-in as a user would and returns what it printed.</summary>
    Public Function Sc(ParamArray asArguments As String()) As String
        Dim oProcess As Process = Process.Start(New ProcessStartInfo("sc", String.Join(" ", asArguments.Select(Function(a) If(a.Contains(" ") Or a.Contains("\"), """" & a & """", a)))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim sOutput As String = oProcess.StandardOutput.ReadToEnd
        oProcess.WaitForExit()
        Return sOutput
    End Function

    ''' <summary>
    ''' Makes a stand-in service whose image is a copy of sleep in a folder of its own, its path
    ''' written with "\" as on Windows; removed after the test.
    ''' </summary>
    Public Function MakeService(ByVal sName As String, Optional ByVal sStart As String = "auto") As String
        Dim sImage As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Work, sName)).FullName, "worker.exe")
        If Not File.Exists(sImage) Then File.Copy("/bin/sleep", sImage)
        moServices.Add(sName)
        Check(Sc("create", sName, "binPath=", sImage.Replace("/", "\") & " 600", "DisplayName=", sName & " Display", "start=", sStart).Contains("SUCCESS"), "sc to create " & sName)
        Return Path.GetDirectoryName(sImage)
    End Function

    Public Function ServiceKey(ByVal sName As String) As RegistryKey
        Return WindowsStandIns.OpenMachineKey("SYSTEM\CurrentControlSet\Services\" & sName)
    End Function

    ''' <summary>The id of the service's running process, or 0.</summary>
    Public Function ServicePid(ByVal sName As String) As Integer
        Using oKey As RegistryKey = ServiceKey(sName)
            Dim iProcessId As Integer = If(oKey Is Nothing, 0, CInt(oKey.GetValue("ProcessId", 0)))
            Return If(Running(iProcessId), iProcessId, 0)
        End Using
    End Function

    Public Function Running(ByVal iProcessId As Integer) As Boolean
        If iProcessId = 0 Then Return False
        Try
            Return Not Process.GetProcessById(iProcessId).HasExited
        Catch ex As ArgumentException
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' After each test: every form closed, the test's processes ended and services removed, the
    ''' program's files and settings as on a new install. Fails on a dialog the test did not expect.
    ''' </summary>
    Public Sub CleanUp()
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList
            oForm.Close()
        Next
        Pump(0.2)
        For Each oProcess As Process In moProcesses
            If Not oProcess.HasExited Then oProcess.Kill()
        Next
        moProcesses.Clear()
        For Each sName As String In moServices
            If ServicePid(sName) > 0 Then Process.GetProcessById(ServicePid(sName)).Kill()
            Sc("delete", sName)
        Next
        moServices.Clear()
        For Each sFile As String In {"Settings.ini", "ErrorLog.txt"}
            File.Delete(BinFile(sFile))
        Next
        WriteServiceList()
        WriteProcessList()
        Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings", False)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Schedule", False)
        If File.Exists(Environment.GetEnvironmentVariable("COMMANDS_LOG")) Then File.Delete(Environment.GetEnvironmentVariable("COMMANDS_LOG"))
        Shown.Clear()
        Dim asUnexpected As String() = moUnexpected.ToArray
        moAnswers.Clear()
        moUnexpected.Clear()
        Check(asUnexpected.Length = 0, "no dialog the test did not answer, but met: " & String.Join(" / ", asUnexpected))
    End Sub
End Module
