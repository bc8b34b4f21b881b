' Shows one Windows service's details, read from WMI, and lets the user start, stop or restart the
' service or kill its process. LoadTheForm stores the service name in msServiceName, which every
' other method reads, then fills the fields, starts the Timer1 poll and runs the requested action.
' Timer1 rewrites txtStatus from a ServiceController on each tick, and any change to that text
' triggers a fresh WMI read through txtStatus_TextChanged. After an action, TimerClosing counts
' down and closes the form unless a button or the countdown label cancels it.
Imports System.ServiceProcess
Imports System.Management

Public Class frmServiceStatus
    Private msModuleName As String = "frmServiceStatus"
    Private msServiceName As String = "" 'Used in global error handler
    ''' <summary>
    ''' Counts the TimerClosing ticks left before the form closes; it is only ever decremented, so
    ''' the countdown runs once per form instance.
    ''' </summary>
    Private iSecondsToClose As Integer = 5
    ''' <summary>
    ''' Nothing_e only displays the service and leaves the form open, because LoadTheForm then never
    ''' starts the closing countdown.
    ''' </summary>
    Public Enum ServiceFunction_en
        Start_e
        Stop_e
        Restart_e
        Nothing_e
    End Enum

    ''' <summary>
    ''' Sets the status label's text and colour and repaints at once, so the text shows before the
    ''' caller goes on with blocking work on the UI thread; returns False only after an exception
    ''' has been logged.
    ''' </summary>
    Public Function SetStatus(sText As String, Optional cBackColor As Color = Nothing) As Boolean

        Const sMODULE_NAME As String = "SetStatus"

        Dim bSetStatus_RET As Boolean = False

        Try

            lblStatus.Text = sText
            ' An omitted colour arrives as Color.Empty, the structure's default, which selects the
            ' plain button face colour.
            If cBackColor = Nothing Then
                lblStatus.BackColor = SystemColors.ButtonFace
            Else
                lblStatus.BackColor = cBackColor
            End If
            lblStatus.Invalidate()
            ' Refresh repaints synchronously, whereas Invalidate alone only queues a paint.
            Me.Refresh()

            bSetStatus_RET = True

        Catch excep As Exception
            modErrorHandling.WriteToErrorLog(msModuleName, sMODULE_NAME, excep.Message, Erl())


        End Try


        Return bSetStatus_RET
    End Function

    Private Sub frmServiceStatus_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    ''' <summary>
    ''' Returns True when no exception occurred; it must run before the timers or buttons do, since
    ''' they all depend on msServiceName.
    ''' </summary>
    Public Function LoadTheForm(ByRef ServiceName As String, WhatToDo As ServiceFunction_en, ByRef CallingForm As Windows.Forms.Form) As Boolean

        Const sMODULE_NAME As String = "LoadTheForm"

        Dim bLoadTheForm_RET As Boolean = False

        Try


            lblClosing.Text = ""
            Dim bCloseForm As Boolean = True
            Me.Show()
            Me.BringToFront()
            Me.TopMost = True


            ' For example, a caller at Left 100 with width 800 and this form at width 400 gives
            ' 100 + (800 - 400) / 2 = 300.
            Me.Left = CallingForm.Left + (CallingForm.Width - Me.Width) / 2
            Me.Top = CallingForm.Top + (CallingForm.Height - Me.Height) / 2

            'Mark the error name
            msServiceName = ServiceName

            ReadFullInfo()

            ' No code disables Timer1, so polling lasts for the life of the form.
            Timer1.Enabled = True

            MouseWait(Me)
            SetStatus("Working...", Color.Yellow)

            Select Case WhatToDo

                Case ServiceFunction_en.Restart_e

                    ServiceControl(msServiceName, ServiceFunction_enum.Stop_e, Me, "", "", "", "", "")
                    ServiceControl(msServiceName, ServiceFunction_enum.Start_e, Me, "", "", "", "", "")


                Case ServiceFunction_en.Start_e
                    ServiceControl(msServiceName, ServiceFunction_enum.Start_e, Me, "", "", "", "", "")

                Case ServiceFunction_en.Stop_e
                    ServiceControl(msServiceName, ServiceFunction_enum.Stop_e, Me, "", "", "", "", "")


                Case ServiceFunction_en.Nothing_e
                    bCloseForm = False

            End Select

            SetStatus("Done")
            MouseGo(Me)
            ReadFullInfo()

            'Must do this at the end
            If bCloseForm Then TimerClosing.Enabled = True
            bLoadTheForm_RET = True

        Catch excep As Exception
            modErrorHandling.WriteToErrorLog(msModuleName, sMODULE_NAME, excep.Message, Erl())


        End Try


        Return bLoadTheForm_RET
    End Function

    Private Sub ReadFullInfo()
        Try


            Dim connectionOptions As New ConnectionOptions
            connectionOptions.Authentication = AuthenticationLevel.PacketPrivacy
            Dim managementScope As New ManagementScope("\\.\root\CIMV2", connectionOptions)
            managementScope.Connect()

            ' Backslashes are escaped before quotes so that the backslash added before each quote
            ' is not doubled; a'b becomes a\'b inside the WQL literal.
            Dim sSafeServiceName As String = Replace(Replace(msServiceName, "\", "\\"), "'", "\'")
            Dim objectQuery As New ObjectQuery("SELECT * FROM Win32_Service WHERE Name = '" & sSafeServiceName & "'")
            Dim objectSearcher As New ManagementObjectSearcher(managementScope, objectQuery)
            Dim objectCollection As ManagementObjectCollection = objectSearcher.Get()

            Dim sResults As String = ""

            For Each mgtServices As ManagementObject In objectCollection
                For Each mgtProperty As PropertyData In mgtServices.Properties

                    If mgtProperty.Name = "Name" Then txtName.Text = mgtProperty.Value
                    If mgtProperty.Name = "DisplayName" Then txtDisplayName.Text = mgtProperty.Value
                    If mgtProperty.Name = "ProcessId" Then txtProcessID.Text = mgtProperty.Value
                    If mgtProperty.Name = "State" Then txtState.Text = mgtProperty.Value
                    ' Status is written only when the field is empty, because Timer1 owns it; this
                    ' first fill raises TextChanged, which calls this method again, and the check
                    ' stops that call from repeating.
                    If mgtProperty.Name = "Status" AndAlso txtStatus.Text = "" Then txtStatus.Text = mgtProperty.Value
                    If mgtProperty.Name = "Description" Then txtDescription.Text = mgtProperty.Value
                Next
            Next
        Catch excep As Exception
            WriteToErrorLog(msModuleName, "ReadFullInfo", excep.Message, Erl())

        End Try

    End Sub
    ''' <summary>
    ''' A new controller is made on each tick, so the status comes fresh from the service control
    ''' manager.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Try

            Dim controller As New ServiceController(msServiceName)
            controller.Refresh()
            txtStatus.Text = controller.Status.ToString


            Select Case controller.Status
                Case ServiceControllerStatus.Running
                    txtStatus.BackColor = Color.LightGreen
                    ' A running service whose shown process ID is still 0 was read before it had a
                    ' process, so its details are read again.
                    If CDbl(txtProcessID.Text) = 0 Then
                        ReadFullInfo()
                    End If
                Case ServiceControllerStatus.Stopped
                    txtStatus.BackColor = Color.LightPink
                Case Else
                    txtStatus.BackColor = Color.Yellow
            End Select

            Dim iProcessID As Integer = MakeZeroIfNull(txtProcessID.Text, "")
            ' Kill is offered only while a process ID above zero is shown.
            cmdKill.Enabled = iProcessID > 0
            controller.Dispose()

        Catch excep As Exception
            WriteToErrorLog(msModuleName, "Timer1_Tick", excep.Message, Erl)

        End Try
    End Sub

    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        'DESCRIPTION:   Start the sevice manually
        CancelClosure()
        MouseWait(Me)
        SetStatus("Working...", Color.Yellow)
        ServiceControl(msServiceName, ServiceFunction_enum.Start_e, Me, "", "", "", "", "")
        ReadFullInfo()
        SetStatus("Done")
        MouseGo(Me)

    End Sub

    Private Sub cmdStop_Click(sender As Object, e As EventArgs) Handles cmdStop.Click
        'DESCRIPTION:   Stop the sevice manually
        CancelClosure()
        MouseWait(Me)
        SetStatus("Working...", Color.Yellow)
        ServiceControl(msServiceName, ServiceFunction_enum.Stop_e, Me, "", "", "", "", "")
        ReadFullInfo()
        SetStatus("Done")
        MouseGo(Me)
    End Sub

    Private Sub cmdRestart_Click(sender As Object, e As EventArgs) Handles cmdRestart.Click
        'DESCRIPTION:   Restart the sevice manually
        CancelClosure()
        MouseWait(Me)
        SetStatus("Working...", Color.Yellow)
        ' A restart is a stop followed by a start, made as two separate calls.
        ServiceControl(msServiceName, ServiceFunction_enum.Stop_e, Me, "", "", "", "", "")
        ServiceControl(msServiceName, ServiceFunction_enum.Start_e, Me, "", "", "", "", "")
        ReadFullInfo()
        SetStatus("Done")
        MouseGo(Me)

    End Sub

    Private Sub cmdKill_Click(sender As Object, e As EventArgs) Handles cmdKill.Click
        Try
            ' Ends the process directly rather than through the service control manager.
            Dim proc As Process = Process.GetProcessById(txtProcessID.Text)
            proc.Kill()
            ReadFullInfo()

        Catch excep As Exception
            WriteToErrorLog(msModuleName, "cmdKill_Click", excep.Message, Erl())

        End Try

    End Sub

    Private Sub TimerClosing_Tick(sender As Object, e As EventArgs) Handles TimerClosing.Tick
        Try
            ' Starting from 5, the first tick shows "Closing in 4" and the fifth tick closes the
            ' form.
            iSecondsToClose -= 1
            lblClosing.Text = "Closing in " & iSecondsToClose
            If iSecondsToClose <= 0 Then
                Me.Close()
            End If
        Catch excep As Exception
            WriteToErrorLog(msModuleName, "TimerClosing_Tick", excep.Message, Erl)

        End Try
    End Sub

    Private Sub CancelClosure()
        TimerClosing.Enabled = False
        lblClosing.Text = ""
    End Sub

    Private Sub lblClosing_Click(sender As Object, e As EventArgs) Handles lblClosing.Click
        CancelClosure()
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        ReadFullInfo()

    End Sub

    ''' <summary>
    ''' Any change to the status text, whether from the poll, a read or the user, reloads every
    ''' field from WMI.
    ''' </summary>
    Private Sub txtStatus_TextChanged(sender As Object, e As EventArgs) Handles txtStatus.TextChanged
        ReadFullInfo()

    End Sub
End Class
