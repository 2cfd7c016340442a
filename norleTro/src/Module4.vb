' Checks in the background for a newer published release and tells the user through a tray
' balloon. It waits for a connection, downloads a version string and compares it with the running
' assembly's version. When the download is newer, it reads the registry notice counter, stores it
' plus one and shows a balloon only at chosen counts; otherwise it resets the counter to 0.
' Afterwards it forces a garbage collection and trims the working set.
Imports System.Diagnostics, Diagnostics
Imports System.IO
Imports System.Net
Imports System.Data.SqlClient
Imports NETXP.Components

Module Module4
    Sub getVersionFromWeb()
        Threading.Thread.Sleep(10000)
        ' The sub first waits 10 s, then rechecks every 10 minutes (600000 ms) until a connection
        ' is reported, blocking the calling thread the whole time.
        Do Until IsConnectionAvailable() = True
            Threading.Thread.Sleep(600000)
        Loop
        Dim assemblyInfo As New AssemblyInfo
        Dim IdReg As String
        Dim ValueCounter As String
        Try
            Dim realVersion As String = LoadTextFile("http://www.updates.example/version/version.txt")
            realVersion.Replace(".", ",")
            ' An empty download makes this constructor throw, so the catch skips the counter
            ' update and no balloon appears.
            Dim realVersionView As New Version(realVersion)
            Dim appVersion As New Version(assemblyInfo.Version)
            If realVersionView > appVersion Then
                ValueCounter = UpgradeNotifyInReg("read", 0)
                IdReg = UpgradeNotifyInReg("write", CDbl(ValueCounter) + 1)
                ' The count read before the increment picks the balloon: 0 to 7 show it every
                ' time, and later counts only at the listed values, so 8 and 9 show nothing and 10
                ' does. From 40 on, the wording is stronger.
                Select Case ValueCounter
                    Case 0, 1, 2, 3, 4, 5, 6, 7, 10, 15, 20, 25, 30, 35
                        FormMain.ntfSystemInfo.ShowBalloon("norleTro", "New version of Desktop Viewer available" & vbCrLf & "http://www.updates.example/downloads", NotifyInfoFlags.Info, 3000) '3000ms = 3 sec
                    Case 40, 60, 80, 100, 120, 150, 200, 250, 300, 350, 400, 500, 600, 800
                        FormMain.ntfSystemInfo.ShowBalloon("norleTro", "New version of Desktop Viewer available. It is strongly advised to upgrade." & vbCrLf & "http://www.updates.example/downloads", NotifyInfoFlags.Info, 3000)
                End Select
            Else
                IdReg = UpgradeNotifyInReg("write", 0)
            End If
        Catch ex As Exception
        End Try
        GC.Collect()
        setmemory()
    End Sub

    Private Function LoadTextFile(ByVal Url As String) As String
        Try
            Dim myWebrequest As WebRequest = WebRequest.Create(Url)
            Using response As HttpWebResponse = myWebrequest.GetResponse(), sr As StreamReader = New StreamReader(response.GetResponseStream())
                Return sr.ReadToEnd()
            End Using
        Catch ex As Exception 'Opps 
            Return ""
        End Try
    End Function

End Module
