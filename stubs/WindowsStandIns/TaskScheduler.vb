' Stand-in for the TaskScheduler package (Microsoft.Win32.TaskScheduler), which reaches the Windows
' Task Scheduler through COM, off Windows: only what ServiceCheck calls. Registered tasks are kept
' where Windows keeps its task cache, HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\
' CurrentVersion\Schedule\TaskCache\Tree\<name>, with the description, the action's command and the
' triggers. It is a plain stand-in for the Task Scheduler: nothing is run at logon.
Namespace Microsoft.Win32.TaskScheduler

    Public Enum TaskRunLevel
        Highest = 1
    End Enum

    Public Enum TaskLogonType
        InteractiveToken = 3
    End Enum

    Public Enum TaskSessionStateChangeType
        ConsoleConnect = 1
        RemoteConnect = 3
        SessionUnlock = 8
    End Enum

    Public MustInherit Class Action
    End Class

    Public Class ExecAction
        Inherits Action
        Public Property Path As String

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub
    End Class

    Public MustInherit Class Trigger
        Public Property UserId As String
    End Class

    Public Class LogonTrigger
        Inherits Trigger

        Public Overrides Function ToString() As String
            Return "Logon " & UserId
        End Function
    End Class

    Public Class SessionStateChangeTrigger
        Inherits Trigger
        Public Property StateChange As TaskSessionStateChangeType

        Public Overrides Function ToString() As String
            Return "SessionStateChange " & StateChange.ToString & " " & UserId
        End Function
    End Class

    Public Class TaskPrincipal
        Public Property RunLevel As TaskRunLevel
        Public Property LogonType As TaskLogonType
    End Class

    Public Class TaskRegistrationInfo
        Public Property Description As String
    End Class

    Public Class TaskDefinition
        Public ReadOnly Property Principal As New TaskPrincipal
        Public ReadOnly Property RegistrationInfo As New TaskRegistrationInfo
        Public ReadOnly Property Actions As New List(Of Action)
        Public ReadOnly Property Triggers As New List(Of Trigger)
    End Class

    Public Class Task
        Friend Sub New()
        End Sub
    End Class

    Public Class TaskFolder
        Public Function RegisterTaskDefinition(ByVal path As String, ByVal definition As TaskDefinition) As Task
            Using oKey As RegistryKey = Registry.LocalMachine.CreateSubKey(WindowsStandIns.TasksKey & "\" & path)
                oKey.SetValue("Description", If(definition.RegistrationInfo.Description, ""))
                oKey.SetValue("Command", String.Join(" ", definition.Actions.OfType(Of ExecAction).Select(Function(a) a.Path)))
                oKey.SetValue("Triggers", definition.Triggers.Select(Function(t) t.ToString).ToArray, RegistryValueKind.MultiString)
            End Using
            Return New Task
        End Function
    End Class

    Public Class TaskService
        Implements IDisposable

        Public ReadOnly Property RootFolder As New TaskFolder

        Public Function NewTask() As TaskDefinition
            Return New TaskDefinition
        End Function

        ''' <summary>
        ''' The task of that path in the root folder, or Nothing.
        ''' </summary>
        Public Function GetTask(ByVal taskPath As String) As Task
            Dim sName As String = taskPath.TrimStart("\"c)
            Using oKey As RegistryKey = WindowsStandIns.OpenMachineKey(WindowsStandIns.TasksKey & "\" & sName)
                Return If(oKey Is Nothing, Nothing, New Task)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
