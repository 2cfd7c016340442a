' Enforces a single running instance: if another process has this executable's name, Main shows a
' message and exits. Otherwise it starts a lowest-priority thread running getVersionFromWeb and
' shows frmMain modally. When the form closes, it calls exit_thread, sets exitgeezer to True and
' exits. FormMain, t2 and exitgeezer are shared module fields.
Imports System.IO
Imports System.Windows.Forms.Form
Imports System.Threading.Thread

Module Module1
    'Forms
    Public exitgeezer As Boolean
    Public FormMain As frmMain
    Declare Function SetProcessWorkingSetSize Lib "kernel32" (ByVal hProcess As Integer, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer
    Declare Function VirtualLock Lib "kernel32" (ByRef lpAddress As Object, ByVal dwSize As Integer) As Integer

    ''' <summary>
    ''' These are menu item positions shared across the program; indexes 1, 5 and 9 are not assigned
    ''' here.
    ''' </summary>
    Public mnuLocHomepage As Integer = 0
    Public mnuLocShow As Integer = 2
    Public mnuLocHide As Integer = 3
    Public mnuLocLogin As Integer = 4
    Public mnuLocHelp As Integer = 6
    Public mnuLocOptions As Integer = 7
    Public mnuLocAbout As Integer = 8
    Public mnuLocContacts As Integer = 10
    Public mnuLocnorleTroExcel As Integer = 11
    Public mnuLocsmsEmail2SMS As Integer = 12
    Public mnuLocExit As Integer = 13
    Public t2 As Threading.Thread

    Sub Main()

        Dim ModuleName As String = System.Diagnostics.Process.GetCurrentProcess().MainModule.ModuleName

        Dim strModName As String = _
           Path.GetFileNameWithoutExtension(ModuleName)
        ' The current process is itself in this list, so a count above one means another copy is
        ' already running.
        If _
           Process.GetProcessesByName(strModName).Length > 1 Then
            geezerMsgBoxSmall("norleTro is already running!!")
            Application.Exit()
        Else
            exitgeezer = False

            'THREADING
            Try
                ' If the thread fails to start, only the error message is shown and the main form
                ' still opens.
                startThreading2()
            Catch ex As System.Exception
                'Display error message
                geezerMsgBoxSmall("An error has occured. Error: (code gzr003)")
            End Try

            FormMain = New frmMain
            ' ShowDialog blocks until the main form closes, so the shutdown steps below run only
            ' after that.
            FormMain.ShowDialog()
            Try
                FormMain.exit_thread()
            Catch ex As System.Exception
                'Dont Show Error Message if closing
            End Try
            exitgeezer = True
            Application.Exit()
        End If
    End Sub
    Private Sub startThreading2()
        t2 = New Threading.Thread(AddressOf getVersionFromWeb)

        'THREAD PRIORITY
        'Available:    Above Normal Below Normal    Highest Idle Lowest Normal
        t2.Priority = Threading.ThreadPriority.Lowest

        ' Naming threads is helpful when you are debugging.
        t2.Name = "GetVersionFromWeb"
        t2.Start()
    End Sub

    Public webWindowState As String
End Module
