' Collects helper routines: locating the current user's SID key under HKEY_USERS, turning loosely
' formatted text into numbers, and building Task Scheduler XML for a logon task. It also prompts
' for confirmation, cleans file names, checks whether a scheduled task exists and totals page-file
' sizes. MakeServiceCheckXmlFile calls GetUserRegistryKey when no user is supplied. Most routines
' catch exceptions, log them through WriteToErrorLog and return their default value.
' GetUserRegistryKey relies on On Error Resume Next instead.
Imports ServiceCheck.modErrorHandling
Imports System.Security.Principal
Imports System.ServiceProcess
Imports System.Text
Imports System.IO
Imports System.Data
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler
Imports System.Threading

Module modProgram
    Private msModuleName As String = "modProgram"

    Public gsXmlFile As String = My.Application.Info.DirectoryPath & "\ServiceList.xml"
    Public gsXmlFileProcesses As String = My.Application.Info.DirectoryPath & "\ProcessList.xml"

    ''' <summary>
    ''' Returns the HKEY_USERS subkey name (the SID) whose Volatile Environment DOMAIN\USER matches
    ''' the current principal's name, or "" if none matches.
    ''' </summary>
    Function GetUserRegistryKey() As String
        ' Any failing statement, such as a subkey without Volatile Environment, falls through to
        ' the next statement, so one bad key does not abort the scan.
        On Error Resume Next
        Dim currentUser As String = My.User.CurrentPrincipal.Identity.Name.ToString
        Dim sOut As String = ""
        Dim sHKeyUsers As String = ""
        Dim sUserDomain As String = ""
        Dim sUserName As String = ""
        Dim aryKeys() As String
        Dim sLast7 As String = ""
        Dim sTmp As String = ""
        Dim sLastProcessed As String = ""

        aryKeys = My.Computer.Registry.Users.GetSubKeyNames()
        For Each sKey As String In aryKeys

            sLast7 = sKey.Substring(sKey.Length - 7, 7)
            ' This skips short well-known keys such as "S-1-5-18" (8 characters) and the per-user
            ' "..._Classes" hives. Only full user SIDs, which are longer than 15 characters, are
            ' examined.
            If sKey.Length > 15 And (sLast7.ToUpper <> "CLASSES") Then
                sUserDomain = My.Computer.Registry.Users.OpenSubKey(sKey & "\Volatile Environment").GetValue("USERDOMAIN").ToString()
                sUserName = My.Computer.Registry.Users.OpenSubKey(sKey & "\Volatile Environment").GetValue("USERNAME").ToString()

                sTmp = sUserDomain & "\" & sUserName
                If sTmp = currentUser Then
                    sOut = sKey
                    Exit For
                End If
            End If
            sLastProcessed = sKey
        Next

        Return sOut

    End Function

    ''' <summary>
    ''' Commas and spaces are stripped before the numeric test, so "1, 234.5" becomes 1234.5.
    ''' Non-numeric text such as "abc" returns ValueIfNull when that is non-empty, otherwise 0.
    ''' Nothing always returns 0. A non-numeric ValueIfNull makes CDbl throw, which is logged and
    ''' also gives 0.
    ''' </summary>
    Public Function MakeZeroIfNull(ByVal oValue As Object, Optional ValueIfNull As Object = "") As Double
        'If the string value is a number, then return the number
        Dim dReturnValue As Double = 0.0
        Try
            If oValue Is Nothing Then
                'Do Nothing
            Else
                oValue = oValue.ToString.Replace(",", "").Replace(" ", "")
                If IsNumeric(oValue) Then
                    dReturnValue = CDbl(oValue)
                Else
                    If CStr(ValueIfNull) <> "" Then dReturnValue = CDbl(ValueIfNull)
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl)
        End Try
        Return dReturnValue
    End Function

    ''' <summary>
    ''' Returns Task Scheduler 1.2 XML for a task that fires when sUser's session gets a
    ''' RemoteConnect. The task runs the executable as principal sUserID with a Password logon at
    ''' least privilege.
    ''' </summary>
    Public Function MakeServiceCheckXmlFile(Optional ByVal sUser As String = "", Optional ByVal sUserID As String = "") As String
        Dim sFile As String = ""
        Try
            ' When no user is given, both values come from the current principal and any passed
            ' sUserID is discarded. The principal UserId is empty if GetUserRegistryKey finds no
            ' match.
            If sUser = "" Then
                sUser = My.User.CurrentPrincipal.Identity.Name.ToString
                sUserID = GetUserRegistryKey()
            End If
            sFile &= "<?xml version=""1.0"" encoding=""UTF-16""?>" & vbNewLine
            sFile &= "<Task version=""1.2"" xmlns=""http://schemas.microsoft.com/windows/2004/02/mit/task"">" & vbNewLine
            sFile &= "  <RegistrationInfo>" & vbNewLine
            sFile &= "    <Date>2022-01-06T13:36:46.1193976</Date>" & vbNewLine
            sFile &= "    <Author>" & sUser & "</Author>" & vbNewLine
            sFile &= "    <URI>\ServiceCheckLogon</URI>" & vbNewLine
            sFile &= "  </RegistrationInfo>" & vbNewLine
            sFile &= "  <Triggers>" & vbNewLine
            sFile &= "    <SessionStateChangeTrigger>" & vbNewLine
            sFile &= "      <Enabled>true</Enabled>" & vbNewLine
            sFile &= "      <StateChange>RemoteConnect</StateChange>" & vbNewLine
            sFile &= "      <UserId>" & sUser & "</UserId>" & vbNewLine
            sFile &= "    </SessionStateChangeTrigger>" & vbNewLine
            sFile &= "  </Triggers>" & vbNewLine
            sFile &= "  <Principals>" & vbNewLine
            sFile &= "    <Principal id=""Author"">" & vbNewLine
            sFile &= "      <UserId>" & sUserID & "</UserId>" & vbNewLine
            sFile &= "      <LogonType>Password</LogonType>" & vbNewLine
            sFile &= "      <RunLevel>LeastPrivilege</RunLevel>" & vbNewLine
            sFile &= "    </Principal>" & vbNewLine
            sFile &= "  </Principals>" & vbNewLine
            sFile &= "  <Settings>" & vbNewLine
            ' IgnoreNew means a trigger that fires while the task is still running does not start
            ' a second instance.
            sFile &= "    <MultipleInstancesPolicy>IgnoreNew</MultipleInstancesPolicy>" & vbNewLine
            sFile &= "    <DisallowStartIfOnBatteries>false</DisallowStartIfOnBatteries>" & vbNewLine
            sFile &= "    <StopIfGoingOnBatteries>false</StopIfGoingOnBatteries>" & vbNewLine
            sFile &= "    <AllowHardTerminate>true</AllowHardTerminate>" & vbNewLine
            sFile &= "    <StartWhenAvailable>false</StartWhenAvailable>" & vbNewLine
            sFile &= "    <RunOnlyIfNetworkAvailable>false</RunOnlyIfNetworkAvailable>" & vbNewLine
            sFile &= "    <IdleSettings>" & vbNewLine
            sFile &= "      <StopOnIdleEnd>true</StopOnIdleEnd>" & vbNewLine
            sFile &= "      <RestartOnIdle>false</RestartOnIdle>" & vbNewLine
            sFile &= "    </IdleSettings>" & vbNewLine
            sFile &= "    <AllowStartOnDemand>true</AllowStartOnDemand>" & vbNewLine
            sFile &= "    <Enabled>true</Enabled>" & vbNewLine
            sFile &= "    <Hidden>false</Hidden>" & vbNewLine
            sFile &= "    <RunOnlyIfIdle>false</RunOnlyIfIdle>" & vbNewLine
            sFile &= "    <WakeToRun>true</WakeToRun>" & vbNewLine
            ' PT0S sets no execution time limit, so the task is never stopped for running too
            ' long.
            sFile &= "    <ExecutionTimeLimit>PT0S</ExecutionTimeLimit>" & vbNewLine
            sFile &= "    <Priority>7</Priority>" & vbNewLine
            sFile &= "  </Settings>" & vbNewLine
            sFile &= "  <Actions Context=""Author"">" & vbNewLine
            sFile &= "    <Exec>" & vbNewLine
            sFile &= "      <Command>C:\Zaldatia\servicecheck\ServiceCheck.exe</Command>" & vbNewLine
            sFile &= "    </Exec>" & vbNewLine
            sFile &= "  </Actions>" & vbNewLine
            sFile &= "</Task>" & vbNewLine

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeServiceCheckXmlFile", ex.Message, Erl)
        End Try
        Return sFile
    End Function

    ''' <summary>
    ''' Returns True only when the user clicks Yes. No, or any error showing the box, gives False.
    ''' </summary>
    Public Function ConfirmDeletion(Optional ByVal sMessage As String = "Are you sure you want To delete?") As Boolean
        Dim bConfirm As Boolean = False
        Try
            If MsgBox(sMessage, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bConfirm = True
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ConfirmDeletion", ex.Message, Erl)
        End Try
        Return bConfirm
    End Function

    ''' <summary>
    ''' Replaces every character Windows forbids in file names with the given character. For
    ''' example, "a:b/c?" becomes "a_b_c_". A Nothing input throws on the first Replace, is logged,
    ''' and returns "".
    ''' </summary>
    Public Function ReturnFileFriendName(sNameToChange As String, Optional ByVal CharacterToReplaceBadOnes As String = "_") As String
        Dim sOut As String = ""
        Try
            sOut = sNameToChange.Replace("\", CharacterToReplaceBadOnes)
            sOut = sOut.Replace("/", CharacterToReplaceBadOnes)
            sOut = sOut.Replace(":", CharacterToReplaceBadOnes)
            sOut = sOut.Replace("*", CharacterToReplaceBadOnes)
            sOut = sOut.Replace("?", CharacterToReplaceBadOnes)
            sOut = sOut.Replace(Chr(34), CharacterToReplaceBadOnes)
            sOut = sOut.Replace("<", CharacterToReplaceBadOnes)
            sOut = sOut.Replace(">", CharacterToReplaceBadOnes)
            sOut = sOut.Replace("|", CharacterToReplaceBadOnes)

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ReturnFileFriendName", ex.Message, Erl)
        End Try
        Return sOut
    End Function

    Public Function ScheduledTaskExists(sScheduleTaskName As String) As Boolean
        Dim bTaskExists As Boolean = False
        Try
            ' Using disposes the Task Scheduler connection even on error. The leading "\" looks
            ' the task up in the root folder only. A Nothing result means the task was not found.
            Using ts As New TaskService
                Dim myTask As Microsoft.Win32.TaskScheduler.Task = ts.GetTask("\" & sScheduleTaskName)

                If myTask IsNot Nothing Then
                    bTaskExists = True
                End If
            End Using
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ScheduledTaskExists", ex.Message, Erl)
        End Try

        Return bTaskExists

    End Function

    ''' <summary>
    ''' Sums the sizes of the existing page files listed under PagingFiles in ControlSet001 and
    ''' returns the total in KB. A missing key or value gives 0.
    ''' </summary>
    Public Function GetPageFileSize() As Long
        Dim lOut As Long = 0
        Dim sTmp As String = ""
        Try
            Dim openKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\Control\Session Manager\Memory Management")
            If openKey IsNot Nothing Then
                ' PagingFiles may be a multi-string array or a single string, so each shape is
                ' handled separately. A missing value makes GetType throw, which is caught and
                ' logged.
                If openKey.GetValue("PagingFiles").GetType Is Type.GetType("System.String[]", False, True) Then
                    Dim sPgTmp() As String = openKey.GetValue("PagingFiles")
                    If sPgTmp IsNot Nothing Then
                        For l As Integer = 0 To UBound(sPgTmp)
                            Dim sSingle As String = sPgTmp(l)
                            If sSingle.ToString.Contains(" ") Then
                                ' Each entry looks like "c:\pagefile.sys 1024 4096". InStr is
                                ' 1-based and returns 16, so Substring(0, 16) keeps the trailing
                                ' space, and Trim removes it. A "?" drive letter is read as drive
                                ' C.
                                sTmp = sPgTmp(l).Substring(0, InStr(sPgTmp(l), " ")).Trim.Replace("?", "c")
                            Else
                                sTmp = sPgTmp(l).Trim.Replace("?", "c")
                            End If
                            Dim fi As FileInfo
                            fi = New IO.FileInfo(sTmp)
                            If fi.Exists = True Then
                                lOut = lOut + fi.Length
                            End If
                        Next
                    End If
                Else
                    sTmp = openKey.GetValue("PagingFiles")
                    Dim fi As FileInfo
                    fi = New IO.FileInfo(sTmp.Trim.Replace("?", "c"))
                    If fi.Exists = True Then
                        lOut = lOut + fi.Length
                    End If
                End If
            End If
            ' Bytes are converted to KB with Math.Round, which rounds halves to even. For example,
            ' 1,610,612,736 bytes gives 1,572,864.
            lOut = System.Math.Round(lOut / 1024)
        Catch ex As Exception
            ' The path being processed is logged with the message, so the failing entry can be
            ' identified.
            WriteToErrorLog(msModuleName, "GetPageFileSize", sTmp & " / " & ex.Message, Erl)
        End Try
        Return lOut

    End Function

End Module
