Imports System.IO

''' <summary>The contact editor as MainContact opens it after a login, against the web service stand-in.</summary>
Public Class EditorTests
    Implements IClassFixture(Of Service)

    ''' <summary>
    ''' Shared by every test in the class through IClassFixture; its Folder also receives the
    ''' phonebook file.
    ''' </summary>
    Private ReadOnly service As Service

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the stored contacts are reset and the global
    ''' source choices return to Outlook, Outlook Express and mobiles only, with the phone off; the
    ''' phone test that sets PhoneSelected relies on this.
    ''' </summary>
    Public Sub New(ByVal fixture As Service)
        service = fixture
        service.ResetContacts()
        OutlookSelected = True
        OutlookExpressSelected = True
        PhoneSelected = False
        OnlySearchMobilesSelected = True
    End Sub

    ''' <summary>
    ''' Polls Pump(100) up to 900 times until GroupBox2 shows, taken as the lists having loaded; the
    ''' editor is returned even if it never shows, so a slow load fails in the assertions instead.
    ''' </summary>
    Private Function OpenEditor(Optional ByVal phone As String = "61412345678", Optional ByVal password As String = "secret") As frmContact
        Dim editor As New frmContact("Jane Citizen", password, phone, "Australia", "")
        editor.Show()
        For i As Integer = 1 To 900
            Pump(100)
            If editor.GroupBox2.Visible Then Exit For
        Next
        Return editor
    End Function

    ''' <summary>
    ''' Collapses runs of spaces and tabs in each item to one space, so a padded row compares as
    ''' "number first last" whatever column widths the list uses.
    ''' </summary>
    Private Shared Function Lines(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object)().Select(Function(o) String.Join(" ", o.ToString().Split({" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries))).ToArray()
    End Function

    ''' <summary>The editor's fields of the contact whose last name is given.</summary>
    Private Shared Function Contact(ByVal editor As frmContact, ByVal lastName As String) As String()
        ' arrayContacts is indexed field first, contact second; fields 0 to 7 are first name, last
        ' name, company, number, country, source mark, flag and international number, as the edit
        ' test shows. First throws when no last name matches, and only the first match is
        ' returned.
        Dim contacts(,) As String = CType(Field(editor, "arrayContacts"), String(,))
        Dim index As Integer = Enumerable.Range(0, contacts.GetLength(1)).First(Function(i) contacts(1, i) = lastName)
        Return Enumerable.Range(0, 8).Select(Function(f) contacts(f, index)).ToArray()
    End Function

    ''' <summary>Clicks Upload, closing its messages, until the norleTro list holds the given number; returns the messages.</summary>
    Private Shared Function Upload(ByVal editor As frmContact, ByVal stored As Integer) As List(Of String)
        Return WithDialogs(Of frmInfoSmall)(
            Sub()
                ' Done once the service list reaches the expected count and Button7 has turned off
                ' again; the extra second of pumping lets the closing message arrive so
                ' WithDialogs records it.
                editor.Button7.PerformClick()
                For i As Integer = 1 To 100
                    Pump(100)
                    If editor.List_GeezerServer.Items.Count = stored AndAlso Not editor.Button7.Enabled Then Exit For
                Next
                Pump(1000)
            End Sub)
    End Function

    <Fact>
    Public Sub LoadListsServiceContactsAndNewComputerContactsSortedWithoutRepeats()
        Using editor As frmContact = OpenEditor()
            Assert.Equal("Jane Citizen, welcome to norleTro Contact Importer.", editor.Text)
            Assert.Equal({"0422222222 Alice Smith", "0411111111 Bob Builder"}, Lines(editor.List_GeezerServer))
            Assert.Equal({"0466666666 Greta Green", "0477777777 Harry Hill", "447700900123 Jack Jones", "0488888888 Kim Lee"}, Lines(editor.List_OutlookInit))
        End Using
    End Sub

    <Fact>
    Public Sub AUserWithoutContactsGetsAnEmptyServiceList()
        Dim editor As frmContact = Nothing
        ' Opened inside WithDialogs so any message is caught. For an account without contacts the
        ' service answers true, a header row and a no-contacts line, and the editor must show
        ' neither a message nor a row. Five computer rows, against four when the service holds
        ' contacts, show the computer list leaves out what the service already has.
        Dim messages As List(Of String) = WithDialogs(Of frmInfoSmall)(Sub() editor = OpenEditor("61400000000", "empty"))
        Using editor
            Assert.Empty(messages)
            Assert.Empty(editor.List_GeezerServer.Items)
            Assert.Equal(5, editor.List_OutlookInit.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EditsAreCheckedAndKept()
        Using editor As frmContact = OpenEditor()
            ' Selecting a row loads it into the edit box; with Australia the leading 0 is replaced
            ' by 61, so 0466666666 gives 61466666666, and New Zealand gives 64466666666.
            editor.List_OutlookInit.SelectedIndex = 0
            Assert.Equal({"Greta", "0466666666", "61466666666", "Australia"}, {editor.TextBox_FirstName.Text, editor.TextBox_PhoneNumber.Text, editor.TextBox_International.Text, editor.ComboBox_Country.SelectedItem})
            editor.ComboBox_Country.SelectedItem = "New Zealand"
            Assert.Equal("64466666666", editor.TextBox_International.Text)
            editor.ComboBox_Country.SelectedItem = "Australia"

            ' Edits are checked only when GroupBox3's exit handler runs, called here by
            ' reflection; each call returns the messages it raised.
            Dim leaveEditBox As Func(Of List(Of String)) = Function() WithDialogs(Of frmInfoSmall)(Sub() CallPrivate(editor, "GroupBox3_OnExit", editor.GroupBox3, EventArgs.Empty))
            editor.TextBox_PhoneNumber.Text = "04abc"
            Dim refused As List(Of String) = leaveEditBox()
            Assert.Contains("Please enter the mobile/cell only with chars[0-9]", Assert.Single(refused))
            ' Spaces and a dash pass the number check and are stripped, but the bad first name
            ' refuses the whole edit, so the stored first name stays unchanged.
            editor.TextBox_PhoneNumber.Text = "0499 999-999"
            editor.TextBox_FirstName.Text = "'!"
            refused = leaveEditBox()
            Assert.Contains("The first name you have entered is invalid.", Assert.Single(refused))
            Assert.Equal("Greta", Contact(editor, "Green")(0))

            editor.TextBox_FirstName.Text = "Gretel"
            Assert.Empty(leaveEditBox())
            Dim kept As String() = Contact(editor, "Green")
            ' An empty company is stored as "--", and the international number is rebuilt from the
            ' new local one.
            Assert.Equal({"Gretel", "Green", "--", "0499999999", "Australia", "outlook", "n", "61499999999"}, kept)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingCountsTheContactsAndEnablesUpload()
        Using editor As frmContact = OpenEditor()
            ' Button7, the upload button, is enabled only while at least one contact is checked.
            editor.XpButton_SelectAll.PerformClick()
            Assert.Equal("Selected 4 of 4 Contacts", editor.Label_whichContact.Text)
            Assert.True(editor.Button7.Enabled)
            editor.XpButton_DeSelectAll.PerformClick()
            Assert.Equal("Selected 0 of 4 Contacts", editor.Label_whichContact.Text)
            Assert.False(editor.Button7.Enabled)
            ' Checking a row sets that contact's source mark to "selected"; row 2 is the third
            ' contact in first-name order.
            editor.List_OutlookInit.SelectedIndex = 2
            editor.List_OutlookInit.SetItemChecked(2, True)
            Assert.Equal("Selected 1 of 4 Contacts", editor.Label_whichContact.Text)
            Assert.Equal("selected", Contact(editor, "Jones")(5))
        End Using
    End Sub

    <Fact>
    Public Sub UploadStoresTheSelectedContactsAndReloadsBothLists()
        Using editor As frmContact = OpenEditor()
            editor.List_OutlookInit.SelectedIndex = 0
            editor.List_OutlookInit.SetItemChecked(0, True)
            editor.List_OutlookInit.SelectedIndex = 3
            editor.List_OutlookInit.SetItemChecked(3, True)
            ' The stored row shows the comma and ampersand removed, leaving two spaces in "Acme
            ' Lee  Co", which keeps the service's comma-split field lists and &-split form fields
            ' aligned.
            editor.TextBox_Company.Text = "Acme, Lee & Co"
            CallPrivate(editor, "GroupBox3_OnExit", editor.GroupBox3, EventArgs.Empty)
            Dim messages As List(Of String) = Upload(editor, 4)
            Assert.Equal({"Please be patient while your contacts are updated.", "Contact update complete."}, messages)
            Assert.Contains("61412345678,Greta,Green,--,61466666666,n", service.StoredContacts())
            Assert.Contains("61412345678,Kim,Lee,Acme Lee  Co,61488888888,n", service.StoredContacts())
            Assert.Equal({"0422222222 Alice Smith", "0411111111 Bob Builder", "0466666666 Greta Green", "0488888888 Kim Lee"}, Lines(editor.List_GeezerServer))
            Assert.Equal({"0477777777 Harry Hill", "447700900123 Jack Jones"}, Lines(editor.List_OutlookInit))
        End Using
    End Sub

    <Fact>
    Public Sub NumbersTurnInternationalAndBack()
        Using editor As frmContact = OpenEditor()
            ' Reflection writes the ByRef number back into args(0); a third argument of True
            ' converts international to local, and a number without the country's 61 prefix is
            ' left as it is.
            Dim args As Object() = {"0412345678", "Australia", False}
            CallPrivate(editor, "convertPhoneNumber", args)
            Assert.Equal("61412345678", args(0))
            args = {"61412345678", "Australia", True}
            CallPrivate(editor, "convertPhoneNumber", args)
            Assert.Equal("0412345678", args(0))
            args = {"447700900123", "Australia", True}
            CallPrivate(editor, "convertPhoneNumber", args)
            Assert.Equal("447700900123", args(0))
        End Using
    End Sub

    ''' <summary>The phone stand-in, linked by socat to a pty named COM7 in the working folder.</summary>
    Private Function StartPhone() As Process
        File.WriteAllLines(Path.Combine(service.Folder, "phonebook.txt"), {"ME,1,+61433333333,Carol Phone", "ME,12,0444444444,Dave", "SM,1,0455555555,Erin Sim"})
        Dim phoneExe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/Phone/bin/Debug/Phone.exe"))
        ' socat makes a pseudo-terminal linked as COM7 in service.Folder and runs the phone
        ' program on its other end; the serial class opens COMn in the process's working folder,
        ' so the editor finds the phone only if that folder is service.Folder.
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=COM7 ""EXEC:mono " & phoneExe & " phonebook.txt""") With {.UseShellExecute = False, .WorkingDirectory = service.Folder})
        ' Waits up to five seconds for the link to appear; the process is returned even if it
        ' never does.
        For i As Integer = 1 To 50
            If File.Exists(Path.Combine(service.Folder, "COM7")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return socat
    End Function

    <Fact>
    Public Sub PhoneContactsAreReadWithTheATPhoneBookCommands()
        Dim socat As Process = StartPhone()
        Try
            Using editor As frmContact = OpenEditor()
                ' No COM8 file exists, so that port check fails, while COM7 answers.
                Assert.False(CBool(CallPrivate(editor, "check_Ports", 8)))
                Assert.True(CBool(CallPrivate(editor, "check_Ports", 7)))
                CallPrivate(editor, "btnGetContacts", 7)
                CallPrivate(editor, "update_List_OutlookInit")
                ' Phone contacts join the computer list in first-name order; the plus sign is
                ' dropped from the first number, which keeps its 61 form.
                Assert.Equal({"61433333333 Carol Phone", "0444444444 Dave", "0455555555 Erin Sim", "0466666666 Greta Green", "0477777777 Harry Hill", "447700900123 Jack Jones", "0488888888 Kim Lee"}, Lines(editor.List_OutlookInit))
            End Using
        Finally
            socat.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AfterThePhoneIsReadAnUploadReloadsEveryStoredContact()
        Dim socat As Process = StartPhone()
        Try
            ' With the phone selected the editor reads it while opening, so the opening runs
            ' inside WithDialogs; the constructor puts PhoneSelected back for later tests.
            PhoneSelected = True
            Dim editor As frmContact = Nothing
            WithDialogs(Of frmInfoSmall)(Sub() editor = OpenEditor())
            Using editor
                Assert.Contains("0444444444 Dave", Lines(editor.List_OutlookInit))
                Dim kim As Integer = Array.IndexOf(Lines(editor.List_OutlookInit), "0488888888 Kim Lee")
                editor.List_OutlookInit.SelectedIndex = kim
                editor.List_OutlookInit.SetItemChecked(kim, True)
                editor.TextBox_PhoneNumber.Text = "0499 999 999"
                CallPrivate(editor, "GroupBox3_OnExit", editor.GroupBox3, EventArgs.Empty)
                ' Only the edited contact is sent, so the service list grows from 2 to 3 and shows
                ' the new number without spaces.
                Dim messages As List(Of String) = Upload(editor, 3)
                Assert.Equal({"Please be patient while your contacts are updated.", "Contact update complete."}, messages)
                Assert.Equal({"0422222222 Alice Smith", "0411111111 Bob Builder", "0499999999 Kim Lee"}, Lines(editor.List_GeezerServer))
                Assert.DoesNotContain(Lines(editor.List_OutlookInit), Function(l) l.EndsWith("Kim Lee"))
            End Using
        Finally
            socat.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesTheEditor()
        ' No Using: the test checks that the close button disposes the form itself once 200 ms of
        ' pumping lets the close run.
        Dim editor As frmContact = OpenEditor()
        editor.XpButton_Close.PerformClick()
        Pump(200)
        Assert.True(editor.IsDisposed)
    End Sub
End Class
