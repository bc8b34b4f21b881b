' Stand-ins for the Windows commands ServiceCheck runs off Windows. The first argument names the
' command: sc and schtasks work on the registry databases of the WindowsStandIns library and print
' the real commands' lines; explorer and mmc are host programs, and their stand-ins only print what
' they were asked to open.
Module Program

    Function Main(ByVal args As String()) As Integer
        Dim asArguments As String() = args.Skip(1).ToArray
        Select Case args(0).ToLower
            Case "sc"
                Return ServiceCommand(asArguments)
            Case "schtasks"
                Return ScheduledTasksCommand(asArguments)
            Case "explorer"
                Dim sTarget As String = String.Join(" ", asArguments)
                If sTarget.StartsWith("/select,", StringComparison.OrdinalIgnoreCase) Then
                    Console.WriteLine("explorer.exe selects " & sTarget.Substring(8))
                Else
                    Console.WriteLine("explorer.exe opens " & sTarget)
                End If
            Case "mmc"
                Console.WriteLine("mmc.exe opens the snap-in " & String.Join(" ", asArguments))
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' sc COMMAND NAME [option= value ...]: create, config (start=, obj=, password=), description,
    ''' delete and sdset, on HKLM\SYSTEM\CurrentControlSet\Services.
    ''' </summary>
    Private Function ServiceCommand(ByVal args As String()) As Integer
        Dim sCommand As String = args(0).ToLower
        Dim sKey As String = ServicesKey & "\" & args(1)
        Dim oOptions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 2 To args.Length - 2 Step 2
            oOptions(args(i).TrimEnd("="c)) = args(i + 1)
        Next
        Dim oStartValues As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase) From {{"auto", 2}, {"demand", 3}, {"disabled", 4}}

        Dim bExists As Boolean
        Using oKey As RegistryKey = OpenMachineKey(sKey)
            bExists = oKey IsNot Nothing
        End Using
        If sCommand = "create" Then
            If bExists Then
                Console.WriteLine("[SC] CreateService FAILED 1073:" & vbCrLf & vbCrLf & "The specified service already exists.")
                Return 1073
            End If
            Using oKey As RegistryKey = Registry.LocalMachine.CreateSubKey(sKey)
                oKey.SetValue("ImagePath", oOptions("binPath"))
                oKey.SetValue("DisplayName", If(oOptions.ContainsKey("DisplayName"), oOptions("DisplayName"), args(1)))
                oKey.SetValue("Start", If(oOptions.ContainsKey("start"), oStartValues(oOptions("start")), 3), RegistryValueKind.DWord)
                oKey.SetValue("ObjectName", "LocalSystem")
            End Using
            Console.WriteLine("[SC] CreateService SUCCESS")
            Return 0
        End If
        If Not bExists Then
            Console.WriteLine("[SC] OpenService FAILED 1060:" & vbCrLf & vbCrLf & "The specified service does not exist as an installed service.")
            Return 1060
        End If
        If sCommand = "delete" Then
            Registry.LocalMachine.DeleteSubKeyTree(sKey)
            Console.WriteLine("[SC] DeleteService SUCCESS")
            Return 0
        End If
        Using oKey As RegistryKey = Registry.LocalMachine.OpenSubKey(sKey, True)
            Select Case sCommand
                Case "config"
                    If oOptions.ContainsKey("start") Then oKey.SetValue("Start", oStartValues(oOptions("start")), RegistryValueKind.DWord)
                    If oOptions.ContainsKey("obj") Then oKey.SetValue("ObjectName", oOptions("obj"))
                    ' The password= option is parsed but ignored here, while sc.exe config applies
                    ' it to the service account.
                    Console.WriteLine("[SC] ChangeServiceConfig SUCCESS")
                Case "description"
                    oKey.SetValue("Description", String.Join(" ", args.Skip(2)))
                    Console.WriteLine("[SC] ChangeServiceConfig2 SUCCESS")
                Case "sdset"
                    ' Here sdset only stores the SDDL text as a string value named Security.
                    ' sc.exe parses the SDDL, rejects malformed strings and applies it as the
                    ' service's security descriptor.
                    oKey.SetValue("Security", args(2))
                    Console.WriteLine("[SC] SetServiceObjectSecurity SUCCESS")
                Case Else
                    Console.WriteLine("[SC] " & args(0) & ": unknown command")
                    Return 87
            End Select
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' SCHTASKS /Delete /F /TN NAME, on the Task Scheduler stand-in's task cache.
    ''' </summary>
    Private Function ScheduledTasksCommand(ByVal args As String()) As Integer
        ' /F is never checked, so the task is always deleted at once. schtasks asks for
        ' confirmation when /F is absent.
        Dim iName As Integer = Array.FindIndex(args, Function(a) a.Equals("/TN", StringComparison.OrdinalIgnoreCase)) + 1
        Dim sName As String = args(iName)
        Dim bExists As Boolean
        Using oKey As RegistryKey = OpenMachineKey(TasksKey & "\" & sName)
            bExists = oKey IsNot Nothing
        End Using
        If Not bExists Then
            Console.Error.WriteLine("ERROR: The system cannot find the file specified.")
            Return 1
        End If
        Registry.LocalMachine.DeleteSubKeyTree(TasksKey & "\" & sName)
        Console.WriteLine("SUCCESS: The scheduled task """ & sName & """ was successfully deleted.")
        Return 0
    End Function

End Module
