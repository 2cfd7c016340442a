''' <summary>
''' A small message dialog: the message and an OK button.
''' </summary>
Public Class frmInfoSmall
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New(ByVal message As String)
        MyBase.New()
        lblMessage = New System.Windows.Forms.Label
        btnOK = New System.Windows.Forms.Button
        lblMessage.Text = message
        lblMessage.Location = New System.Drawing.Point(12, 12)
        ' frmInfo changes this to TopLeft after this constructor runs.
        lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        btnOK.Text = "OK"
        btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButton = btnOK
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(btnOK)
        Me.Text = "norleTro"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        ' Keeps the message above other windows, even when the program is not in front.
        Me.TopMost = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        ' Must run after both controls exist. frmInfo calls it again with 400 by 220, which
        ' replaces this layout.
        SetMessageSize(New System.Drawing.Size(296, 80))
    End Sub

    ''' <summary>Sizes the message area and places the OK button under it.</summary>
    Protected Sub SetMessageSize(ByVal size As System.Drawing.Size)
        lblMessage.Size = size
        ' Centres the button under the label, 8 pixels below it. For example, with 296 by 80, x =
        ' 12 + 208 \ 2 = 116 and y = 100.
        btnOK.SetBounds(12 + (size.Width - 88) \ 2, 20 + size.Height, 88, 28)
        ' Adds a 12-pixel margin on each side and room for the button: 296 by 80 gives a 320 by
        ' 140 client area, and the button ends 12 pixels above the bottom.
        Me.ClientSize = New System.Drawing.Size(size.Width + 24, size.Height + 60)
    End Sub
End Class
