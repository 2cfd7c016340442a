''' <summary>
''' The login dialog and MainContact, against the web service stand-in; a control touched from a thread
''' other than its own fails, as on Windows.
''' </summary>
Public Class LoginTests
    Implements IClassFixture(Of Service), IDisposable

    ''' <summary>
    ''' Registry key in which the dialog keeps the last phone number (UserId) and country id
    ''' (CountryId).
    ''' </summary>
    Private Const Key As String = "Software\Beep\norleTro"

    ''' <summary>
    ''' Before each test the shared attempt counter and login flag are reset, and touching a control
    ''' from another thread is made to throw, so background work that updates the form directly
    ''' fails the test.
    ''' </summary>
    Public Sub New(ByVal service As Service)
        retrievePasswordCount = 0
        acceptLogin = False
        Control.CheckForIllegalCrossThreadCalls = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Turned off again after every test so the setting does not carry into other test classes.
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    ''' <summary>Opens the dialog as MainContact does and waits until the countries are loaded.</summary>
    Private Function OpenLogin() As frmLogin
        ' ProgressBar1 shows while countries load; polling stops once it hides or after 150
        ' rounds.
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
        ' A CountryId of 300, past the 218 entries, leaves the dialog hidden.
        RegWrite(Key, "CountryId", "300")
        Using login As frmLogin = OpenLogin()
            Assert.False(login.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineTheDialogWarnsOnceAtATimeAndLoginWaitsForTheCountries()
        Dim mostOpen As Integer = 0
        Dim started As Date = Date.Now
        ' Every 50 ms the timer records how many info boxes are visible at once and, after 1.5 s,
        ' closes them so the offline warnings cannot stall the pump.
        Dim watcher As New Timer With {.Interval = 50}
        AddHandler watcher.Tick,
            Sub()
                Dim boxes As List(Of frmInfoSmall) = Application.OpenForms.OfType(Of frmInfoSmall)().Where(Function(f) f.Visible).ToList()
                mostOpen = Math.Max(mostOpen, boxes.Count)
                If Date.Now > started.AddSeconds(1.5) Then boxes.ForEach(Sub(b) b.Close())
            End Sub
        ' SetLink(False) cuts the network; Finally restores it even when an assertion fails.
        SetLink(False)
        Try
            Using login As New frmLogin
                login.Show()
                login.CheckBox1.Checked = False
                Assert.False(login.XpButton_OK.Enabled)
                watcher.Start()
                Pump(2500)
                watcher.Stop()
            End Using
        Finally
            SetLink(True)
        End Try
        Assert.Equal(1, mostOpen)
    End Sub

    <Fact>
    Public Sub OnlyATrueReplyLogsInWhateverItsLinesEndIn()
        Using login As frmLogin = OpenLogin()
            userPhone = "61412345678"
            userPass = "secret"
            Dim result As Object = Nothing
            ' WithReplies swaps the service's answer; a first line of true is accepted even with
            ' CRLF line ends, and the second line becomes the user name.
            WithReplies(Function(request) "true" & vbCrLf & "Jane Citizen" & vbCrLf, Sub() result = CallPrivate(login, "checkPassword", 0))
            Assert.Equal("Accept", result)
            Assert.Equal("Jane Citizen", userName)
            ' A reply without true on its first line, such as an HTML error page, gives "Error".
            WithReplies(Function(request) "<html>Service unavailable</html>", Sub() result = CallPrivate(login, "checkPassword", 0))
            Assert.Equal("Error", result)
        End Using
    End Sub

    <Fact>
    Public Sub PhoneNumbersTakeTheirCountrysPrefix()
        Using login As frmLogin = OpenLogin()
            For Each c As String() In {New String() {"Albania, Socialist Republic of", "355"}, New String() {"Gabon Republic", "241"}}
                ' The leading 0 is dropped and the country code prefixed, so Albania turns
                ' 0612345678 into 355612345678.
                Dim args As Object() = {"0612345678", c(0), False}
                CallPrivate(login, "convertPhoneNumber", args)
                Assert.Equal(c(1) & "612345678", args(0))
            Next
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
            ' With neither Outlook source checked and the phone off, no source remains and OK is
            ' disabled.
            Assert.False(login.XpButton_OK.Enabled)
            ' Choosing the phone shows one warning and, since a source exists again, re-enables
            ' OK.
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
            ' Char 13 is Enter; CountryId 8 selects Australia, so the login stores 61412345678
            ' while the registry keeps the number as typed.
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
                ' MainContact shows the dialog modally, so a timer makes the attempts: on an
                ' enabled dialog with an empty password it types a wrong one and clicks OK up to
                ' five times while the dialog stays visible.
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
        ' Four refusals each show a message, and the last message ends the login, leaving
        ' acceptLogin false.
        Assert.Equal(4, texts.Where(Function(t) t.StartsWith("Your login details were incorrect.")).Count())
        Assert.StartsWith("You entered your password incorrectly too many times!", texts.Last())
    End Sub
End Class
