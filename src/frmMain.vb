Option Explicit On

Imports System.ServiceProcess
Imports System.Management
Imports System.Threading
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32.TaskScheduler

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
