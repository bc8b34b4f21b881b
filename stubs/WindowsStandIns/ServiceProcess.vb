' Stand-in for System.ServiceProcess, the Windows service control manager, off Windows: only the
' members ServiceCheck calls. Its database is where Windows keeps it, the registry key
' HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\<name> (DisplayName, ImagePath, Start,
' ObjectName, Description). Start runs ImagePath as a process and keeps its id in the value
' ProcessId: the service is Running while that process lives, else Stopped.
Imports System.Reflection

Namespace WindowsStandIns
    ''' <summary>
    ''' The registry keys that hold the stand-ins' databases, shared with the sc and SCHTASKS
    ''' stand-ins.
    ''' </summary>
    Public Module StandInDatabase
        Public Const ServicesKey As String = "SYSTEM\CurrentControlSet\Services"
        Public Const TasksKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Schedule\TaskCache\Tree"

        ''' <summary>
        ''' Opens a key of HKEY_LOCAL_MACHINE as it now stands on disk, or Nothing. Mono keeps every
        ''' key it has read in memory while any handle to it is open (Registry.GetValue never
        ''' closes its handle), so what sc wrote in another process would go unseen: that cached
        ''' key is dropped first.
        ''' </summary>
        Public Function OpenMachineKey(ByVal sSubKey As String, Optional ByVal bWritable As Boolean = False) As RegistryKey
            Dim oKeyHandler As Type = GetType(Registry).Assembly.GetType("Microsoft.Win32.KeyHandler")
            If oKeyHandler IsNot Nothing Then
                Dim sStore As String = oKeyHandler.GetProperty("MachineStore", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
                oKeyHandler.GetMethod("Drop", {GetType(String)}).Invoke(Nothing, {Path.Combine(sStore, "LocalMachine", sSubKey.Replace("\", "/").ToLower)})
            End If
            Return Registry.LocalMachine.OpenSubKey(sSubKey, bWritable)
        End Function

        ''' <summary>
        ''' Splits an ImagePath into the executable and its arguments, as Windows does: a quoted
        ''' path ends at its closing quote; an unquoted one at the first space after which an
        ''' existing file is named, else at the first space. "\" is a folder separator.
        ''' </summary>
        Public Function SplitImagePath(ByVal sImagePath As String, ByRef sArguments As String) As String
            Dim sPath As String = sImagePath.Replace("\", "/").Trim
            Dim iEnd As Integer
            If sPath.StartsWith("""") Then
                iEnd = sPath.IndexOf(""""c, 1)
                If iEnd < 0 Then iEnd = sPath.Length
                sArguments = If(iEnd + 1 < sPath.Length, sPath.Substring(iEnd + 1).Trim, "")
                Return sPath.Substring(1, iEnd - 1)
            End If
            iEnd = sPath.IndexOf(" "c)
            Dim iSpace As Integer = iEnd
            Do While iSpace >= 0 AndAlso Not File.Exists(sPath.Substring(0, iSpace))
                iSpace = sPath.IndexOf(" "c, iSpace + 1)
            Loop
            If iSpace >= 0 Then iEnd = iSpace
            If iEnd < 0 Or File.Exists(sPath) Then iEnd = sPath.Length
            sArguments = sPath.Substring(iEnd).Trim
            Return sPath.Substring(0, iEnd)
        End Function
    End Module
End Namespace

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Enum ServiceStartMode
        Boot = 0
        System = 1
        Automatic = 2
        Manual = 3
        Disabled = 4
    End Enum

    Public Class TimeoutException
        Inherits Global.System.SystemException
        Public Sub New(ByVal sMessage As String)
            MyBase.New(sMessage)
        End Sub
    End Class

    Public Class ServiceController
        Implements IDisposable

        Private ReadOnly msName As String
        Public Property MachineName As String = "."

        Public Sub New(ByVal name As String)
            msName = name
        End Sub

        Public Shared Function GetServices() As ServiceController()
            Using oServices As RegistryKey = Registry.LocalMachine.CreateSubKey(WindowsStandIns.ServicesKey)
                Return oServices.GetSubKeyNames.Select(Function(sName) New ServiceController(sName)).ToArray
            End Using
        End Function

        ''' <summary>
        ''' The service's key; an unknown service throws InvalidOperationException, as on Windows.
        ''' </summary>
        Private Function OpenService(Optional ByVal bWritable As Boolean = False) As RegistryKey
            Dim oKey As RegistryKey = WindowsStandIns.OpenMachineKey(WindowsStandIns.ServicesKey & "\" & msName, bWritable)
            If oKey Is Nothing Then
                Throw New InvalidOperationException("Cannot open " & msName & " service on computer '" & MachineName & "'.", New ComponentModel.Win32Exception(1060))
            End If
            Return oKey
        End Function

        Public ReadOnly Property ServiceName As String
            Get
                Return msName
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Using oKey As RegistryKey = OpenService()
                    Return CStr(oKey.GetValue("DisplayName", msName))
                End Using
            End Get
        End Property

        Public ReadOnly Property StartType As ServiceStartMode
            Get
                Using oKey As RegistryKey = OpenService()
                    Return CType(CInt(oKey.GetValue("Start", ServiceStartMode.Manual)), ServiceStartMode)
                End Using
            End Get
        End Property

        ''' <summary>
        ''' The id of the service's running process, or 0.
        ''' </summary>
        Friend ReadOnly Property ProcessId As Integer
            Get
                Using oKey As RegistryKey = OpenService()
                    Dim iProcessId As Integer = CInt(oKey.GetValue("ProcessId", 0))
                    If iProcessId = 0 Then Return 0
                    Try
                        Return If(Process.GetProcessById(iProcessId).HasExited, 0, iProcessId)
                    Catch ex As ArgumentException
                        Return 0
                    End Try
                End Using
            End Get
        End Property

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Return If(ProcessId > 0, ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
            End Get
        End Property

        Public Sub Start()
            If StartType = ServiceStartMode.Disabled Then
                Throw New InvalidOperationException("Cannot start service " & msName & " on computer '" & MachineName & "'.", New ComponentModel.Win32Exception(1058))
            End If
            If Status = ServiceControllerStatus.Running Then
                Throw New InvalidOperationException("An instance of the service " & msName & " is already running.", New ComponentModel.Win32Exception(1056))
            End If
            Using oKey As RegistryKey = OpenService(True)
                Dim sArguments As String = ""
                Dim sExecutable As String = WindowsStandIns.SplitImagePath(CStr(oKey.GetValue("ImagePath", "")), sArguments)
                Dim oProcess As Process = Process.Start(New ProcessStartInfo(sExecutable, sArguments) With {.UseShellExecute = False})
                oKey.SetValue("ProcessId", oProcess.Id, RegistryValueKind.DWord)
            End Using
        End Sub

        Public Sub [Stop]()
            Dim iProcessId As Integer = ProcessId
            If iProcessId = 0 Then
                Throw New InvalidOperationException("The service " & msName & " has not been started.", New ComponentModel.Win32Exception(1062))
            End If
            Using oProcess As Process = Process.GetProcessById(iProcessId)
                oProcess.Kill()
                oProcess.WaitForExit()
            End Using
            Using oKey As RegistryKey = OpenService(True)
                oKey.SetValue("ProcessId", 0, RegistryValueKind.DWord)
            End Using
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim oWatch As Stopwatch = Stopwatch.StartNew
            Do Until Status = desiredStatus
                If oWatch.Elapsed > timeout Then
                    Throw New TimeoutException("Time out has expired and the operation has not been completed.")
                End If
                Threading.Thread.Sleep(100)
            Loop
        End Sub

        ''' <summary>
        ''' Each property reads the database afresh, so there is nothing to refresh.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
