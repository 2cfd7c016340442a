''' <summary>The login dialog and MainContact, against the web service stand-in.</summary>
Public Class LoginTests
    Implements IClassFixture(Of Service)

    Private Const Key As String = "Software\Beep\norleTro"

    Public Sub New(ByVal service As Service)
        retrievePasswordCount = 0
        acceptLogin = False
    End Sub

    ''' <summary>Opens the dialog as MainContact does and waits until the countries are loaded.</summary>
    Private Function OpenLogin() As frmLogin
        Dim login As New frmLogin
        login.Show()
        For i As Integer = 1 To 150
            Pump(100)
            If Not login.ProgressBar1.Visible Then Exit For
        Next
        Return login
    End Function

    <Fact>
    Public Sub DialogFillsThePhoneAndTheLastCountryOrAustralia()
        RegWrite(Key, "UserId", "0412345678")
        RegDelete(Key, "CountryId")
        Using login As frmLogin = OpenLogin()
            Assert.Equal("0412345678", login.MaskedTextBox_phoneNumber.Text)
            Assert.Equal(218, login.Frm2_ComboBox_Country.Items.Count)
            Assert.Equal("Australia", login.Frm2_ComboBox_Country.SelectedItem)
            Assert.False(login.ProgressBar1.Visible)
        End Using
        RegWrite(Key, "CountryId", "32")
        Using login As frmLogin = OpenLogin()
            Assert.Equal("Canada", login.Frm2_ComboBox_Country.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub SourcesToggleDescribeThemselvesAndThePhoneWarns()
        Using login As frmLogin = OpenLogin()
            Assert.True(OutlookSelected And OutlookExpressSelected And OnlySearchMobilesSelected)
            Assert.False(PhoneSelected)
            CallPrivate(login, "PictureBox2_MouseMove", login.PictureBox2, EventArgs.Empty)
            Assert.Equal("Outlook Express", login.GroupBox4.Text)
            login.CheckBox1.Checked = False
            login.CheckBox2.Checked = False
            Assert.False(OutlookSelected Or OutlookExpressSelected)
            Assert.Equal(BorderStyle.None, login.PictureBox1.BorderStyle)
            Assert.False(login.XpButton_OK.Enabled)
            Dim warnings As List(Of String) = WithDialogs(Of frmInfo)(Sub() CallPrivate(login, "PictureBox3_Click", login.PictureBox3, EventArgs.Empty))
            Assert.True(PhoneSelected And login.CheckBox3.Checked)
            Assert.StartsWith("This option is an experimental feature.", Assert.Single(warnings))
            Assert.True(login.XpButton_OK.Enabled)
            login.OnlySearchMobile.Checked = False
            Assert.False(OnlySearchMobilesSelected)
        End Using
    End Sub

    <Fact>
    Public Sub RightPasswordFromTheEnterKeySavesTheUserAndOpensTheEditor()
        RegWrite(Key, "UserId", "0412345678")
        RegWrite(Key, "CountryId", "8")
        Using login As frmLogin = OpenLogin()
            login.MaskedTextBox_Password.Text = "secret"
            CallPrivate(login, "MaskedTextBox_Password_EnterKey", login.MaskedTextBox_Password, New KeyPressEventArgs(ChrW(13)))
            Assert.True(acceptLogin)
            Assert.False(login.Visible)
        End Using
        Assert.Equal("Jane Citizen", userName)
        Assert.Equal("61412345678", userPhone)
        Assert.Equal("Australia", defaultCountry)
        Assert.Equal("0412345678", RegRead(Key, "UserId"))
        Assert.Equal("8", RegRead(Key, "CountryId"))
    End Sub

    <Fact>
    Public Sub WrongPasswordsAreRefusedAndTooManyEndTheLogin()
        RegWrite(Key, "UserId", "0412345678")
        RegWrite(Key, "CountryId", "8")
        Dim texts As New List(Of String)
        texts.AddRange(WithDialogs(Of frmInfoSmall)(
            Sub()
                Dim watcher As New Timer With {.Interval = 200}
                AddHandler watcher.Tick,
                    Sub()
                        For Each f As frmLogin In Application.OpenForms.OfType(Of frmLogin)().ToList()
                            If f.XpButton_OK.Enabled AndAlso f.MaskedTextBox_Password.Text = "" Then
                                f.MaskedTextBox_Password.Text = "wrong"
                                For attempt As Integer = 1 To 5
                                    If f.Visible Then f.XpButton_OK.PerformClick()
                                Next
                            End If
                        Next
                    End Sub
                watcher.Start()
                MainContact()
                watcher.Stop()
            End Sub))
        Assert.False(acceptLogin)
        Assert.Equal(4, texts.Where(Function(t) t.StartsWith("Your login details were incorrect.")).Count())
        Assert.StartsWith("You entered your password incorrectly too many times!", texts.Last())
    End Sub
End Class
