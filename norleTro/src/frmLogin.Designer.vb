Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label_Password As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBox_Password As NETXP.Controls.MaskedTextBox
    Friend WithEvents XpButton_OK As NETXP.Controls.XPButton
    Friend WithEvents XpButton_Cancel As NETXP.Controls.XPButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Frm2_ComboBox_Country As System.Windows.Forms.ComboBox
    Friend WithEvents Label_phoneNumber As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBox_phoneNumber As NETXP.Controls.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents OnlySearchMobile As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.Label_Password = New System.Windows.Forms.Label
        Me.MaskedTextBox_Password = New NETXP.Controls.MaskedTextBox
        Me.XpButton_OK = New NETXP.Controls.XPButton
        Me.XpButton_Cancel = New NETXP.Controls.XPButton
        Me.Frm2_ComboBox_Country = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label_phoneNumber = New System.Windows.Forms.Label
        Me.MaskedTextBox_phoneNumber = New NETXP.Controls.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.OnlySearchMobile = New System.Windows.Forms.CheckBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Password
        '
        Me.Label_Password.Location = New System.Drawing.Point(112, 48)
        Me.Label_Password.Name = "Label_Password"
        Me.Label_Password.Size = New System.Drawing.Size(120, 16)
        Me.Label_Password.TabIndex = 7
        Me.Label_Password.Text = "Password"
        '
        'MaskedTextBox_Password
        '
        Me.MaskedTextBox_Password.Location = New System.Drawing.Point(240, 48)
        Me.MaskedTextBox_Password.Masked = CType(0, NETXP.Controls.Mask)
        Me.MaskedTextBox_Password.Name = "MaskedTextBox_Password"
        Me.MaskedTextBox_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.MaskedTextBox_Password.Size = New System.Drawing.Size(128, 20)
        Me.MaskedTextBox_Password.TabIndex = 2
        Me.MaskedTextBox_Password.Text = ""
        '
        'XpButton_OK
        '
        Me.XpButton_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.XpButton_OK.Enabled = False
        Me.XpButton_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.XpButton_OK.Location = New System.Drawing.Point(264, 352)
        Me.XpButton_OK.Name = "XpButton_OK"
        Me.XpButton_OK.Size = New System.Drawing.Size(128, 40)
        Me.XpButton_OK.TabIndex = 4
        Me.XpButton_OK.Text = "Login"
        '
        'XpButton_Cancel
        '
        Me.XpButton_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.XpButton_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.XpButton_Cancel.Location = New System.Drawing.Point(8, 352)
        Me.XpButton_Cancel.Name = "XpButton_Cancel"
        Me.XpButton_Cancel.Size = New System.Drawing.Size(128, 40)
        Me.XpButton_Cancel.TabIndex = 5
        Me.XpButton_Cancel.Text = "Cancel"
        '
        'Frm2_ComboBox_Country
        '
        Me.Frm2_ComboBox_Country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Frm2_ComboBox_Country.Location = New System.Drawing.Point(240, 72)
        Me.Frm2_ComboBox_Country.Name = "Frm2_ComboBox_Country"
        Me.Frm2_ComboBox_Country.Size = New System.Drawing.Size(128, 21)
        Me.Frm2_ComboBox_Country.TabIndex = 3
        '
        'Label_phoneNumber
        '
        Me.Label_phoneNumber.Location = New System.Drawing.Point(112, 24)
        Me.Label_phoneNumber.Name = "Label_phoneNumber"
        Me.Label_phoneNumber.Size = New System.Drawing.Size(112, 16)
        Me.Label_phoneNumber.TabIndex = 13
        Me.Label_phoneNumber.Text = "Mobile/Cell Number"
        '
        'MaskedTextBox_phoneNumber
        '
        Me.MaskedTextBox_phoneNumber.Location = New System.Drawing.Point(240, 24)
        Me.MaskedTextBox_phoneNumber.Masked = CType(0, NETXP.Controls.Mask)
        Me.MaskedTextBox_phoneNumber.Name = "MaskedTextBox_phoneNumber"
        Me.MaskedTextBox_phoneNumber.Size = New System.Drawing.Size(128, 20)
        Me.MaskedTextBox_phoneNumber.TabIndex = 1
        Me.MaskedTextBox_phoneNumber.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(112, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Initialising Application"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 120)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Please Be Patient While norleTro Loads...This may take several minutes."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.XpButton_OK)
        Me.GroupBox1.Controls.Add(Me.XpButton_Cancel)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 401)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblDescription)
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.GroupBox4.Location = New System.Drawing.Point(8, 272)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(384, 72)
        Me.GroupBox4.TabIndex = 27
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Description"
        '
        'lblDescription
        '
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblDescription.Location = New System.Drawing.Point(7, 16)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(361, 48)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "Please enter your norleTro account details and select the sources to import cont" & _
        "acts from"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox4)
        Me.GroupBox3.Controls.Add(Me.Label_phoneNumber)
        Me.GroupBox3.Controls.Add(Me.Frm2_ComboBox_Country)
        Me.GroupBox3.Controls.Add(Me.MaskedTextBox_Password)
        Me.GroupBox3.Controls.Add(Me.Label_Password)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.MaskedTextBox_phoneNumber)
        Me.GroupBox3.Controls.Add(Me.ProgressBar1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(384, 104)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "norleTro Account Details"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(24, 32)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(48, 56)
        Me.PictureBox4.TabIndex = 16
        Me.PictureBox4.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(240, 72)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(128, 24)
        Me.ProgressBar1.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.OnlySearchMobile)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.CheckBox3)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 128)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(384, 136)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Contacts Source"
        '
        'OnlySearchMobile
        '
        Me.OnlySearchMobile.Location = New System.Drawing.Point(32, 104)
        Me.OnlySearchMobile.Name = "OnlySearchMobile"
        Me.OnlySearchMobile.Size = New System.Drawing.Size(256, 24)
        Me.OnlySearchMobile.TabIndex = 25
        Me.OnlySearchMobile.TabStop = False
        Me.OnlySearchMobile.Text = "Only search for mobile phone numbers"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(304, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 21
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Tag = "Mobile/Cell Phone"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "Microsoft Outlook"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(322, 72)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox3.TabIndex = 24
        Me.CheckBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(160, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 20
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Tag = "Outlook Express"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(32, 72)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox1.TabIndex = 22
        Me.CheckBox1.TabStop = False
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(178, 72)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox2.TabIndex = 23
        Me.CheckBox2.TabStop = False
        '
        'frmLogin
        '
        Me.AccessibleDescription = "norleTro"
        Me.AccessibleName = "norleTro"
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(410, 416)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login to norleTro Account"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
