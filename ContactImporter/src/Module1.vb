' Enforces a single running instance before starting the contact importer. Main looks up every
' process that shares this executable's file name. If another one exists, it shows a small notice
' and exits; otherwise it hands control to MainContact, which runs the login and main dialogs
' modally, and exits once that returns. The kernel32 working-set declaration here is the one
' setmemory calls to trim the process's memory.
Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32

Module Module1
    Public exitgeezer As Boolean
    Public webWindowState As String

    <DllImportAttribute("kernel32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function SetProcessWorkingSetSize(ByVal hProcess As Integer, _
        ByVal dwMinimumWorkingSetSize As Integer, _
        ByVal dwMaximumWorkingSetSize As Integer) As Integer
    End Function

    <DllImportAttribute("kernel32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function VirtualLock(ByRef lpAddress As [Object], _
        ByVal dwSize As Integer) As Integer
    End Function

    Public mnuLocHomepage As Integer = 0
    Public mnuLocShow As Integer = 2
    Public mnuLocHide As Integer = 3
    Public mnuLocLogin As Integer = 4
    Public mnuLocHelp As Integer = 6
    Public mnuLocOptions As Integer = 7
    Public mnuLocAbout As Integer = 8
    Public mnuLocContacts As Integer = 10
    Public mnuLocnorleTroExcel As Integer = 11

    Public mnuLocExit As Integer = 12

    <STAThread()> _
    Sub Main()

        ' Make sure program is not already running.

        Dim myname As String, myProcessName As String
        myname = Diagnostics.Process.GetCurrentProcess.MainModule.ModuleName
        myProcessName = System.IO.Path.GetFileNameWithoutExtension(myname)


        ' GetProcessesByName includes the current process, so a count above one means another copy
        ' is already running.
        If Process.GetProcessesByName(myProcessName).Length > 1 Then


            geezerMsgBoxSmall("norleTro Contact Importer is already running!!")
            Application.Exit()

        Else


            MainContact()


            Application.Exit()

        End If

    End Sub
End Module
