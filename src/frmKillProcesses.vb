' Lists the running processes whose names contain a given process name followed by a dot, and lets
' the user kill the selected ones or all of them. LoadTheForm stores the name and fills the list
' before showing the form modally over the caller. The kill actions and the refresh button all
' call LoadTheList again, which re-queries WMI so the list shows only the processes still running.
' Kills look up each process by the ID text in the first column, and exceptions are written to the
' error log instead of being raised.
Imports System.Management

Public Class frmKillProcesses
    Dim msModuleName As String = "frmKillProcesses"
    ''' <summary>
    ''' Set by LoadTheForm and read by every call to LoadTheList as the name filter.
    ''' </summary>
    Dim msProcessName As String = ""

    Private Sub frmKillProcesses_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so True means the form was shown and then closed
    ''' without an exception, and False means an exception was logged.
    ''' </summary>
    Public Function LoadTheForm(ByRef ProcessName As String, ByRef CallingForm As Form) As Boolean
        Dim bRetVal As Boolean = False
        Try
            msProcessName = ProcessName
            LoadTheList()

            Me.ShowDialog(CallingForm)
            bRetVal = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())
        End Try
        Return bRetVal
    End Function

    Private Sub LoadTheList()
        Try
            ' Captured before the items are cleared and applied after the list is refilled, so the
            ' rows the user had selected can be selected again.
            Dim orig_selection As New RememberSelectListItem(ListView1)
            ListView1.Items.Clear()

            Dim objsel As New SelectQuery("Win32_Process")
            Dim objObjectSearcher As New ManagementObjectSearcher(objsel)
            For Each objReturn As ManagementObject In objObjectSearcher.Get()
                Console.WriteLine(objReturn.Properties("Name").Value)
                ' The match is case-insensitive and includes the dot, so "notepad" matches
                ' "NOTEPAD.EXE" but not "notepad2.exe"; it is a substring test, so "mynotepad.exe"
                ' also matches.
                If objReturn("Name").ToString().ToUpper.Contains(msProcessName.ToUpper & ".") Then
                    Dim NewItem As New ListViewItem
                    NewItem.Text = objReturn.Properties("ProcessID").Value
                    NewItem.SubItems.Add(objReturn.Properties("Name").Value)
                    ListView1.Items.Add(NewItem)

                    Dim RetVal(1) As String
                    objReturn.InvokeMethod("GetOwner", RetVal)
                    NewItem.SubItems.Add(RetVal(1) & "\" & RetVal(0))
                    NewItem.SubItems.Add(CStr(objReturn.Properties("ExecutablePath").Value))

                End If
            Next
            orig_selection.ReSetSelectedRows()
            lblListCount.Text = ListView1.Items.Count
            ListView1.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Console.ReadLine()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheList", ex.Message, Erl())
        End Try
    End Sub

    Private Sub KillSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KillSelectedToolStripMenuItem.Click
        Try
            If ListView1.SelectedItems.Count > 0 Then
                If ConfirmDeletion("Are you sure you want to kill the selected processes?") Then
                    For Each lbi As ListViewItem In ListView1.SelectedItems
                        ' Column 0 holds the process ID as text. A process that has already exited
                        ' or may not be killed is logged, and the remaining items are still killed.
                        Try
                            Dim proc As Process = Process.GetProcessById(lbi.SubItems(0).Text)
                            proc.Kill()
                        Catch ex As Exception
                            WriteToErrorLog(msModuleName, "KillSelectedToolStripMenuItem_Click", ex.Message, Erl())
                        End Try
                    Next
                End If

            End If
            ' Runs whether or not anything was killed, so the list drops the processes that have
            ' exited.
            LoadTheList()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "KillSelectedToolStripMenuItem_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub cmdKillThemAll_Click(sender As Object, e As EventArgs) Handles cmdKillThemAll.Click
        Try
            If ListView1.Items.Count > 0 Then
                If ConfirmDeletion("Are you sure you want to kill all these processes?") Then
                    ' Items are only read here, not removed, so enumerating the collection during
                    ' the kills is fine.
                    For Each lbi As ListViewItem In ListView1.Items
                        Try
                            Dim proc As Process = Process.GetProcessById(lbi.SubItems(0).Text)
                            proc.Kill()
                        Catch ex As Exception
                            WriteToErrorLog(msModuleName, "cmdKillThemAll_Click", ex.Message, Erl())
                        End Try
                    Next
                End If
            End If
            LoadTheList()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdKillThemAll_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub cmdRefreshTheList_Click(sender As Object, e As EventArgs) Handles cmdRefreshTheList.Click
        LoadTheList()
    End Sub

    Private Sub cmdKillSelected_Click(sender As Object, e As EventArgs) Handles cmdKillSelected.Click
        ' The handler uses neither sender nor e, so passing Nothing gives the same result as
        ' choosing the menu item.
        KillSelectedToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

End Class
