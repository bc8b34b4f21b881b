' Formats one error entry (timestamp, module, routine, line number and message), prints it to the
' debug output and appends it to ErrorLog.txt in the application folder. The file is created on
' first use. The function returns whether the disk write finished. Other modules call it from
' their Catch blocks, so it reports failure through its result instead of raising.
Imports System.IO

Module modErrorHandling
    Public Function WriteToErrorLog(ByVal sModuleName As String, ByVal sRoutine As String, ByVal sText As String, Optional ByVal ERL As Long = 0) As Boolean
        Dim bSucceed As Boolean = False
        Try
            Dim sError As String = ""
            sError &= "Date/Time: " & Format(Now, "yyyy-MM-dd HH:mm:ss") & vbNewLine
            sError &= "Module Name: " & sModuleName & vbNewLine
            sError &= "Routine: " & sRoutine & vbNewLine
            sError &= "Line Number: " & ERL & vbNewLine
            sError &= "Message: " & sText & vbNewLine
            sError &= "----------------------------------------------" & vbNewLine & vbNewLine

            Debug.Print(sError)

            Dim objWriter As StreamWriter
            Dim sFileName As String = My.Application.Info.DirectoryPath & "\ErrorLog.txt"

            Dim FileObj As FileInfo = New FileInfo(sFileName)

            If FileObj.Exists Then
                'we append if the ErrorLog.txt exists
                objWriter = File.AppendText(sFileName)
            Else
                'we create a new error log file if DNE
                objWriter = File.CreateText(sFileName)
            End If

            ' The entry already ends in a blank line, so the extra newline leaves two blank lines
            ' between entries.
            objWriter.Write(sError & vbNewLine)
            objWriter.Flush()
            objWriter.Close()
            objWriter = Nothing
            bSucceed = True

        Catch ex As Exception
            ' Any failure here, such as a locked file or a folder without write access, is
            ' swallowed. This keeps a logging attempt inside a caller's Catch block from raising a
            ' second exception.
            bSucceed = False
        End Try
        Return bSucceed
    End Function
End Module
