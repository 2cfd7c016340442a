' Keeps a fixed-width web view window docked at the bottom-right of the desktop work area,
' switching between a standard 380-pixel and a taller 580-pixel height. On load and on each size
' button, the work area is read, the height is capped to fit, and the window is moved so its
' bottom edge sits on the work area's bottom. The size buttons enable each other, so only the
' other size is offered.
Option Explicit On
Public Class norleTro

    Private Sub frmWeb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 380
        Me.Width = 576
        setWindowLocation()
    End Sub

    ''' <summary>
    ''' Load must set the size first, because every position here is worked out from Me.Width and
    ''' Me.Height.
    ''' </summary>
    Private Sub setWindowLocation()
        Dim barHeight As Integer
        Dim barPosition As Integer
        Dim screenHeight As Integer
        Dim screenWidth As Integer

        Call TB_GetDesktopWorkArea(barPosition, screenHeight, screenWidth, barHeight)
        ' Caps the height so newY below never goes negative and the window never rises above the
        ' screen top.
        If Me.Height > barHeight Then
            Me.Height = barHeight
        End If
        ' With screenWidth 1920, barHeight 1040 and a 576 by 380 window, the corner lands at
        ' (1344, 660).
        Dim newX As Integer = screenWidth - Me.Width
        Dim newY As Integer = barHeight - Me.Height

        Me.Location = New Point(newX, newY)

        WebBrowser1.Left = 0
        WebBrowser1.Top = 0
        WebBrowser1.Width = Me.Width
        WebBrowser1.Height = Me.Height

        ' Buttons go right to left from the right edge, 1 pixel apart and 3 from the top; maximise
        ' leaves one extra button width plus 5 pixels, refresh one extra width.
        btnMaximise.Left = Me.Width - (btnMaximise.Width * 2) - 5
        btnMaximise.Top = 3
        btnStandard.Left = btnMaximise.Left - btnStandard.Width - 1
        btnStandard.Top = 3

        btnTray.Left = btnStandard.Left - btnTray.Width - 1
        btnTray.Top = 3
        btnRefresh.Left = btnTray.Left - (btnRefresh.Width * 2) - 1
        btnRefresh.Top = 3

        ' Integer division centres both pictures, rounding odd differences down.
        PictureBox1.Left = (Me.Width - PictureBox1.Width) \ 2
        PictureBox1.Top = (Me.Height - PictureBox1.Height) \ 2

        picLostNet.Left = (Me.Width - picLostNet.Width) \ 2
        picLostNet.Top = (Me.Height - picLostNet.Height) \ 2

    End Sub

    Private Sub btnTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTray.Click
        FormMain.changeVisibleState()
    End Sub

    Private Sub btnSizeWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximise.Click
        btnStandard.Enabled = True
        btnMaximise.Enabled = False
        Dim barHeight As Integer
        Dim barPosition As Integer
        Dim screenHeight As Integer
        Dim screenWidth As Integer

        Call TB_GetDesktopWorkArea(barPosition, screenHeight, screenWidth, barHeight)
        ' A work area shorter than 580 gives the window its full height instead.
        If barHeight >= 580 Then
            Me.Height = 580
        ElseIf barHeight < 580 Then
            Me.Height = barHeight
        End If
        Dim newX As Integer = screenWidth - Me.Width
        Dim newY As Integer = barHeight - Me.Height

        Me.Location = New Point(newX, newY)
        ' Only the browser height follows the resize; buttons and pictures keep their load-time
        ' positions.
        WebBrowser1.Height = Me.Height
    End Sub

    Private Sub btnStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStandard.Click
        btnMaximise.Enabled = True
        btnStandard.Enabled = False
        Dim barHeight As Integer
        Dim barPosition As Integer
        Dim screenHeight As Integer
        Dim screenWidth As Integer

        Call TB_GetDesktopWorkArea(barPosition, screenHeight, screenWidth, barHeight)
        Me.Height = 380
        Dim newX As Integer = screenWidth - Me.Width
        Dim newY As Integer = barHeight - Me.Height

        Me.Location = New Point(newX, newY)
        WebBrowser1.Height = Me.Height
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim noVar As Object = 0
        Dim naVar As Object = ""
        Try
            ' The wait cursor shows while Navigate runs; a thrown error shows a small message box.
            System.Windows.Forms.Cursor.Current() = System.Windows.Forms.Cursors.WaitCursor
            WebBrowser1.Navigate("http://www.textdesk.example/desktop/", noVar, naVar, naVar, naVar)
            System.Windows.Forms.Cursor.Current() = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            geezerMsgBoxSmall("Error: gfyftrfuyv")
        End Try
    End Sub
End Class
