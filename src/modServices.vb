' Installs, uninstalls, starts and stops Windows services and reads their settings, mostly by
' running sc.exe, PowerShell or batch files as child processes and by using ServiceController and
' WMI. ServiceControl is the central entry point. Installing runs sc create through
' RunMyProcessAndReturnText. When both credentials are given, it then sets the logon account, the
' PowerShell execution policy, and the logon-as-a-service right through a generated script run
' elevated. Scripts are first written to disk with WriteTextToFile, and most failures are caught
' and sent to WriteToErrorLog or Debug.Print, so callers only see False or Nothing.
Imports System.IO
Imports System.Reflection
Imports System.ServiceProcess

Module modServices
    ''' <summary>
    ''' Passed as the first argument of every WriteToErrorLog call in this module, so log entries
    ''' identify where they came from.
    ''' </summary>
    Private msModuleName As String = "modServices"
    'Exposed to the other modules and/or object
    Public Enum ServiceFunction_enum
        Start_e
        Stop_e
        Install_e
        UnInstall_e
    End Enum

    Public Enum ServiceStartMode_e
        Boot
        System
        Automatic
        Manual
        Disabled
    End Enum

    ''' <summary>
    ''' Filled by GetServiceInformations from the WMI Win32_Service class; the caller sets Name
    ''' beforehand and the other fields are overwritten when a matching service is found.
    ''' </summary>
    Public Structure ServiceInfo_struc
        Public DelayedAutoStart As Boolean
        Public DisplayName As String
        Public Description As String
        Public PathName As String
        Public ProcessId As Integer
        Public Started As Boolean
        Public StartMode As String
        Public StartName As String
        Public State As String
        Public Status As String
        Public Name As String
    End Structure

    ''' <summary>
    ''' Wraps the path in double quotes only when it contains a space, so it stays one argument on a
    ''' command line; C:\Program Files\App becomes "C:\Program Files\App" while C:\App is returned
    ''' unchanged. A Nothing path throws on Contains, is logged, and Nothing is returned.
    ''' </summary>
    Public Function DoubleQuoteMyPath(ByVal sPath As String) As String
        Dim sTemp As String = sPath
        Try
            If sPath.Contains(" ") Then
                sTemp = Chr(34) & sPath & Chr(34)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DoubleQuoteMyPath", ex.Message, Erl)
        End Try

        Return sTemp
    End Function

    ''' <summary>
    ''' Builds a command such as sc config MySvc start= auto and runs it hidden, waiting until it
    ''' finishes; sc needs the space after start=. True only means the command was launched without
    ''' an exception, because the exit code of sc is not read.
    ''' </summary>
    Public Function SetServiceStartType(ByVal sName As String, ByVal StartMode As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim sCommandLine As String = "sc config " & sName & " start= " & StartMode
            Shell(sCommandLine, vbHide, True)
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetServiceStartType", ex.Message, Erl)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Runs a program directly, without the shell, and captures its standard output in
    ''' sTextReturned. The timeout is multiplied by 1000 because WaitForExit takes milliseconds, so
    ''' the default of 216000 seconds becomes 216000000 ms.
    ''' </summary>
    Public Function RunMyProcessAndReturnText(ByVal sProcToRun As String, ByVal sArgument As String, ByRef sTextReturned As String, Optional ByVal TimeOutInSeconds As Long = 216000) As Boolean
        Dim bReturn As Boolean = False
        Try
            TimeOutInSeconds = TimeOutInSeconds * 1000&

            Dim myProc As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo
            myProc.FileName = sProcToRun
            myProc.UseShellExecute = False
            myProc.Arguments = sArgument
            myProc.RedirectStandardOutput = True
            ' Standard error is not redirected, so error text goes to the console window and not
            ' into sTextReturned.
            myProc.RedirectStandardError = False
            myProc.WindowStyle = ProcessWindowStyle.Normal
            myProc.CreateNoWindow = False

            Dim myProcess As Process
            myProcess = System.Diagnostics.Process.Start(myProc)
            ' ReadToEnd blocks until the child closes its output, so the output is drained before
            ' WaitForExit; waiting first could stall a child that fills the output pipe while
            ' nobody reads it.
            sTextReturned = myProcess.StandardOutput.ReadToEnd()
            myProcess.WaitForExit(TimeOutInSeconds)
            myProcess.Dispose()
            myProcess = Nothing
            ' True means the process started and its output was read; its exit code is not
            ' inspected.
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RunMyProcessAndReturnText", ex.Message, Erl)
            bReturn = False
        Finally
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Generates a PowerShell script that grants the given account the logon-as-a-service right,
    ''' writes it to a fixed temp path, and runs it elevated with the user name as its argument.
    ''' Returns the script text whether or not it ran.
    ''' </summary>
    Public Function AllowLogOnAsServiceText(ByVal sUserName As String) As String
        Dim sTemp As String = ""

        Try
            Dim sText As String
            sText = "" & vbCrLf
            sText += "param($accountToAdd)" & vbCrLf
            sText += "" & vbCrLf
            ' Inside the script: with no account argument, the script prints a message and exits
            ' without changes.
            sText += "if( [string]::IsNullOrEmpty($accountToAdd) ) {" & vbCrLf
            sText += vbTab & "Write-Host ""no account specified""" & vbCrLf
            sText += vbTab & "exit" & vbCrLf
            sText += "}" & vbCrLf
            sText += "" & vbCrLf
            sText += "$sidstr = $null" & vbCrLf
            sText += "try {" & vbCrLf
            ' Translates the account name to its SID; an unknown account leaves $sidstr null, and
            ' the script then exits with -1.
            sText += vbTab & "$ntprincipal = new-object System.Security.Principal.NTAccount ""$accountToAdd""" & vbCrLf
            sText += vbTab & "$sid = $ntprincipal.Translate([System.Security.Principal.SecurityIdentifier])" & vbCrLf
            sText += vbTab & "$sidstr = $sid.Value.ToString()" & vbCrLf
            sText += "} catch {" & vbCrLf
            sText += vbTab & "$sidstr = $null" & vbCrLf
            sText += "}" & vbCrLf
            sText += "" & vbCrLf
            sText += "Write-Host ""Account: $($accountToAdd)"" -ForegroundColor DarkCyan" & vbCrLf
            sText += "" & vbCrLf
            sText += "if( [string]::IsNullOrEmpty($sidstr) ) {" & vbCrLf
            sText += vbTab & "Write-Host ""Account not found!"" -ForegroundColor Red" & vbCrLf
            sText += vbTab & "exit -1" & vbCrLf
            sText += "}" & vbCrLf
            sText += "" & vbCrLf
            sText += "Write-Host ""Account SID: $($sidstr)"" -ForegroundColor DarkCyan" & vbCrLf
            sText += "" & vbCrLf
            ' Exports the current local security policy to a temp file so the existing
            ' SeServiceLogonRight list can be read from it.
            sText += "$tmp = [System.IO.Path]::GetTempFileName()" & vbCrLf
            sText += "" & vbCrLf
            sText += "Write-Host ""Export current Local Security Policy"" -ForegroundColor DarkCyan" & vbCrLf
            sText += "secedit.exe /export /cfg ""$($tmp)"" " & vbCrLf
            sText += "" & vbCrLf
            sText += "$c = Get-Content -Path $tmp " & vbCrLf
            sText += "" & vbCrLf
            sText += "$currentSetting = """" " & vbCrLf
            sText += "" & vbCrLf
            ' Keeps the text after the equals sign of the SeServiceLogonRight line; the line
            ' SeServiceLogonRight = *S1,*S2 yields *S1,*S2.
            sText += "foreach($s in $c) {" & vbCrLf
            sText += vbTab & "if( $s -like ""SeServiceLogonRight*"") {" & vbCrLf
            sText += vbTab & vbTab & "$x = $s.split(""="",[System.StringSplitOptions]::RemoveEmptyEntries)" & vbCrLf
            sText += vbTab & vbTab & "$currentSetting = $x[1].Trim()" & vbCrLf
            sText += vbTab & "}" & vbCrLf
            sText += "}" & vbCrLf
            sText += "" & vbCrLf
            ' Acts only when the SID is missing from the list. The SID is prepended with a *
            ' prefix, so existing *S1 plus new S9 becomes *S9,*S1 and current holders keep the
            ' right.
            sText += "if( $currentSetting -notlike ""*$($sidstr)*"" ) {" & vbCrLf
            sText += vbTab & "Write-Host ""Modify Setting """"Logon as a Service"""""" -ForegroundColor DarkCyan" & vbCrLf
            sText += vbTab & "" & vbCrLf
            sText += vbTab & "if( [string]::IsNullOrEmpty($currentSetting) ) {" & vbCrLf
            sText += vbTab & vbTab & "$currentSetting = ""*$($sidstr)""" & vbCrLf
            sText += vbTab & "} else {" & vbCrLf
            sText += vbTab & vbTab & "$currentSetting = ""*$($sidstr),$($currentSetting)""" & vbCrLf
            sText += vbTab & "}" & vbCrLf
            sText += vbTab & "" & vbCrLf
            sText += vbTab & "Write-Host ""$currentSetting""" & vbCrLf
            sText += vbTab & "" & vbCrLf
            ' A here-string builds a minimal security template with only the Privilege Rights
            ' entry; the backticks stop PowerShell from expanding the $ signs in the signature
            ' value.
            sText += vbTab & "$outfile = @""" & vbCrLf
            sText += "[Unicode]" & vbCrLf
            sText += "Unicode=yes" & vbCrLf
            sText += "[Version]" & vbCrLf
            sText += "signature=""`$CHICAGO`$""" & vbCrLf
            sText += "Revision=1" & vbCrLf
            sText += "[Privilege Rights]" & vbCrLf
            sText += "SeServiceLogonRight = $($currentSetting)" & vbCrLf
            sText += """@" & vbCrLf
            sText += "" & vbCrLf
            sText += vbTab & "$tmp2 = [System.IO.Path]::GetTempFileName()" & vbCrLf
            sText += vbTab & "" & vbCrLf
            sText += vbTab & "" & vbCrLf
            sText += vbTab & "Write-Host ""Import new settings to Local Security Policy"" -ForegroundColor DarkCyan" & vbCrLf
            ' Written as Unicode to match the Unicode=yes header of the template.
            sText += vbTab & "$outfile | Set-Content -Path $tmp2 -Encoding Unicode -Force" & vbCrLf
            sText += "" & vbCrLf
            sText += vbTab & "#notepad.exe $tmp2" & vbCrLf
            ' secedit runs from the temp folder so the relative secedit.sdb database is created
            ' there; Pop-Location in finally restores the location even if secedit fails.
            sText += vbTab & "Push-Location (Split-Path $tmp2)" & vbCrLf
            sText += vbTab & "" & vbCrLf
            sText += vbTab & "try {" & vbCrLf
            ' /areas USER_RIGHTS limits the import to user rights, so other policy areas are left
            ' as they are.
            sText += vbTab & vbTab & "secedit.exe /configure /db ""secedit.sdb"" /cfg ""$($tmp2)"" /areas USER_RIGHTS " & vbCrLf
            sText += vbTab & vbTab & "#write-host ""secedit.exe /configure /db ""secedit.sdb"" /cfg ""$($tmp2)"" /areas USER_RIGHTS """ & vbCrLf
            sText += vbTab & "} finally {" & vbTab & vbCrLf
            sText += vbTab & vbTab & "Pop-Location" & vbCrLf
            sText += vbTab & "}" & vbCrLf
            sText += "} else {" & vbCrLf
            sText += vbTab & "Write-Host ""NO ACTIONS REQUIRED! Account already in """"Logon as a Service"""""" -ForegroundColor DarkCyan" & vbCrLf
            sText += "}" & vbCrLf
            sText += "" & vbCrLf
            sText += "Write-Host ""Done."" -ForegroundColor DarkCyan" & vbCrLf
            sText += "" & vbCrLf

            sTemp = sText
            ' The folder must exist before WriteTextToFile creates the script in it.
            MakeMyTempFolder()
            Dim sFilePath As String = "c:\zaldatia\temp\AllowLAS.ps1"
            If WriteTextToFile(sText, sFilePath) Then
                ' Gives -File <script> "<user>"; the user name is always quoted so a name with
                ' spaces stays one script parameter.
                Dim ProcessArgument As String = "-File " & DoubleQuoteMyPath(sFilePath) & " " & Chr(34) & sUserName & Chr(34)
                Dim sProcessFile As String = "C:\Windows\System32\WindowsPowerShell\v1.0\powershell.exe"
                ' Runs only if Windows PowerShell exists at its standard System32 location;
                ' otherwise the script stays on disk and nothing else happens.
                If IO.File.Exists(sProcessFile) Then
                    ' bCloseMainForm defaults to False, so this waits until PowerShell exits.
                    RunThisElevated(sProcessFile, ProcessArgument)
                End If

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AllowLogOnAsServiceText", ex.Message, Erl)
        End Try
        Return sTemp
    End Function

    ''' <summary>
    ''' CreateDirectory does nothing when the folder already exists; errors are ignored here and
    ''' surface later as a logged WriteTextToFile failure.
    ''' </summary>
    Private Sub MakeMyTempFolder()
        Try
            Directory.CreateDirectory("c:\zaldatia\temp")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes a one-line batch file next to the executable that sets the PowerShell execution
    ''' policy to RemoteSigned, runs it visibly, waits for it, then deletes it. ServiceControl calls
    ''' this right before AllowLogOnAsServiceText, so the generated local .ps1 is allowed to run.
    ''' </summary>
    Public Sub PowerShellSetExecutionPolicy()
        Try
            Dim sText As String = ""
            sText = "" & vbCrLf
            sText += "powershell Set-ExecutionPolicy RemoteSigned -Force" & vbCrLf

            Dim sFilePath As String = My.Application.Info.DirectoryPath & "\SetRight.bat"
            If WriteTextToFile(sText, sFilePath) Then
                Shell(sFilePath, vbNormalFocus, True)
                ' Shell was called with Wait set to True, so the batch file is deleted only after
                ' it has finished.
                IO.File.Delete(sFilePath)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "PowerShellSetExecutionPolicy", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the program through the shell with the runas verb, which raises an elevation prompt;
    ''' UseShellExecute must be True for a verb to apply. When bCloseMainForm is True the whole
    ''' application ends at once through End; otherwise the call blocks until the program exits.
    ''' Errors, including a declined prompt, are swallowed.
    ''' </summary>
    Public Sub RunThisElevated(sPath As String, sArguments As String, Optional bCloseMainForm As Boolean = False, Optional bHide As Boolean = False)
        'Run the given program with admin rights

        Try
            Dim MyProcess As New ProcessStartInfo
            MyProcess.FileName = sPath
            MyProcess.Arguments = sArguments
            MyProcess.UseShellExecute = True
            MyProcess.WorkingDirectory = Environment.CurrentDirectory
            If bHide = True Then
                MyProcess.WindowStyle = ProcessWindowStyle.Hidden
            End If
            MyProcess.Verb = "runas"

            Dim Result As Process = Process.Start(MyProcess)
            If bCloseMainForm = False Then
                Result.WaitForExit()
            Else
                End
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Performs one ServiceFunction_enum action on the named service and returns True on success.
    ''' The executable is taken to be ServiceName.exe in the application folder, which only
    ''' Install_e uses. sMachineName applies only to the Start_e and Stop_e branches, and
    ''' CallingForm is only passed on in the recursive stop during uninstall.
    ''' </summary>
    Public Function ServiceControl(ByVal ServiceName As String, ByVal MyFunction As ServiceFunction_enum, ByVal CallingForm As Form, Optional ByVal sMachineName As String = "", Optional ByVal sUserName As String = "", Optional ByVal sPassword As String = "", Optional ByVal sDisplayName As String = "", Optional ByVal sDescription As String = "") As Boolean
        Dim bReturn As Boolean = False
        Try
            ' C:\Program Files\App\MySvc.exe becomes "C:\Program Files\App\MySvc.exe" because the
            ' folder contains a space.
            Dim sServicePath As String = DoubleQuoteMyPath(My.Application.Info.DirectoryPath & "\" & ServiceName & ".exe")
            Dim sServiceFolderPath As String = DoubleQuoteMyPath(My.Application.Info.DirectoryPath)
            ' Start and stop wait up to 30 seconds; WaitForStatus throws on timeout, and the catch
            ' below then makes the result False.
            Dim ServiceTimeout As TimeSpan = TimeSpan.FromSeconds(30)
            Dim MyService As System.ServiceProcess.ServiceController
            MyService = New ServiceController(ServiceName)

            If sMachineName <> "" Then
                MyService.MachineName = sMachineName
            End If

            Select Case MyFunction
                ' Creates the service with sc. Quotes in the path are escaped as \" and the whole
                ' path is wrapped in quotes again, so the registered binPath keeps its own quotes.
                ' DisplayName falls back to ServiceName when empty, and start= auto makes the
                ' service start automatically.
                Case ServiceFunction_enum.Install_e
                    'Create the service and set the auto start
                    Dim sArguments As String = " create " & ServiceName & " binPath= """ & sServicePath.Replace("""", "\""") & """ DisplayName= """ & IIf(sDisplayName = "", ServiceName, sDisplayName) & """ start= auto"
                    Dim sText As String = ""
                    ' sc.exe is taken from the System folder, and its output is captured for the
                    ' success check.
                    If RunMyProcessAndReturnText(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\sc.exe", sArguments, sText) Then
                        ' Success is judged by finding SUCCES anywhere in the uppercased output;
                        ' any other output is logged as the error text.
                        If sText.ToUpper.Contains("SUCCES") Then

                            'Add description to the service
                            Shell("sc.exe Description " & ServiceName & " """ & sDescription & """", vbNormalFocus, True)

                            ' Credentials are applied only when both user name and password are
                            ' non-empty; otherwise the service keeps the default account from sc
                            ' create and installation is complete.
                            If (sUserName = "") Or (sPassword = "") Then
                                bReturn = True
                            Else
                                'Set the username and password for the service
                                Shell("sc.exe config " & ServiceName & " obj= """ & sUserName & """ password= """ & sPassword & """", vbHide, True)

                                ' The execution policy must be set before AllowLogOnAsServiceText
                                ' runs its generated script.
                                PowerShellSetExecutionPolicy()

                                'Set the user account to allow logon as a service
                                AllowLogOnAsServiceText(sUserName)

                                ' True regardless of whether the account, policy and rights steps
                                ' worked, since their results are not checked.
                                bReturn = True
                            End If
                        Else
                            WriteToErrorLog(msModuleName, "ServiceControl", sText, Erl)
                        End If
                    Else
                        WriteToErrorLog(msModuleName, "ServiceControl", "Failed to run SC.EXE", Erl)
                    End If
                Case ServiceFunction_enum.Start_e
                    ' An already running service returns True without calling Start.
                    If MyService.Status <> ServiceControllerStatus.Running Then
                        MyService.Start()
                        MyService.WaitForStatus(ServiceControllerStatus.Running, ServiceTimeout)
                    Else
                        bReturn = True
                    End If

                    ' Confirms the state after the wait, so True needs the service to have reached
                    ' Running.
                    If MyService.Status = ServiceControllerStatus.Running Then
                        bReturn = True
                    End If
                Case ServiceFunction_enum.Stop_e
                    ' Mirrors the start branch: an already stopped service counts as success, and
                    ' anything else must reach Stopped within the timeout.
                    If MyService.Status <> ServiceControllerStatus.Stopped Then
                        MyService.Stop()
                        MyService.WaitForStatus(ServiceControllerStatus.Stopped, ServiceTimeout)

                        If MyService.Status = ServiceControllerStatus.Stopped Then
                            bReturn = True
                        End If
                    Else
                        bReturn = True
                    End If
                ' Stops the service first through a recursive call on the local machine and
                ' deletes it only if the stop succeeded, so a service that cannot stop in 30
                ' seconds stays installed; deletion again depends on SUCCES in the sc output.
                Case ServiceFunction_enum.UnInstall_e
                    'First "stop" the service
                    If ServiceControl(ServiceName, ServiceFunction_enum.Stop_e, CallingForm) Then
                        'Delete the service
                        Dim sText As String = ""
                        If RunMyProcessAndReturnText(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\sc.exe", " delete " & ServiceName, sText) Then
                            If sText.ToUpper.Contains("SUCCES") Then

                                bReturn = True
                            End If
                        End If
                    End If
            End Select
            MyService.Dispose()

        Catch ex As Exception
            ' Errors here go only to the debug output, not to the error log.
            Debug.Print(ex.Message)
        Finally
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Runs a program either through a temporary batch file or directly through the shell, and
    ''' returns an Object. In batch mode it returns the value from Shell. In direct mode it returns
    ''' the exit code as a string, but only when bWait is True; otherwise it returns Nothing.
    ''' </summary>
    Public Function RunMyProcess(ByVal sProgram As String, ByVal sParameters As String, ByVal bWait As Boolean, ByVal AsBatchFile As Boolean, Optional ByVal WorkingDirectory As String = "", Optional ByVal iTimeOut As Integer = 0) As Object
        Dim MyProcess As System.Diagnostics.Process
        Dim bReturn As Object = Nothing
        Try
            If AsBatchFile = True Then
                ' Batch mode puts the program and parameters on one line in RunAsBatchFile.bat in
                ' the temp folder, replacing any earlier copy, and runs it visibly while waiting;
                ' WorkingDirectory and iTimeOut are not used in this mode.
                Dim sFileName As String = Path.GetTempPath & "\" & "RunAsBatchFile.bat"
                Dim sText As String = sProgram.Trim & " " & sParameters.Trim
                If WriteTextToFile(sText, sFileName) = True Then
                    bReturn = Shell(sFileName, vbNormalFocus, True)
                End If
            Else

                Dim ProcText As New System.Diagnostics.ProcessStartInfo

                ProcText.UseShellExecute = True
                ProcText.FileName = sProgram
                ProcText.Arguments = sParameters
                ProcText.WindowStyle = ProcessWindowStyle.Normal
                If WorkingDirectory <> "" Then
                    ProcText.WorkingDirectory = WorkingDirectory
                End If

                MyProcess = System.Diagnostics.Process.Start(ProcText)
                ' The started process is lowered to below-normal priority.
                MyProcess.PriorityClass = System.Diagnostics.ProcessPriorityClass.BelowNormal

                If bWait = True Then
                    ' iTimeOut is in milliseconds and 0 waits without limit; if the timeout passes
                    ' first, reading ExitCode throws, and Nothing is returned.
                    If iTimeOut = 0 Then
                        MyProcess.WaitForExit()
                    Else
                        MyProcess.WaitForExit(iTimeOut)
                    End If

                    bReturn = MyProcess.ExitCode.ToString
                End If
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Replaces any file at sFile with sText followed by a CRLF; File.CreateText writes UTF-8.
    ''' Returns False and logs when the folder is missing or the file cannot be deleted or written.
    ''' </summary>
    Public Function WriteTextToFile(ByVal sText As String, ByVal sFile As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim ThisFile As IO.FileInfo
            Dim fw As IO.StreamWriter


            ThisFile = New IO.FileInfo(sFile)
            If ThisFile.Exists Then
                ThisFile.Delete()
            End If
            ThisFile = Nothing

            fw = IO.File.CreateText(sFile)
            fw.Write(sText & vbCrLf)
            fw.Flush()
            fw.Close()
            fw = Nothing
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "WriteTextToFile", ex.Message, Erl)
            bReturn = False
        Finally

        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' True only when the local service reports Running. StartupState receives the StartType name,
    ''' such as Automatic, Manual or Disabled. For an unknown service the error is debug-printed,
    ''' StartupState keeps its earlier value, and False is returned; the controller is disposed in
    ''' every case.
    ''' </summary>
    Public Function ServiceIsRunning(ByVal ServiceName As String, Optional ByRef StartupState As Object = "") As Boolean
        Dim MyService As System.ServiceProcess.ServiceController = Nothing
        Dim bRunning As Boolean = False
        Try
            MyService = New ServiceController(ServiceName)

            StartupState = MyService.StartType.ToString

            If MyService.Status = ServiceControllerStatus.Running Then
                bRunning = True
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        Finally
            If MyService IsNot Nothing Then
                MyService.Dispose()
            End If
            MyService = Nothing
        End Try

        Return bRunning
    End Function

    ''' <summary>
    ''' Looks up the local service whose Name matches MyServiceInfo.Name through WMI and copies its
    ''' Win32_Service properties into the same structure. If nothing matches, the loop never runs
    ''' and the fields keep their values, yet True is still returned; only connection or query
    ''' errors give False.
    ''' </summary>
    Public Function GetServiceInformations(ByRef MyServiceInfo As ServiceInfo_struc) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim MyConnectionOption As New Management.ConnectionOptions
            Dim MyScope As Management.ManagementScope

            ' PacketPrivacy asks WMI to encrypt the traffic of this connection.
            MyConnectionOption.Authentication = System.Management.AuthenticationLevel.PacketPrivacy
            MyScope = New Management.ManagementScope("\\.\root\CIMV2", MyConnectionOption)
            MyScope.Connect()

            ' Escapes the name for the WQL string literal by doubling backslashes and escaping
            ' single quotes, so O'Svc becomes O\'Svc.
            Dim sEscapedName As String = Replace(Replace(MyServiceInfo.Name, "\", "\\"), "'", "\'")
            Dim MyQuery As New Management.ObjectQuery("SELECT * FROM Win32_Service WHERE Name = '" & sEscapedName & "'")
            Dim MyQueryCollection As Management.ManagementObjectCollection
            MyQueryCollection = New System.Management.ManagementObjectSearcher(MyScope, MyQuery).Get()

            Dim MyObject As System.Management.ManagementObject
            For Each MyObject In MyQueryCollection
                ' Property values arrive as Object and are converted implicitly to each field's
                ' type.
                MyServiceInfo.DelayedAutoStart = MyObject.Properties("DelayedAutoStart").Value
                MyServiceInfo.Description = MyObject.Properties("Description").Value
                MyServiceInfo.DisplayName = MyObject.Properties("DisplayName").Value
                MyServiceInfo.PathName = MyObject.Properties("PathName").Value
                MyServiceInfo.ProcessId = MakeZeroIfNull(MyObject.Properties("ProcessId").Value, "")
                MyServiceInfo.Started = MyObject.Properties("Started").Value
                MyServiceInfo.StartMode = MyObject.Properties("StartMode").Value
                MyServiceInfo.StartName = MyObject.Properties("StartName").Value
                MyServiceInfo.State = MyObject.Properties("State").Value
                MyServiceInfo.Status = MyObject.Properties("Status").Value
            Next
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "GetServiceInformations", ex.Message, Erl)
        Finally
        End Try
        Return bReturn
    End Function

End Module
