<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class norleTro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnTray As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents picLostNet As System.Windows.Forms.PictureBox
    Friend WithEvents btnMaximise As System.Windows.Forms.Button
    Friend WithEvents btnStandard As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(norleTro))
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnTray = New System.Windows.Forms.Button
        Me.WebBrowser1 = New AxSHDocVw.AxWebBrowser
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.picLostNet = New System.Windows.Forms.PictureBox
        Me.btnMaximise = New System.Windows.Forms.Button
        Me.btnStandard = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        CType(Me.WebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightGray
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(240, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 24)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Toggle Net Connection"
        Me.Button1.Visible = False
        '
        'btnTray
        '
        Me.btnTray.AccessibleDescription = "Press this button to to place an icon in the system tray."
        Me.btnTray.AccessibleName = "Tray Button"
        Me.btnTray.BackColor = System.Drawing.Color.White
        Me.btnTray.Image = CType(resources.GetObject("btnTray.Image"), System.Drawing.Image)
        Me.btnTray.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTray.Location = New System.Drawing.Point(480, 0)
        Me.btnTray.Name = "btnTray"
        Me.btnTray.Size = New System.Drawing.Size(20, 20)
        Me.btnTray.TabIndex = 12
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.WebBrowser1.CausesValidation = False
        Me.WebBrowser1.Enabled = True
        Me.WebBrowser1.Location = New System.Drawing.Point(424, 40)
        Me.WebBrowser1.OcxState = CType(resources.GetObject("WebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WebBrowser1.RightToLeft = False
        Me.WebBrowser1.Size = New System.Drawing.Size(590, 462)
        Me.WebBrowser1.TabIndex = 13
        Me.WebBrowser1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.AccessibleDescription = "norleTro"
        Me.PictureBox1.AccessibleName = "norleTro"
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(8, 112)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(400, 300)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "norleTro Login"
        '
        'picLostNet
        '
        Me.picLostNet.Image = CType(resources.GetObject("picLostNet.Image"), System.Drawing.Image)
        Me.picLostNet.Location = New System.Drawing.Point(0, 112)
        Me.picLostNet.Name = "picLostNet"
        Me.picLostNet.Size = New System.Drawing.Size(220, 300)
        Me.picLostNet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLostNet.TabIndex = 15
        Me.picLostNet.TabStop = False
        Me.picLostNet.Visible = False
        '
        'btnMaximise
        '
        Me.btnMaximise.AccessibleDescription = "Press this button to to place an icon in the system tray."
        Me.btnMaximise.AccessibleName = "Tray Button"
        Me.btnMaximise.BackColor = System.Drawing.Color.White
        Me.btnMaximise.Image = CType(resources.GetObject("btnMaximise.Image"), System.Drawing.Image)
        Me.btnMaximise.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnMaximise.Location = New System.Drawing.Point(544, 0)
        Me.btnMaximise.Name = "btnMaximise"
        Me.btnMaximise.Size = New System.Drawing.Size(20, 20)
        Me.btnMaximise.TabIndex = 16
        '
        'btnStandard
        '
        Me.btnStandard.AccessibleDescription = "Press this button to to place an icon in the system tray."
        Me.btnStandard.AccessibleName = "Tray Button"
        Me.btnStandard.BackColor = System.Drawing.Color.White
        Me.btnStandard.Enabled = False
        Me.btnStandard.Image = CType(resources.GetObject("btnStandard.Image"), System.Drawing.Image)
        Me.btnStandard.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnStandard.Location = New System.Drawing.Point(512, 0)
        Me.btnStandard.Name = "btnStandard"
        Me.btnStandard.Size = New System.Drawing.Size(20, 20)
        Me.btnStandard.TabIndex = 17
        '
        'btnRefresh
        '
        Me.btnRefresh.AccessibleDescription = "Press this button to to place an icon in the system tray."
        Me.btnRefresh.AccessibleName = "Tray Button"
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRefresh.Location = New System.Drawing.Point(440, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(20, 20)
        Me.btnRefresh.TabIndex = 18
        '
        'norleTro
        '
        Me.AccessibleDescription = "norleTro"
        Me.AccessibleName = "norleTro"
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(576, 380)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnStandard)
        Me.Controls.Add(Me.btnMaximise)
        Me.Controls.Add(Me.picLostNet)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnTray)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "norleTro"
        Me.ShowInTaskbar = False
        Me.Tag = "norleTro"
        Me.Text = "norleTro"
        Me.TopMost = True
        CType(Me.WebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
