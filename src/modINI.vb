' Reads and writes key/value pairs in two INI files in the application folder through the Win32
' private-profile API. One pair of routines targets Settings.ini and the other targets def.sec.
' Reads return the stored value, or the caller's default when the section or key is absent. Writes
' pass straight through to the API, and its result is not checked.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Module modINI

    Public gsIniFilePath As String = My.Application.Info.DirectoryPath & "\Settings.ini"
    Public gsSecurityFile As String = My.Application.Info.DirectoryPath & "\def.sec"

#Region "INI Functions"

    ''' <summary>
    ''' Declaring these as Unicode and binding to the W entry points marshals every string as
    ''' UTF-16, so non-ASCII values survive the round trip.
    ''' </summary>
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Sub WriteIni(Section As String, ParamName As String, ParamVal As String)
        WritePrivateProfileString(Section, ParamName, ParamVal, gsIniFilePath)
    End Sub

    Public Function ReadIni(Section As String, ParamName As String, ParamDefault As String) As String
        ' The API copies into this 1024-space buffer and returns the number of characters written,
        ' excluding the terminator. Left then cuts the padding away: a stored "abc" returns 3 and
        ' yields "abc". Longer values come back truncated to fit the buffer.
        Dim sTmp As String = VB.Space(1024)
        Dim lLength As Long = GetPrivateProfileString(Section, ParamName, ParamDefault, sTmp, VB.Len(sTmp), gsIniFilePath)
        ReadIni = VB.Left(sTmp, lLength)
    End Function

    Public Sub WriteToMyINI(Section As String, ParamName As String, ParamVal As String)
        WritePrivateProfileString(Section, ParamName, ParamVal, gsSecurityFile)
    End Sub

    Public Function ReadFromMyINI(Section As String, ParamName As String, ParamDefault As String) As String
        ' Uses the same fixed-buffer read as ReadIni, applied to def.sec instead of Settings.ini.
        Dim sTmp As String = VB.Space(1024)
        Dim lLength As Long = GetPrivateProfileString(Section, ParamName, ParamDefault, sTmp, VB.Len(sTmp), gsSecurityFile)
        ReadFromMyINI = VB.Left(sTmp, lLength)
    End Function
#End Region

End Module
