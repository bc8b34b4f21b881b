Imports System.Management

Public Class frmServiceFullInfo
    Private msModuleName As String = "frmServiceFullInfo"

    ''' <summary>
    ''' Lists every property of the service's Win32_Service instance, then shows the form modal
    ''' over the caller.
    ''' </summary>
    Public Function LoadTheForm(ByRef ServiceName As String, ByRef CallingForm As Form) As Boolean
        Dim bRetVal As Boolean = False
        Try
            Me.Text = "Full Service INFO: " & ServiceName
            ListView1.Items.Clear()

            Dim connectionOptions As New ConnectionOptions
            connectionOptions.Authentication = AuthenticationLevel.PacketPrivacy
            Dim managementScope As New ManagementScope("\\.\root\CIMV2", connectionOptions)
            managementScope.Connect()

            ' Backslashes are doubled before quotes are escaped, because WQL string literals use
            ' the backslash as their escape character. In the other order, the backslash added
            ' before each quote would be doubled too.
            Dim sSafeServiceName As String = Replace(Replace(ServiceName, "\", "\\"), "'", "\'")
            Dim objectQuery As New ObjectQuery("SELECT * FROM Win32_Service WHERE Name = '" & sSafeServiceName & "'")
            Dim objectSearcher As New ManagementObjectSearcher(managementScope, objectQuery)

            ' Each property of each matching instance becomes a row holding its name and its
            ' value; a null value shows as an empty cell.
            For Each mgtService As ManagementObject In objectSearcher.Get()
                For Each mgtProperty As PropertyData In mgtService.Properties
                    Dim NewItem As ListViewItem = ListView1.Items.Add(mgtProperty.Name)
                    NewItem.SubItems.Add(If(mgtProperty.Value Is Nothing, "", mgtProperty.Value.ToString))
                Next
            Next
            ' True only when some property was listed. The form is still shown when the list is
            ' empty.
            bRetVal = ListView1.Items.Count > 0

            ' ShowDialog blocks until the form closes, so the result is returned only after that.
            Me.ShowDialog(CallingForm)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())
        End Try
        Return bRetVal
    End Function

End Class
