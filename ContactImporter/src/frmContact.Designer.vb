Partial Class frmContact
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents TextBox_PhoneNumber As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_Company As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_LastName As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_FirstName As System.Windows.Forms.TextBox
	Friend WithEvents List_GeezerServer As System.Windows.Forms.ListBox
	Friend WithEvents List_OutlookInit As System.Windows.Forms.CheckedListBox
	Friend WithEvents GroupBox3 As NETXP.Controls.XPGroupBox
	Friend WithEvents Button7 As NETXP.Controls.XPButton
	Friend WithEvents ComboBox_Country As System.Windows.Forms.ComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents TextBox_International As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents CheckBox_Favourite As NETXP.Controls.XPCheckBox
	Friend WithEvents XpButton_Close As NETXP.Controls.XPButton
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents XpButton_DeSelectAll As NETXP.Controls.XPButton
	Friend WithEvents XpButton_SelectAll As NETXP.Controls.XPButton
	Friend WithEvents Label_whichContact As System.Windows.Forms.Label
	Friend WithEvents XpButton_Help As NETXP.Controls.XPButton
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Timer3 As System.Windows.Forms.Timer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmContact))
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.List_OutlookInit = New System.Windows.Forms.CheckedListBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.TextBox_PhoneNumber = New System.Windows.Forms.TextBox
		Me.TextBox_Company = New System.Windows.Forms.TextBox
		Me.TextBox_LastName = New System.Windows.Forms.TextBox
		Me.TextBox_FirstName = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.GroupBox4 = New System.Windows.Forms.GroupBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.List_GeezerServer = New System.Windows.Forms.ListBox
		Me.ComboBox_Country = New System.Windows.Forms.ComboBox
		Me.GroupBox3 = New NETXP.Controls.XPGroupBox
		Me.Label_whichContact = New System.Windows.Forms.Label
		Me.CheckBox_Favourite = New NETXP.Controls.XPCheckBox
		Me.TextBox_International = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Button7 = New NETXP.Controls.XPButton
		Me.XpButton_Close = New NETXP.Controls.XPButton
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.XpButton_DeSelectAll = New NETXP.Controls.XPButton
		Me.XpButton_SelectAll = New NETXP.Controls.XPButton
		Me.XpButton_Help = New NETXP.Controls.XPButton
		Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label6)
		Me.GroupBox2.Controls.Add(Me.List_OutlookInit)
		Me.GroupBox2.Location = New System.Drawing.Point(5, 8)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(235, 344)
		Me.GroupBox2.TabIndex = 17
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Outlook"
		Me.GroupBox2.Visible = False
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(8, 312)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(216, 24)
		Me.Label6.TabIndex = 24
		Me.Label6.Text = "Existing Contacts in Outlook."
		'
		'List_OutlookInit
		'
		Me.List_OutlookInit.CheckOnClick = True
		Me.List_OutlookInit.Location = New System.Drawing.Point(8, 16)
		Me.List_OutlookInit.Name = "List_OutlookInit"
		Me.List_OutlookInit.Size = New System.Drawing.Size(216, 274)
		Me.List_OutlookInit.TabIndex = 1
		Me.List_OutlookInit.ThreeDCheckBoxes = True
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(11, 221)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(152, 40)
		Me.Label2.TabIndex = 23
		Me.Label2.Text = "Modifications to these contacts will not be updated in Outlook"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(8, 128)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(56, 16)
		Me.Label8.TabIndex = 14
		Me.Label8.Text = "Phone:"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 152)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(48, 16)
		Me.Label7.TabIndex = 13
		Me.Label7.Text = "Country:"
		'
		'TextBox_PhoneNumber
		'
		Me.TextBox_PhoneNumber.Location = New System.Drawing.Point(64, 128)
		Me.TextBox_PhoneNumber.MaxLength = 16
		Me.TextBox_PhoneNumber.Name = "TextBox_PhoneNumber"
		Me.TextBox_PhoneNumber.Size = New System.Drawing.Size(104, 20)
		Me.TextBox_PhoneNumber.TabIndex = 7
		Me.TextBox_PhoneNumber.Text = ""
		'
		'TextBox_Company
		'
		Me.TextBox_Company.Location = New System.Drawing.Point(64, 104)
		Me.TextBox_Company.MaxLength = 55
		Me.TextBox_Company.Name = "TextBox_Company"
		Me.TextBox_Company.Size = New System.Drawing.Size(104, 20)
		Me.TextBox_Company.TabIndex = 6
		Me.TextBox_Company.Text = ""
		'
		'TextBox_LastName
		'
		Me.TextBox_LastName.Location = New System.Drawing.Point(64, 80)
		Me.TextBox_LastName.MaxLength = 55
		Me.TextBox_LastName.Name = "TextBox_LastName"
		Me.TextBox_LastName.Size = New System.Drawing.Size(104, 20)
		Me.TextBox_LastName.TabIndex = 5
		Me.TextBox_LastName.Text = ""
		'
		'TextBox_FirstName
		'
		Me.TextBox_FirstName.Location = New System.Drawing.Point(64, 56)
		Me.TextBox_FirstName.MaxLength = 55
		Me.TextBox_FirstName.Name = "TextBox_FirstName"
		Me.TextBox_FirstName.Size = New System.Drawing.Size(104, 20)
		Me.TextBox_FirstName.TabIndex = 4
		Me.TextBox_FirstName.Text = ""
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(8, 56)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(32, 16)
		Me.Label9.TabIndex = 4
		Me.Label9.Text = "First:"
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(8, 104)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(56, 16)
		Me.Label11.TabIndex = 2
		Me.Label11.Text = "Company:"
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(8, 80)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(32, 16)
		Me.Label10.TabIndex = 1
		Me.Label10.Text = "Last:"
		'
		'Timer1
		'
		Me.Timer1.Interval = 200
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.Label3)
		Me.GroupBox4.Controls.Add(Me.List_GeezerServer)
		Me.GroupBox4.Location = New System.Drawing.Point(432, 8)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(216, 344)
		Me.GroupBox4.TabIndex = 19
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "norleTro"
		Me.GroupBox4.Visible = False
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(4, 304)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(208, 32)
		Me.Label3.TabIndex = 24
		Me.Label3.Text = "Existing contacts in your norleTro contacts database"
		'
		'List_GeezerServer
		'
		Me.List_GeezerServer.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		Me.List_GeezerServer.BackColor = System.Drawing.SystemColors.Control
		Me.List_GeezerServer.Location = New System.Drawing.Point(8, 16)
		Me.List_GeezerServer.Name = "List_GeezerServer"
		Me.List_GeezerServer.SelectionMode = System.Windows.Forms.SelectionMode.None
		Me.List_GeezerServer.Size = New System.Drawing.Size(200, 277)
		Me.List_GeezerServer.TabIndex = 3
		'
		'ComboBox_Country
		'
		Me.ComboBox_Country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox_Country.Location = New System.Drawing.Point(64, 152)
		Me.ComboBox_Country.Name = "ComboBox_Country"
		Me.ComboBox_Country.Size = New System.Drawing.Size(104, 21)
		Me.ComboBox_Country.TabIndex = 8
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox3.Controls.Add(Me.Label_whichContact)
		Me.GroupBox3.Controls.Add(Me.Label11)
		Me.GroupBox3.Controls.Add(Me.Label10)
		Me.GroupBox3.Controls.Add(Me.Label7)
		Me.GroupBox3.Controls.Add(Me.Label8)
		Me.GroupBox3.Controls.Add(Me.TextBox_PhoneNumber)
		Me.GroupBox3.Controls.Add(Me.TextBox_Company)
		Me.GroupBox3.Controls.Add(Me.TextBox_LastName)
		Me.GroupBox3.Controls.Add(Me.TextBox_FirstName)
		Me.GroupBox3.Controls.Add(Me.ComboBox_Country)
		Me.GroupBox3.Controls.Add(Me.Label9)
		Me.GroupBox3.Controls.Add(Me.CheckBox_Favourite)
		Me.GroupBox3.Controls.Add(Me.Label2)
		Me.GroupBox3.Enabled = False
		Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.GroupBox3.Location = New System.Drawing.Point(248, 80)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(176, 272)
		Me.GroupBox3.TabIndex = 25
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Edit Contact Details"
		'
		'Label_whichContact
		'
		Me.Label_whichContact.Location = New System.Drawing.Point(8, 19)
		Me.Label_whichContact.Name = "Label_whichContact"
		Me.Label_whichContact.Size = New System.Drawing.Size(160, 29)
		Me.Label_whichContact.TabIndex = 30
		'
		'CheckBox_Favourite
		'
		Me.CheckBox_Favourite.BackColor = System.Drawing.Color.Transparent
		Me.CheckBox_Favourite.Location = New System.Drawing.Point(8, 176)
		Me.CheckBox_Favourite.Name = "CheckBox_Favourite"
		Me.CheckBox_Favourite.Size = New System.Drawing.Size(80, 24)
		Me.CheckBox_Favourite.TabIndex = 9
		Me.CheckBox_Favourite.Text = "Favourite"
		'
		'TextBox_International
		'
		Me.TextBox_International.Enabled = False
		Me.TextBox_International.Location = New System.Drawing.Point(288, 376)
		Me.TextBox_International.Name = "TextBox_International"
		Me.TextBox_International.Size = New System.Drawing.Size(104, 20)
		Me.TextBox_International.TabIndex = 10
		Me.TextBox_International.Text = ""
		Me.TextBox_International.Visible = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(288, 360)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(112, 16)
		Me.Label1.TabIndex = 29
		Me.Label1.Text = "International Format"
		Me.Label1.Visible = False
		'
		'Button7
		'
		Me.Button7.BackColor = System.Drawing.SystemColors.Control
		Me.Button7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button7.Enabled = False
		Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button7.Location = New System.Drawing.Point(248, 32)
		Me.Button7.Name = "Button7"
		Me.Button7.Size = New System.Drawing.Size(176, 32)
		Me.Button7.TabIndex = 2
		Me.Button7.Text = "---> Upload to norleTro --->"
		'
		'XpButton_Close
		'
		Me.XpButton_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.XpButton_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.XpButton_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.XpButton_Close.Location = New System.Drawing.Point(544, 360)
		Me.XpButton_Close.Name = "XpButton_Close"
		Me.XpButton_Close.Size = New System.Drawing.Size(104, 32)
		Me.XpButton_Close.TabIndex = 4
		Me.XpButton_Close.Text = "Exit"
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(8, 8)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(232, 392)
		Me.Label4.TabIndex = 26
		Me.Label4.Text = "Please Be Patient While norleTro Loads...This may take several minutes."
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(432, 8)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(216, 392)
		Me.Label5.TabIndex = 27
		Me.Label5.Text = "Please Be Patient While norleTro Loads...This may take several minutes."
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'XpButton_DeSelectAll
		'
		Me.XpButton_DeSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.XpButton_DeSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.XpButton_DeSelectAll.Location = New System.Drawing.Point(127, 360)
		Me.XpButton_DeSelectAll.Name = "XpButton_DeSelectAll"
		Me.XpButton_DeSelectAll.Size = New System.Drawing.Size(112, 32)
		Me.XpButton_DeSelectAll.TabIndex = 28
		Me.XpButton_DeSelectAll.Text = "Deselect All"
		Me.XpButton_DeSelectAll.Visible = False
		'
		'XpButton_SelectAll
		'
		Me.XpButton_SelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.XpButton_SelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.XpButton_SelectAll.Location = New System.Drawing.Point(5, 360)
		Me.XpButton_SelectAll.Name = "XpButton_SelectAll"
		Me.XpButton_SelectAll.Size = New System.Drawing.Size(112, 32)
		Me.XpButton_SelectAll.TabIndex = 29
		Me.XpButton_SelectAll.Text = "Select All"
		Me.XpButton_SelectAll.Visible = False
		'
		'XpButton_Help
		'
		Me.XpButton_Help.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.XpButton_Help.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.XpButton_Help.Location = New System.Drawing.Point(432, 360)
		Me.XpButton_Help.Name = "XpButton_Help"
		Me.XpButton_Help.Size = New System.Drawing.Size(104, 32)
		Me.XpButton_Help.TabIndex = 30
		Me.XpButton_Help.Text = "Help"
		Me.XpButton_Help.Visible = False
		'
		'Timer3
		'
		Me.Timer3.Interval = 500
		'
		'frmContact
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.XpButton_Close
		Me.ClientSize = New System.Drawing.Size(656, 406)
		Me.ControlBox = False
		Me.Controls.Add(Me.XpButton_Help)
		Me.Controls.Add(Me.XpButton_SelectAll)
		Me.Controls.Add(Me.XpButton_DeSelectAll)
		Me.Controls.Add(Me.XpButton_Close)
		Me.Controls.Add(Me.Button7)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.GroupBox4)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.TextBox_International)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmContact"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "norleTro Contacts Editor"
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
