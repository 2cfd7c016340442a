''' <summary>
''' The About dialog: the program's title and version.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        ' The window title and the two labels take their text from AssemblyInfo's Title and
        ' Version.
        Dim oAsm As New AssemblyInfo
        lblTitle = New System.Windows.Forms.Label
        lblVersion = New System.Windows.Forms.Label
        btnOK = New System.Windows.Forms.Button
        ' Each control is placed by hand in a 280-wide client area: 12 + 256 leaves a 12-pixel
        ' margin on both sides, and the button at 96 + 88 / 2 = 140 is centred.
        lblTitle.SetBounds(12, 12, 256, 24)
        lblTitle.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        lblTitle.Text = oAsm.Title
        lblVersion.SetBounds(12, 40, 256, 20)
        lblVersion.Text = "Version " & oAsm.Version
        btnOK.SetBounds(96, 72, 88, 28)
        btnOK.Text = "OK"
        ' Clicking OK, or pressing Enter through AcceptButton, ends ShowDialog with OK.
        btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButton = btnOK
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblTitle, lblVersion, btnOK})
        Me.Text = "About " & oAsm.Title
        ' The button's bottom edge is at 72 + 28 = 100, which leaves 12 pixels below it in the
        ' 112-high area.
        Me.ClientSize = New System.Drawing.Size(280, 112)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub
End Class
