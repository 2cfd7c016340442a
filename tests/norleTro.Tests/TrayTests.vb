''' <summary>The tray program's jobs, through frmMain and its popup as Module1 starts them.</summary>
Public Class TrayTests
    Implements IDisposable

    ''' <summary>
    ''' The registry key this test class reads and writes the tray program's values under.
    ''' </summary>
    Private Const Key As String = "Software\Beep\norleTro"
    Private ReadOnly main As frmMain

    Public Sub New()
        ' Exiting sets exitgeezer, so it is cleared before each test builds its own main form.
        Module1.exitgeezer = False
        ' The form is set on Module1.FormMain so module code that uses the main form reaches this
        ' instance.
        Module1.FormMain = New frmMain
        main = Module1.FormMain
        main.Show()
        ' Pumping gives the form's start-up work time to finish before the test runs.
        Pump(200)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Exiting through the menu runs the program's own shutdown; it is skipped when a test has
        ' already exited.
        If Not main.IsDisposed Then main.mnuExit.PerformClick()
        Pump(100)
    End Sub

    Private ReadOnly Property Popup As norleTro
        Get
            ' The popup is read from the private FormWeb field by reflection each time it is used.
            Return CType(Field(main, "FormWeb"), norleTro)
        End Get
    End Property

    Private Function MenuVisible(ByVal index As Integer) As Boolean
        ' The index is one of the mnuLoc positions in the tray icon's context menu.
        Return main.ntfSystemInfo.ContextMenu.MenuItems(index).Visible
    End Function

    <Fact>
    Public Sub WelcomeBalloonCountsOnlyTheFirstTwoLaunches()
        ' Deleting the value makes the launch count start from nothing.
        RegDelete(Key, "DisplayWelcomeMsg")
        Dim counts As New List(Of String)
        For i As Integer = 1 To 3
            Using launch As New frmMain
                launch.Show()
                Pump(100)
                ' The counter reads 1, then 2, then stays at 2 on the third launch.
                counts.Add(RegRead(Key, "DisplayWelcomeMsg"))
                ' The tray icon is hidden before each launch form is disposed.
                launch.ntfSystemInfo.Visible = False
            End Using
        Next
        Assert.Equal({"1", "2", "2"}, counts)
    End Sub

    <Fact>
    Public Sub UpdateCheckNagsWhileOutOfDateAndResetsWhenCurrent()
        Dim served As String = "9.1.0"
        ' Only a request for the version file gets the served text; any other request gets an
        ' empty body.
        WithReplies(Function(request) If(request.Contains("http://www.updates.example/version/version.txt"), served, ""),
            Sub()
                ' Worked example: while the served version differs, 6 becomes 7; once it matches
                ' the assembly version, the count resets to 0.
                RegWrite(Key, "timesNotified", "6")
                Module4.getVersionFromWeb()
                Assert.Equal("7", RegRead(Key, "timesNotified"))
                served = New AssemblyInfo().Version
                Module4.getVersionFromWeb()
                Assert.Equal("0", RegRead(Key, "timesNotified"))
            End Sub)
    End Sub

    <Fact>
    Public Sub LoginOpensThePortalBottomRightAndLaterClicksToggleIt()
        ' Before login, only Login is visible, and neither Show nor Hide is.
        Assert.True(MenuVisible(mnuLocLogin))
        Assert.False(MenuVisible(mnuLocShow) Or MenuVisible(mnuLocHide))
        main.mnuLogin.PerformClick()
        Pump(500)
        Dim area As Rectangle = Screen.GetWorkingArea(New Rectangle)
        Assert.True(Popup.Visible)
        ' The popup sits in the bottom-right corner of the working area.
        Assert.Equal(New Point(area.Width - Popup.Width, area.Height - Popup.Height), Popup.Location)
        Assert.Equal("http://www.textportal.example/desktop/", Popup.WebBrowser1.Text)
        Assert.True(Popup.WebBrowser1.Visible)
        Assert.Equal({False, True, False}, {MenuVisible(mnuLocShow), MenuVisible(mnuLocHide), MenuVisible(mnuLocLogin)})

        main.mnuHide.PerformClick()
        Assert.False(Popup.Visible)
        Assert.Equal({True, False}, {MenuVisible(mnuLocShow), MenuVisible(mnuLocHide)})
        main.mnuShow.PerformClick()
        Assert.True(Popup.Visible)
        Assert.Equal(New Point(area.Width - Popup.Width, area.Height - Popup.Height), Popup.Location)
        Assert.Equal({False, True}, {MenuVisible(mnuLocShow), MenuVisible(mnuLocHide)})
    End Sub

    ''' <summary>
    ''' Runs the connection check on a thread of its own, as the monitor does, while this thread pumps;
    ''' a control touched from the wrong thread fails there, as on Windows.
    ''' </summary>
    Private Sub CheckFromTheMonitor()
        ' As a background thread it cannot keep the process alive. The private check is reached by
        ' reflection.
        Dim monitor As New Threading.Thread(Sub() CallPrivate(main, "foreground_checkNetConn")) With {.IsBackground = True}
        ' With the check on, touching a control from the monitor thread throws; Finally turns it
        ' off again for the other tests.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            monitor.Start()
            ' This waits at most 100 × 50 ms, about 5 seconds, for the monitor thread to finish.
            For i As Integer = 1 To 100
                Pump(50)
                If Not monitor.IsAlive Then Exit For
            Next
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub MonitorSwapsIconAndPopupWhenTheConnectionDropsAndReturns()
        main.mnuLogin.PerformClick()
        Pump(500)
        Dim connectedIcon As Icon = main.ntfSystemInfo.Icon
        Try
            ' The link is brought back up in Finally, even if an assertion fails, so later tests
            ' are not left offline.
            SetLink(False)
            CheckFromTheMonitor()
            Assert.True(Popup.picLostNet.Visible)
            Assert.False(Popup.WebBrowser1.Visible)
            Assert.NotSame(connectedIcon, main.ntfSystemInfo.Icon)
        Finally
            SetLink(True)
        End Try
        ' The icon is taken after the link returns but before the next check, so it is still the
        ' lost-connection icon.
        Dim lostIcon As Icon = main.ntfSystemInfo.Icon
        CheckFromTheMonitor()
        Assert.False(Popup.picLostNet.Visible)
        Assert.True(Popup.WebBrowser1.Visible)
        Assert.NotSame(lostIcon, main.ntfSystemInfo.Icon)
    End Sub

    <Fact>
    Public Sub PopupButtonsHideResizeAndRefresh()
        main.mnuLogin.PerformClick()
        Pump(300)
        Dim area As Rectangle = Screen.GetWorkingArea(New Rectangle)
        Popup.btnMaximise.PerformClick()
        ' Maximise makes the popup 580 tall, or the area height if smaller, and keeps its bottom
        ' edge on the area's bottom.
        Assert.Equal(Math.Min(580, area.Height), Popup.Height)
        Assert.Equal(area.Height - Popup.Height, Popup.Top)
        Assert.False(Popup.btnMaximise.Enabled)
        Popup.btnStandard.PerformClick()
        Assert.Equal(380, Popup.Height)
        Assert.Equal(area.Height - 380, Popup.Top)
        ' Refresh loads an address different from the one login opened.
        Popup.btnRefresh.PerformClick()
        Assert.Equal("http://www.textdesk.example/desktop/", Popup.WebBrowser1.Text)
        Popup.btnTray.PerformClick()
        Assert.False(Popup.Visible)
        Assert.True(MenuVisible(mnuLocShow))
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersionAndIsDisabledWhileOpen()
        ' The flag starts True, so the final check fails if onDialog never ran.
        Dim enabledWhileOpen As Boolean = True
        Dim texts As List(Of String) = WithDialogs(Of frmAbout)(
            Sub() main.MenuItem1.PerformClick(),
            Sub(about) enabledWhileOpen = main.MenuItem1.Enabled)
        Assert.Single(texts)
        Assert.Contains("norleTro", texts(0))
        Assert.Contains("Version 1.0.0.0", texts(0))
        Assert.False(enabledWhileOpen)
        Assert.True(main.MenuItem1.Enabled)
    End Sub

    <Fact>
    Public Sub ImportContactsNeedsAConnectionAndTheImporter()
        ' The first call has the connection but no importer program. With the link down the
        ' connection message appears instead, so the connection is checked first.
        Dim texts As List(Of String) = WithDialogs(Of frmInfoSmall)(Sub() main.mnuContacts.PerformClick())
        Assert.Equal({"Unable to find Contact Importer program"}, texts)
        Try
            SetLink(False)
            texts = WithDialogs(Of frmInfoSmall)(Sub() main.mnuContacts.PerformClick())
        Finally
            SetLink(True)
        End Try
        Assert.Equal({"Unable to Proceed. No Internet connection available"}, texts)
    End Sub

    <Fact>
    Public Sub ExitRemovesTheIconAndClosesTheForms()
        main.mnuLogin.PerformClick()
        Pump(200)
        ' The popup reference is kept so its disposal can be checked after the main form is gone.
        Dim web As norleTro = Popup
        main.mnuExit.PerformClick()
        Pump(100)
        Assert.False(main.ntfSystemInfo.Visible)
        Assert.True(Module1.exitgeezer)
        Assert.True(main.IsDisposed)
        Assert.True(web.IsDisposed)
    End Sub
End Class
