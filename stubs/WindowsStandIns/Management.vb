' Stand-in for System.Management (WMI) off Windows: only the types and members ServiceCheck calls.
' It answers the two queries the program makes: "SELECT * FROM Win32_Service WHERE Name = '...'"
' (with WQL's \' and \\ escapes), read from the service control manager stand-in, and
' SelectQuery("Win32_Process"), read from the running processes. Property names are compared
' without case, as in WMI.
Imports System.Collections
Imports System.ServiceProcess
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Enum AuthenticationLevel
        PacketPrivacy = 6
    End Enum

    Public Class ConnectionOptions
        Public Property Authentication As AuthenticationLevel
    End Class

    Public Class ManagementScope
        ''' <summary>
        ''' The path and options are ignored in this stub, and Connect does nothing, while the real
        ''' ManagementScope uses them to pick the namespace and how to connect.
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal options As ConnectionOptions)
        End Sub

        ''' <summary>
        ''' The local namespace needs no connection.
        ''' </summary>
        Public Sub Connect()
        End Sub
    End Class

    Public Class ObjectQuery
        Public Property QueryString As String

        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    Public Class SelectQuery
        Inherits ObjectQuery

        Public Sub New(ByVal className As String)
            MyBase.New("SELECT * FROM " & className)
        End Sub
    End Class

    Public Class PropertyData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        Public Sub New(ByVal sName As String, ByVal oValue As Object)
            Name = sName
            Value = oValue
        End Sub
    End Class

    Public Class PropertyDataCollection
        Implements IEnumerable

        Private ReadOnly moProperties As New List(Of PropertyData)

        Friend Sub Add(ByVal sName As String, ByVal oValue As Object)
            moProperties.Add(New PropertyData(sName, oValue))
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyData
            Get
                Dim oProperty As PropertyData = moProperties.Find(Function(p) String.Equals(p.Name, propertyName, StringComparison.OrdinalIgnoreCase))
                ' A missing property throws ArgumentException here, whereas System.Management
                ' throws ManagementException.
                If oProperty Is Nothing Then Throw New ArgumentException("Not found: " & propertyName)
                Return oProperty
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return moProperties.GetEnumerator
        End Function
    End Class

    Public Class ManagementObject
        Public ReadOnly Property Properties As New PropertyDataCollection
        Private ReadOnly miProcessId As Integer

        Friend Sub New(Optional ByVal iProcessId As Integer = 0)
            miProcessId = iProcessId
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName).Value
            End Get
        End Property

        ''' <summary>
        ''' Win32_Process.GetOwner: fills args with the user and the domain (this computer's name,
        ''' as for a local account) from the process's real user id, and returns 0.
        ''' </summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            ' Only GetOwner, on a process object, is answered here; any other method throws
            ' ArgumentException, while WMI runs any method the class defines.
            If methodName <> "GetOwner" Or miProcessId = 0 Then Throw New ArgumentException("Invalid method: " & methodName)
            Dim sUid As String = File.ReadAllLines("/proc/" & miProcessId & "/status").First(Function(l) l.StartsWith("Uid:")).Split({vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)(1)
            args(0) = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).Where(Function(a) a.Length > 2 AndAlso a(2) = sUid).Select(Function(a) a(0)).DefaultIfEmpty(sUid).First
            args(1) = Environment.MachineName
            Return 0UI
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly moQuery As ObjectQuery

        ''' <summary>
        ''' The scope is ignored in this stub.
        ''' </summary>
        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            moQuery = query
        End Sub

        Public Sub New(ByVal query As ObjectQuery)
            moQuery = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim oMatch As Match = Regex.Match(moQuery.QueryString, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+Name\s*=\s*'((?:[^'\\]|\\.)*)')?\s*$", RegexOptions.IgnoreCase)
            ' A query of any other shape throws ArgumentException here, where WMI would report a
            ' ManagementException.
            If Not oMatch.Success Then Throw New ArgumentException("Invalid query: " & moQuery.QueryString)
            Dim sName As String = Regex.Replace(oMatch.Groups(2).Value, "\\(.)", "$1")
            Dim bAll As Boolean = Not oMatch.Groups(2).Success
            Dim oResult As New ManagementObjectCollection
            Select Case oMatch.Groups(1).Value.ToLower
                Case "win32_service"
                    oResult.AddRange(ServiceController.GetServices.Where(Function(o) bAll OrElse String.Equals(o.ServiceName, sName, StringComparison.OrdinalIgnoreCase)).Select(AddressOf ServiceObject))
                Case "win32_process"
                    For Each oProcess As Process In Process.GetProcesses
                        Try
                            If bAll OrElse String.Equals(oProcess.ProcessName & ".exe", sName, StringComparison.OrdinalIgnoreCase) Then oResult.Add(ProcessObject(oProcess))
                        Catch ex As InvalidOperationException
                            ' A process that ended while the list was read is left out, as WMI answers from one snapshot.
                        End Try
                    Next
                Case Else
                    Throw New ArgumentException("Invalid class: " & oMatch.Groups(1).Value)
            End Select
            Return oResult
        End Function

        Private Shared Function ServiceObject(ByVal oService As ServiceController) As ManagementObject
            Dim oObject As New ManagementObject
            Dim iProcessId As Integer = oService.ProcessId
            Dim sDisplayName As String = oService.DisplayName
            Dim eStartType As ServiceStartMode = oService.StartType
            Using oKey As RegistryKey = Registry.LocalMachine.OpenSubKey(WindowsStandIns.ServicesKey & "\" & oService.ServiceName)
                With oObject.Properties
                    .Add("DelayedAutoStart", CInt(oKey.GetValue("DelayedAutostart", 0)) = 1)
                    .Add("Description", oKey.GetValue("Description"))
                    .Add("DisplayName", sDisplayName)
                    .Add("Name", oService.ServiceName)
                    .Add("PathName", oKey.GetValue("ImagePath"))
                    .Add("ProcessId", CUInt(iProcessId))
                    .Add("Started", iProcessId > 0)
                    .Add("StartMode", If(eStartType = ServiceStartMode.Automatic, "Auto", eStartType.ToString))
                    .Add("StartName", oKey.GetValue("ObjectName", "LocalSystem"))
                    ' State is only Running or Stopped here, and Status is always OK, unlike WMI,
                    ' which also reports pending and degraded states.
                    .Add("State", If(iProcessId > 0, "Running", "Stopped"))
                    .Add("Status", "OK")
                End With
            End Using
            Return oObject
        End Function

        Private Shared Function ProcessObject(ByVal oProcess As Process) As ManagementObject
            Dim oObject As New ManagementObject(oProcess.Id)
            Dim sPath As String = Nothing
            Try
                sPath = oProcess.MainModule.FileName
            Catch ex As Exception
                ' A process that has ended, or one this user may not read, has no path, as in WMI.
            End Try
            ' Only these three properties are filled, while a real Win32_Process carries many
            ' more.
            With oObject.Properties
                .Add("ExecutablePath", sPath)
                .Add("Name", oProcess.ProcessName & ".exe")
                .Add("ProcessId", CUInt(oProcess.Id))
            End With
            Return oObject
        End Function
    End Class
End Namespace
