''' <summary>
''' Runs the app as a tray-icon controller for a separate browser window held in FormWeb. The
''' tray-icon click and the Show, Hide and Login menu items all go through changeVisibleState. Its
''' first call loads the web page and starts a background thread, and each later call hides or shows
''' the window. That thread polls IsConnectionAvailable and, only when the result changes, uses
''' Invoke to swap the tray icon and the browser or placeholder pictures on the form's thread.
''' Shutdown sets exitgeezer, which ends the polling loop, and webWindowState is read and written by
''' both the UI code and the thread.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Dim oAsm As New AssemblyInfo

        ' The window title comes from the assembly's title attribute, so renaming the product in
        ' assembly info renames the form.
        Me.Text = oAsm.Title

    End Sub

    ''' <summary>
    ''' Created when this form is constructed but only shown on the first changeVisibleState call;
    ''' every later show, hide and reposition reuses this one instance.
    ''' </summary>
    Private FormWeb As norleTro = New norleTro
    ''' <summary>
    ''' Last connection result seen by the polling thread, used so icon and control swaps happen
    ''' only on a change rather than on every poll.
    ''' </summary>
    Private prevConnStatus As Boolean
    Private canChangeState As Boolean
    ''' <summary>
    ''' Polling thread. It is created once in startThreading, and foreground_checkNetConn raises and
    ''' lowers its priority.
    ''' </summary>
    Private t As Threading.Thread

    <System.Diagnostics.DebuggerStepThrough()> Private Sub mnuAbout_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        Dim oFrmAbout As New frmAbout
        oFrmAbout.ShowDialog(Me)
        oFrmAbout.Dispose()

    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Private Sub mnuExit_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        Shutdown()

    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Shutdown()

    End Sub
    Private Sub frmMain_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        ntfSystemInfo.Visible = True
        ' "Initial" makes the first changeVisibleState call load the page and start polling
        ' instead of just toggling visibility.
        webWindowState = "Initial"
        canChangeState = True

        '----Display Welcome msg
        displayWelcomeMsg()

        ' Starting at False means a connected first poll counts as a change and sets the connected
        ' icon. A disconnected first poll changes nothing.
        prevConnStatus = False
        GC.Collect()

        setmemory()

    End Sub

    Private Sub displayWelcomeMsg()

        Dim verString As String = RegRead("Software\Beep\norleTro", "DisplayWelcomeMsg", HKEYS.HKEY_CURRENT_USER)

        ' Adding 0 turns the stored text into a number, and CStr turns it back, so the Select
        ' compares numeric values.
        verString = CStr(verString + 0)
        Select Case (verString)
            ' The stored count is raised by one each time the balloon shows, so a count of 0 gives
            ' two launches with the balloon (0 then 1) before the value 2 stops it.
            Case 0, 1

                Me.ntfSystemInfo.ShowBalloon("norleTro", "norleTro Initialised." & vbNewLine & "Left Click Icon -> Show/Hide" & vbNewLine & "Right Click Icon -> Tools & Functions", NETXP.Components.NotifyInfoFlags.Info, 2000)
                RegWrite("Software\Beep\norleTro", "DisplayWelcomeMsg", CStr(verString + 1), HKEYS.HKEY_CURRENT_USER)

        End Select

    End Sub
    Private Sub ntfSystemInfo_DoubleClick(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ntfSystemInfo.DoubleClick

    End Sub
    Private Sub mnuLogin_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles mnuLogin.Click

       changeVisibleState()

    End Sub
    Private Sub ntfSystemInfo_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ntfSystemInfo.Click

        changeVisibleState()

    End Sub
    ''' <summary>
    ''' Three-way state switch. On the first call the page is loaded and the thread is started,
    ''' after which webWindowState is no longer "Initial", so later calls only hide or show
    ''' depending on FormWeb.Visible. Show and Hide both call here, so the menu items' visibility
    ''' must stay in step with the window for them to act as labelled.
    ''' </summary>
    Public Sub changeVisibleState()
        If WebWindowState = "Initial" Then

            webWindowState = "first_run"
            initialise_Web()
            ' Only this branch hides the Login item, so it stays hidden for the rest of the
            ' session.
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocShow).Visible = False
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocHide).Visible = True
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocLogin).Visible = False

            GC.Collect()
            setmemory()

        ElseIf FormWeb.Visible = True Then

            FormWeb.Hide()
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocShow).Visible = True
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocHide).Visible = False

            GC.Collect()
            setmemory()

        Else
            FormWeb.Show()
            ' The window is repositioned on every show, so it snaps back to the corner of the work
            ' area even if it was moved.
            setWebWindow()
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocShow).Visible = False
            ntfSystemInfo.ContextMenu.MenuItems(mnuLocHide).Visible = True

            GC.Collect()
            setmemory()

        End If
    End Sub
    Private Sub setWebWindow()
        Dim x, y, xwidth, yheight As Integer

        TB_GetDesktopWorkArea(x, y, xwidth, yheight)

        ' A window taller than the work area is cut down to that height. The browser is then
        ' pushed 2 px past every edge, which is why 4 is added to its width and height.
        If FormWeb.Height > yheight Then
            FormWeb.Height = yheight
            FormWeb.WebBrowser1.Left = -2
            FormWeb.WebBrowser1.Top = -2
            FormWeb.WebBrowser1.Width = FormWeb.Width + 4
            FormWeb.WebBrowser1.Height = FormWeb.Height + 4
        End If

        Dim xcord As Integer
        Dim ycord As Integer

        ' Places the window's bottom-right corner at xwidth, yheight. With a work area width of
        ' 1280 and a window width of 300, x = 980.
        xcord = xwidth - FormWeb.Width
        ycord = yheight - FormWeb.Height
        FormWeb.Location = New Point(xcord, ycord)

    End Sub
    Protected Sub Shutdown()

        ' Set first so the polling loop stops at its next check. The tray icon is hidden before
        ' closing so it does not linger in the tray.
        exitgeezer = True
        ntfSystemInfo.Visible = False
        Me.Close()
        If Not FormWeb Is Nothing Then
            FormWeb.Close()
        End If

    End Sub
    Private Sub setConnected()

        Dim myBitmap As Bitmap = _
            New Bitmap(ImageList1.Images(0))
        ' Converts image-list entry 0 into an icon handle for the tray; setDisconnected does the
        ' same with entry 1.
        Dim Hicon As System.IntPtr = myBitmap.GetHicon
        Try
            Dim thisIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(Hicon)
            Me.ntfSystemInfo.Icon = thisIcon
            myBitmap = Nothing
            Hicon = Nothing
            thisIcon = Nothing
        Catch ex As Exception
            geezerMsgBoxSmall("Error: encijqencre")
        End Try

    End Sub
    Public Sub setDisconnected()

        Try
            Dim myBitmap2 As Bitmap = _
                New Bitmap(ImageList1.Images(1))
            Dim Hicon2 As System.IntPtr = myBitmap2.GetHicon

            Dim thisIcon2 As System.Drawing.Icon = System.Drawing.Icon.FromHandle(Hicon2)
            Me.ntfSystemInfo.Icon = thisIcon2
            myBitmap2 = Nothing
            Hicon2 = Nothing
            thisIcon2 = Nothing
        Catch ex As Exception
            geezerMsgBoxSmall("Error: 67u67u7")
        End Try

    End Sub
    Private Sub initialise_Web()

        ' The window is shown and messages are pumped before navigating. The 2-second Sleep blocks
        ' this (UI) thread, so the app does not respond during it.
        FormWeb.Show()
        Application.DoEvents()

        Threading.Thread.Sleep(2000)

        Application.DoEvents()

        Dim Flags As Object = 0
        Dim PostData As Object = ""

        Try
            Cursor.Current = Cursors.WaitCursor
            With FormWeb.WebBrowser1

                .Navigate("http://www.textportal.example/desktop/", Flags, _
                                      PostData, _
                                      PostData, _
                                      PostData)

            End With
            Cursor.Current = Cursors.Default

            ' Another blocking pause before the polling thread starts, so the first connection
            ' check comes after navigation has begun.
            Threading.Thread.Sleep(1500)

            startThreading()
        Catch ex As Exception
            geezerMsgBoxSmall("Error: eqrfomenroifm")
        End Try
    End Sub
    Private Sub refresh_web()

        Dim Flags As Object = 0
        Dim PostData As Object = ""

        Try
            Cursor.Current = Cursors.WaitCursor
            With FormWeb.WebBrowser1

                .Navigate("http://www.textportal.example/desktop/", Flags, _
                                      PostData, _
                                      PostData, _
                                      PostData)
            End With
            Cursor.Current = Cursors.Default
            Flags = Nothing
            PostData = Nothing
        Catch ex As Exception
            geezerMsgBoxSmall("Error: ewrfqweqwedc")
        End Try

    End Sub

    ''' <summary>
    ''' Sends the browser to the logout script with the same empty flags and post-data arguments
    ''' used for the home page.
    ''' </summary>
    Private Sub web_logout()

        Dim Flags As Object = 0
        Dim PostData As Object = ""

        Cursor.Current = Cursors.WaitCursor
        With FormWeb.WebBrowser1

            .Navigate("http://www.textportal.example/scripts/logout.php", Flags, _
                                  PostData, _
                                  PostData, _
                                  PostData)

        End With
        Cursor.Current = Cursors.Default


    End Sub
    Private Sub startThreading()
        Try

            t = New Threading.Thread(AddressOf BackgroundProcess)
            ' Below-normal priority keeps the polling from competing with the UI. Only
            ' foreground_checkNetConn raises it, and only for the length of a check.
            t.Priority = Threading.ThreadPriority.BelowNormal
            t.Name = "MonitorInternet"
            t.Start()

        Catch ex As Exception
            geezerMsgBoxSmall("Error: nmf02134jnc3qc")
        End Try

    End Sub
    Private Sub BackgroundProcess()

        Dim interval As Integer
        Dim sec1 As Integer
        Dim sec2 As Integer

        While exitgeezer = False

            ' The first pass after the page load waits 30 s before the next check and moves the
            ' state to "normal"; every later pass waits 10 s.
            If webWindowState = "first_run" Then
                interval = 30000
                webWindowState = "normal"
            Else
                interval = 10000
            End If


            Try
                sec1 = Date.Now.Second
                Try
                    If exitgeezer = False Then
                        foreground_checkNetConn()
                    End If
                Catch ex As Exception
                    geezerMsgBoxSmall("error: wdfkjlhwaf")
                End Try
            Catch ex As Exception
                geezerMsgBoxSmall("error: iwochiuweqcn")
            End Try

            sec2 = Date.Now.Second
            ' Only whole seconds are compared, so a minute wrap is undone by adding 60. For
            ' example, sec1 = 58 and sec2 = 3 gives 63, an elapsed time of 5, and a sleep of 10000
            ' - 5000 = 5000 ms.
            If sec2 < sec1 Then
                sec2 = sec2 + 60
            End If
            ' If the check took as long as the whole interval or longer, the next poll starts at
            ' once with no sleep.
            If (sec2 - sec1) < (interval / 1000) Then
                Threading.Thread.Sleep(interval - (CInt(sec2 - sec1) * 1000))
            End If
            Application.DoEvents()
        End While
        t.Abort()
    End Sub
    Private Sub foreground_checkNetConn()

        Dim isConnected As Boolean = IsConnectionAvailable()

        ' Priority is raised only while the check and any icon or control changes run, then
        ' dropped back below normal. The icon and controls are changed on the form's thread.
        t.Priority = Threading.ThreadPriority.Normal
        ' Edge-triggered. The Invoke calls run only when the result differs from prevConnStatus,
        ' and the icon is swapped before the browser and picture controls.
        If isConnected Then

            If prevConnStatus = False Then
                Me.Invoke(New MethodInvoker(AddressOf setConnected))
                Me.Invoke(New MethodInvoker(AddressOf net_connect_true))
            End If

            prevConnStatus = True
        Else

            If prevConnStatus = True Then
                Me.Invoke(New MethodInvoker(AddressOf setDisconnected))
                Me.Invoke(New MethodInvoker(AddressOf net_connect_false))
            End If

            prevConnStatus = False
        End If
        t.Priority = Threading.ThreadPriority.BelowNormal

    End Sub
    ''' <summary>
    ''' Stops the polling thread and t2 if they were ever created. A field that is still Nothing is
    ''' skipped.
    ''' </summary>
    Public Sub exit_thread()

        If Not t Is Nothing Then
            t.Abort()
        End If

        If Not t2 Is Nothing Then
            t2.Abort()
        End If

    End Sub
    ''' <summary>
    ''' Connected layout: the browser is shown and both placeholder pictures are hidden.
    ''' net_connect_false shows picLostNet in the browser's place instead.
    ''' </summary>
    Private Sub net_connect_true()
        If FormWeb Is Nothing Or FormWeb.WebBrowser1 Is Nothing Or FormWeb.PictureBox1 Is Nothing Or FormWeb.picLostNet Is Nothing Then
            geezerMsgBoxSmall("error: krt43dcd")
            Return
        End If

        Try
            FormWeb.WebBrowser1.Visible = True
            FormWeb.PictureBox1.Visible = False
            FormWeb.picLostNet.Visible = False
        Catch ex As Exception
            geezerMsgBoxSmall("Error: wqefiwqehui")
        End Try
    End Sub
    Private Sub net_connect_false()
        If FormWeb Is Nothing Or FormWeb.WebBrowser1 Is Nothing Or FormWeb.PictureBox1 Is Nothing Or FormWeb.picLostNet Is Nothing Then
            geezerMsgBoxSmall("error: krhgfdcd")
            Return
        End If
        Try
            FormWeb.WebBrowser1.Visible = False
            FormWeb.PictureBox1.Visible = False
            FormWeb.picLostNet.Visible = True
        Catch ex As Exception
            geezerMsgBoxSmall("Error: awidcnbwnlcinu")
        End Try
    End Sub

    Private Sub mnuShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShow.Click

        changeVisibleState()

    End Sub

    Private Sub mnuHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHide.Click

        changeVisibleState()

    End Sub

    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptions.Click

    End Sub

    Private Sub mnuShutdown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click

        Shutdown()

    End Sub

    Private Sub mnuHomePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHomepage.Click

        Dim myUrl As String
        myUrl = "http://www.textportal.example"
        System.Diagnostics.Process.Start(myUrl)

    End Sub

    Private Sub mnuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        Dim oFrmAbout As New frmAbout
        ' The About item is disabled while the modal dialog is open, so the tray menu cannot open
        ' a second one, and it is enabled again once the dialog is disposed.
        ntfSystemInfo.ContextMenu.MenuItems(mnuLocAbout).Enabled = False
        oFrmAbout.ShowDialog()
        oFrmAbout.Dispose()
        ntfSystemInfo.ContextMenu.MenuItems(mnuLocAbout).Enabled = True
    End Sub

    Private Sub mnuContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContacts.Click
        ' The importer is launched only when a connection is available. If Process.Start throws,
        ' the user is told the program could not be found.
        If IsConnectionAvailable() Then
            Try
                System.Diagnostics.Process.Start(Application.StartupPath + "/ContactImporter.exe")
            Catch ex As Exception

                geezerMsgBoxSmall("Unable to find Contact Importer program")

            End Try
        Else
            geezerMsgBoxSmall("Unable to Proceed. No Internet connection available")
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim myUrl As String
        myUrl = "http://textportal.example/help/desktop"
        System.Diagnostics.Process.Start(myUrl)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling itself on the first tick makes this a one-shot collect-and-trim.
        Timer1.Enabled = False
        GC.Collect()
        setmemory()
    End Sub

    Private Sub mnuExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExcel.Click
        ' Opens the workbook through its shell file association from the install folder.
        System.Diagnostics.Process.Start(Application.StartupPath + "\norleTro Excel.xls")
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim sEmail As String
        Dim sCredentials As String
        Dim sMessage As String
        sEmail = "insert_recipient_phone@textportal.example"
        sCredentials = "username:password"
        sMessage = "Enter you text here.[160 chars Maximum]...... For further information, please refer: http://www.textportal.example/email2sms.php"

        Try
            ' If the helper executable cannot be started, the catch opens an email prefilled with
            ' the template recipient, credential and message strings instead.
            System.Diagnostics.Process.Start(Application.StartupPath + "\Email2SMS.exe")
        Catch ex As Exception
            OpenEmail(sEmail, sCredentials, sMessage)
        End Try
    End Sub

End Class
