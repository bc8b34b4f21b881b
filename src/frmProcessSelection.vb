''' <summary>
''' The process picker: frmServiceSelection listing the running processes. The first ticked name
''' is handed back, and True only when Save Selection kept one.
''' </summary>
Public Class frmProcessSelection
    Inherits frmServiceSelection
    Private msModuleName As String = "frmProcessSelection"

    Public Overloads Function LoadTheForm(ByRef sProcessName As String, Optional ByVal CallingForm As Form = Nothing) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim asProcesses(0) As String
            If MyBase.LoadTheForm(asProcesses, CallingForm, "", False) And asProcesses.Length > 1 Then
                sProcessName = asProcesses(1)
                bReturn = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())
        End Try
        Return bReturn
    End Function
End Class
