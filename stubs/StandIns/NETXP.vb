' STAND-IN for the NETXP control library (not here): each control hands on to its Windows Forms
' counterpart, and NotifyIconEx to NotifyIcon. Only the members the programs call are here.
Namespace NETXP.Controls
    Public Class XPButton
        Inherits Button
    End Class

    Public Class XPGroupBox
        Inherits GroupBox
    End Class

    Public Class XPCheckBox
        Inherits CheckBox
    End Class

    ''' <summary>Kind of input mask; the programs only use 0 (no mask).</summary>
    Public Enum Mask
        None = 0
    End Enum

    Public Class MaskedTextBox
        Inherits TextBox

        Public Property Masked As Mask
    End Class
End Namespace

Namespace NETXP.Components
    Public Enum NotifyInfoFlags
        None = 0
        Info = 1
        Warning = 2
        [Error] = 3
    End Enum

    ''' <summary>A tray icon with balloons: NotifyIcon does the work.</summary>
    Public Class NotifyIconEx
        Inherits System.ComponentModel.Component

        Private WithEvents trayIcon As New NotifyIcon
        ' The shell shows balloons whatever thread asks; here the balloon is a window of the icon's thread.
        Private ReadOnly uiContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler

        Public Property ContextMenu As ContextMenu
            Get
                Return trayIcon.ContextMenu
            End Get
            Set(ByVal value As ContextMenu)
                trayIcon.ContextMenu = value
            End Set
        End Property

        Public Property Icon As System.Drawing.Icon
            Get
                Return trayIcon.Icon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                trayIcon.Icon = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return trayIcon.Text
            End Get
            Set(ByVal value As String)
                trayIcon.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return trayIcon.Visible
            End Get
            Set(ByVal value As Boolean)
                trayIcon.Visible = value
            End Set
        End Property

        Public Sub ShowBalloon(ByVal title As String, ByVal text As String, ByVal flags As NotifyInfoFlags, ByVal timeout As Integer)
            If uiContext Is Nothing Then
                trayIcon.ShowBalloonTip(timeout, title, text, CType(flags, ToolTipIcon))
            Else
                uiContext.Post(Sub(state) trayIcon.ShowBalloonTip(timeout, title, text, CType(flags, ToolTipIcon)), Nothing)
            End If
        End Sub

        ' NotifyIcon here also clicks on the right button, which opens the context menu instead.
        Private lastButton As MouseButtons = MouseButtons.Left

        Private Sub trayIcon_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trayIcon.MouseDown
            lastButton = e.Button
        End Sub

        Private Sub trayIcon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles trayIcon.Click
            If lastButton = MouseButtons.Left Then RaiseEvent Click(Me, e)
        End Sub

        Private Sub trayIcon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles trayIcon.DoubleClick
            RaiseEvent DoubleClick(Me, e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then trayIcon.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
