Option Strict Off
Option Explicit On 
Imports Microsoft.Win32
Imports System.Net.WebClient
Imports System.Web
Imports System.Text
Imports System
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Login window: loads a built-in country table into the combo box, checks the typed number and
''' password against an online account, and records which contact sources to search. t3 and t4 drive
''' loading and its time limit, and the shared flags set here (acceptLogin, userPhone, userPass,
''' userName, defaultCountry and the contact-source flags) are read after the form closes.
''' </summary>
Public Class frmLogin

    ''' <summary>
    ''' Country table; VB upper bounds are inclusive, so this holds 4 rows by 221 columns. Row 0
    ''' holds the name shown in the combo box, row 1 the prefix a number is given, and row 2 the
    ''' prefix it replaces. Only rows 0 to 2 and columns 0 to 217 are filled by ManualarrayCountrys.
    ''' </summary>
    Private arrayCountry(3, 220) As String
    ''' <summary>
    ''' Last column index that convertPhoneNumber scans, inclusive. It stays 0 until getCountrydata
    ''' sets it to 217, so before loading only the first entry can ever match.
    ''' </summary>
    Private arrayCountrySize As Integer
    ''' <summary>
    ''' Re-entry guard. Setting a CheckBox's Checked from code raises CheckedChanged, which calls
    ''' TogglePicBox again. While this is True, TogglePicBox skips its toggle and so does not flip
    ''' the selection straight back.
    ''' </summary>
    Private SuppressChange As Boolean
    ''' <summary>
    ''' t3 starts the country load and t4 runs the progress bar that also acts as the load's time
    ''' limit. Each one aborts the other when it finishes first, and both stay Nothing until the
    ''' first successful Timer1 tick.
    ''' </summary>
    Private t3, t4 As Thread

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub XpButton_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles XpButton_OK.Click
        clickOK()
    End Sub

    ''' <summary>
    ''' Runs from the OK button and from Enter in the password box. It reads the credentials into
    ''' the shared userPhone and userPass, asks checkPassword for a verdict, and then closes the
    ''' form or reports the problem. The wait cursor is reset on every path by the final line.
    ''' </summary>
    Private Sub clickOK()
        Me.Cursor() = Cursors.WaitCursor
        If IsConnectionAvailable() = True Then
            ' userPhone is rewritten ByRef into the number with the international prefix. The
            ' masked box keeps the text exactly as typed.
            userPhone = MaskedTextBox_phoneNumber.Text
            'convert phone number to active country's international prefix
            convertPhoneNumber(userPhone, defaultCountry, False)
            'Read Phone Number and Password
            userPass = MaskedTextBox_Password.Text

            ' Only Deny answers raise the counter, and Cancel resets it to 0. Starting from 0,
            ' four denied attempts are allowed (counts 0, 1, 2 and 3). The next OK closes the form
            ' without a check and leaves acceptLogin as it was.
            If retrievePasswordCount <= 3 Then
                'Check Password against the online account
                Dim response As String = checkPassword(0)
                ' checkPassword returns exactly one of "Accept", "Deny" or "Error". Anything other
                ' than the first two is handled as a connection problem.
                If response = "Accept" Then
                    'Password was accepted. Save details and continue loading main form
                    acceptLogin = True
                    'Save the Phone Number to the Registry.
                    Dim result As Boolean = WriteUserInReg(MaskedTextBox_phoneNumber.Text, Frm2_ComboBox_Country.SelectedIndex)
                    Me.Cursor() = Cursors.Default
                    Me.Close() 'closes form
                    ' The threads are stopped after Close, so a t4 still running cannot reach its
                    ' own error path later and show "Unable to load countries".
                    killthreads()
                ElseIf response = "Deny" Then
                    'Password was denied, re-attempt, until counter reaches 3
                    geezerMsgBoxSmall("Your login details were incorrect." + vbNewLine + vbNewLine + "Please confirm you have selected" + vbNewLine + "the correct country, and CAPS lock is off")
                    retrievePasswordCount = retrievePasswordCount + 1
                    ' The form stays open so the user can correct the country or password and
                    ' press OK again.
                    killthreads()
                Else
                    ' got error while trying to retrieve password. Provide user with
                    'short wait time and pop up venue to either wait or cancel the load.
                    geezerMsgBoxSmall("Unable to establish connection to norleTro." + vbNewLine + vbNewLine + "(1) Please confirm Internet Connection is available" + vbNewLine + "(2) Please wait 1 minute and try again")
                End If
            Else
                ' Once the attempt limit is passed, the form closes with no further server call.
                Me.Cursor() = Cursors.Default
                Me.Close() 'closes form
            End If
        Else
            geezerMsgBoxSmall("Internet Connection NOT available")
        End If
        Me.Cursor() = Cursors.Default
    End Sub

    ''' <summary>
    ''' Aborts whichever of t3 and t4 has been created. A Nothing thread (loading never started) is
    ''' skipped rather than dereferenced.
    ''' </summary>
    Private Sub killthreads()
        If t3 Is Nothing Then
        Else
            t3.Abort()
        End If

        If t4 Is Nothing Then
        Else
            t4.Abort()
        End If
    End Sub
    'LOAD

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resets the shared contact-source choices on every load, shows them on the controls,
        ' restores the last phone number, and starts Timer1. The first tick begins the country
        ' load.
        Me.Cursor() = Cursors.Default

        'Initialise ContactSources Properties
        OutlookSelected = True
        ' These defaults overwrite any earlier choice each time the form loads: the first two
        ' sources and mobile-only search are on, and the phone source is off.
        OutlookExpressSelected = True
        PhoneSelected = False
        OnlySearchMobilesSelected = True
        'Set the Display to contain the Options selected
        InitialiseContactSource()
        ' The phone box is filled before the countries exist. The matching country index is
        ' restored later by getCountrydata.
        MaskedTextBox_phoneNumber.Text = ReadUserFromReg("user")
        'Start the Display Timer
        Timer1.Enabled = True

        'Zero the ContactSource
        ContactSourceSelected = ""
    End Sub

    'Configure the Display to contain the ContactsSource Options selected.
    Private Sub InitialiseContactSource()
        ' Raising the guard first stops the Checked assignments below from reaching TogglePicBox.
        ' Without it, TogglePicBox would flip each source against the picture border that has not
        ' been set yet.
        SuppressChange = True
        ' Each source flag is mirrored onto its checkbox and picture border. A raised border
        ' (Fixed3D) means selected, and TogglePicBox reads the border back as the current state.
        If OutlookSelected = True Then
            CheckBox1.Checked = True
            PictureBox1.BorderStyle = BorderStyle.Fixed3D
        Else
            CheckBox1.Checked = False
            PictureBox1.BorderStyle = BorderStyle.None
        End If

        If OutlookExpressSelected = True Then
            CheckBox2.Checked = True
            PictureBox2.BorderStyle = BorderStyle.Fixed3D
        Else
            CheckBox2.Checked = False
            PictureBox2.BorderStyle = BorderStyle.None
        End If

        If PhoneSelected = True Then
            CheckBox3.Checked = True
            PictureBox3.BorderStyle = BorderStyle.Fixed3D
        Else
            CheckBox3.Checked = False
            PictureBox3.BorderStyle = BorderStyle.None
        End If

        ' OnlySearchMobile is not guarded by SuppressChange. Its CheckedChanged only copies the
        ' same value back into OnlySearchMobilesSelected, which is harmless.
        If OnlySearchMobilesSelected = True Then
            OnlySearchMobile.Checked = True
        Else
            OnlySearchMobile.Checked = False
        End If

        ' The guard is lowered so that later user clicks toggle normally.
        SuppressChange = False
    End Sub

    'Timer. Start loading the country data
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Loading waits for a connection. On success the timer stops for good, so the threads
        ' below are created once.
        If isConnectionAvailable() = True Then
            Timer1.Enabled = False
        Else
            ' The timer is stopped while geezerMsgBoxSmall runs, so further ticks do not queue
            ' behind it. It is restarted afterwards, which makes a missing connection retry on the
            ' next tick instead of giving up.
            Timer1.Enabled = False
            geezerMsgBoxSmall("Unable to Proceed No Internet connection available")
            Timer1.Enabled = True
            Exit Sub
        End If

        ' The new thread only hands getCountrydata to the UI thread through Invoke, so the whole
        ' load, including every control update, runs on the UI thread. t3 stays blocked inside
        ' Invoke until getCountrydata returns.
        t3 = New Thread(Sub() Me.Invoke(New MethodInvoker(AddressOf getCountrydata)))
        t3.Priority = ThreadPriority.AboveNormal
        t3.Name = "getCountrydata"
        t3.Start()

        ' Runs at the same time as the load. If the progress bar fills before getCountrydata
        ' aborts this thread, the load is treated as failed.
        t4 = New Thread(AddressOf cycleProgress)
        t4.Priority = ThreadPriority.AboveNormal
        t4.Name = "cycleProgressBar"
        t4.Start()
    End Sub

    ''' <summary>
    ''' Time limit for the country load. Each step adds 10 to the bar on the UI thread and then
    ''' sleeps 650 times the square root of the new value. From a value of 0, the first sleep is
    ''' 650*sqrt(10), about 2055 ms. If Maximum were 100, the ten sleeps would add up to about 46
    ''' seconds. getCountrydata ends the loop early by aborting this thread.
    ''' </summary>
    Private Sub cycleProgress()
        Dim endThread As Integer = 0
        Do Until endThread > 0
            ' The check is made before each step. A bar already at Maximum ends the loop at once
            ' without sleeping.
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                Me.Invoke(New MethodInvoker(Sub() ProgressBar1.Value = ProgressBar1.Value + 10))
                Thread.Sleep(CInt(650 * Math.Sqrt(ProgressBar1.Value)))
            Else
                'end the loop and show an alarm that countries are not loading.
                endThread = endThread + 1
            End If
        Loop

        ' Reached only when the bar filled before the load finished. The load thread is aborted,
        ' the user is told, and the form is closed on the UI thread through Invoke.
        If endThread > 0 Then
            If t3 Is Nothing Then
            Else
                t3.Abort()
            End If
            'Display Error Message
            geezerMsgBoxSmall("Error: Unable to load countries")
            Me.Invoke(New MethodInvoker(AddressOf Close))
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through t3's Invoke. It fills the country table, lists all 218 names
    ''' in the combo box, restores the last selected country, and reveals the login controls. On
    ''' success it aborts t4 so the time limit never fires. Any exception aborts both threads and
    ''' closes the form.
    ''' </summary>
    Private Sub getCountrydata()
        Dim LastCountry As String
        'Clear defaultCountry
        defaultCountry = ""
        
        'stop Timer
        Timer1.Enabled = False

        'Read the last Country index from RegKey
        Try
            ' Holds the combo index written by WriteUserInReg after an earlier Accept, kept as a
            ' string and converted implicitly under Option Strict Off.
            LastCountry = ReadUserFromReg("country")
            ' With no saved value, the index defaults to 8, the table entry at column 8. A
            ' non-numeric or out-of-range saved value makes the SelectedIndex assignment below
            ' throw, which ends in the Catch branch and closes the form.
            If LastCountry = "" Then LastCountry = 8

            'GET COUNTRY DATA
            ManualarrayCountrys()
            ' Combo item i is filled from table column i, in the same order. Because of this,
            ' SelectedIndex, the saved registry index and the table column all refer to the same
            ' country.
            For i As Integer = 0 To 217
                'Write data to comboboxes
                Frm2_ComboBox_Country.Items.Add(arrayCountry(0, i))
            Next
            ' This is the last filled column, so convertPhoneNumber's inclusive loop covers
            ' entries 0 through 217.
            arrayCountrySize = 217

            'Display Data in ComboBoxes
            Me.Cursor() = Cursors.Default
            GroupBox1.Visible = True
            Label1.Visible = False

            'make the last selected country the defaul value in the combobox
            Frm2_ComboBox_Country.SelectedIndex = LastCountry
            'Set default  as the last country index selected
            defaultCountry = Frm2_ComboBox_Country.SelectedItem

            MaskedTextBox_phoneNumber.Focus()
            ' Stopping the progress thread here removes the time limit, so cycleProgress cannot
            ' close a form whose load succeeded.
            t4.Abort()

            Frm2_ComboBox_Country.Visible = True
            ProgressBar1.Visible = False
            Label2.Text = "Country"

            ' OK is enabled once the countries exist. After this, TogglePicBox also requires
            ' Items.Count > 0 before it enables OK.
            XpButton_OK.Enabled = True

        Catch ex As Exception
            ' Failure path: the loader and the timer thread are both stopped before the form
            ' closes, so neither acts on a closed form.
            If t3 Is Nothing Then
            Else
                t3.Abort()
            End If
            t4.Abort()
            Me.Close()
        End Try
        ' This runs after both the Try and the Catch, including after Me.Close in the Catch
        ' branch.
        MaskedTextBox_phoneNumber.Focus()
    End Sub

    ''' <summary>
    ''' Posts the current userPhone and a value derived from userPass by stringtoMD5 to the account
    ''' service. The reply is reduced to "Accept", "Deny" or "Error". A failed upload is retried by
    ''' calling this function again with attempts raised by one. On Accept, the shared userName is
    ''' set from the reply's second line.
    ''' </summary>
    Private Function checkPassword(ByVal attempts As Integer) As String
        'first Check the connection is online
        If IsConnectionAvailable() = True Then
            ' A new WebClient is made for each call, and also for each retry, since each retry is
            ' a fresh call.
            Dim Client As New WebClient
            Dim Data As Byte()
            Dim dataString As Byte()
            Dim i As Integer
            Dim tokens() As String
            Dim texstr As String
            Dim uploadString As String
            'hash Password
            uploadString = "mobile_number=" & userPhone & "&password=" & stringtoMD5(userPass) & "& type=check"
            'add content type header to send data via POST.
            Client.Headers.Add(("Content-Type"), ("application/x-www-form-urlencoded"))
            'Required to stop a 403 Error thrown on "UploadData" because the ssystem is a a "off site query"
            Client.Headers.Add(("user-agent"), ("norleTro Desktop"))

            ' The body is sent as ASCII bytes, so any non-ASCII character in the number cannot be
            ' carried as typed.
            dataString = System.Text.Encoding.ASCII.GetBytes(uploadString)
            ' Any exception from the upload starts the retry path. Nothing from the failed call is
            ' kept.
            Try
                'Load data to the server with the "Check" parameter.
                Data = Client.UploadData("http://www.contacts-service.example/scripts/getContacts.php", "POST", dataString)
            Catch ex As Exception

                ' The wait before each retry is attempts*20 ms, so 0 ms, then 20 ms, then 40 ms.
                ' The call made with attempts = 3 gives up, so a dead connection costs at most
                ' four uploads before "Error" is returned.
                If attempts > 2 Then
                    Me.Cursor() = Cursors.Default
                    Return "Error"
                Else
                    Me.Cursor() = Cursors.WaitCursor
                    Thread.Sleep(attempts * 20) ' short sleep then re-attempt.
                    Return checkPassword(attempts + 1)
                End If
            End Try

            'Convert Web Query to String
            texstr = System.Text.Encoding.Default.GetString(Data)
            tokens = texstr.Split(New String() {vbCrLf, vbCr, vbLf}, StringSplitOptions.None)
            ' A reply starting with "f" is a refusal. userName is cleared so no earlier name
            ' survives a failed login.
            If System.Text.Encoding.Default.GetString(Data).StartsWith("t") = False AndAlso System.Text.Encoding.Default.GetString(Data).StartsWith("f") = True Then
                'Password is NOT Accepted. Display the Login Forms again
                userName = ""
                Me.Cursor() = Cursors.Default
                Return "Deny"
            End If
            ' Any reply starting with neither "f" nor "t", including an empty one, is reported as
            ' an error, not as a refusal.
            If texstr.StartsWith("t") = False Then
                Me.Cursor() = Cursors.Default
                Return "Error"
            End If
            'Password Accepted. Proceed to get the Users Contact Data
            'return username
            For i = 1 To 1
                ' ParseLine splits the line into values, and each one overwrites userName. The
                ' last value, with spaces trimmed from both ends, is what remains.
                Dim values() As String = ParseLine(tokens(i))
                For j As Integer = 0 To values.Length - 1
                    userName = values(j)
                    userName = LTrim(userName)
                    userName = RTrim(userName)
                Next
            Next
            Me.Cursor = Cursors.Default
            Return "Accept"
        End If
        ' Reached only when no connection is available. No request is sent.
        Me.Cursor() = Cursors.Default
        Return "Error"
    End Function

    ''' <summary>
    ''' Swaps a number's leading prefix using the table row for the named country. With local False,
    ''' row 2's prefix is replaced by row 1's. With local True, row 1's is replaced by row 2's. For
    ''' example, with column 8 (prefix "61", old prefix "0"), "0400000000" becomes "61400000000"
    ''' when local is False. A number that does not start with the expected prefix is left as it is.
    ''' </summary>
    Private Sub convertPhoneNumber(ByRef mobile_number As String, ByVal country As String, ByVal local As Boolean)
        Dim prefix, oldPrefix As String

        ' The scan does not stop at the first match, so the last column whose name equals country
        ' wins. Names that appear twice in the table, such as columns 97 and 98, carry the same
        ' prefixes in the table, so the result is the same whichever one is used.
        For i As Integer = 0 To arrayCountrySize
            If arrayCountry(0, i) = country Then
                prefix = arrayCountry(1, i)
                oldPrefix = arrayCountry(2, i)
            End If
        Next

        ' When no name matches, both prefixes become empty. StartsWith("") is then true and
        ' Remove(0, 0) removes nothing, so the number passes through unchanged after the internal
        ' error message.
        If prefix Is Nothing Then
            prefix = ""
            oldPrefix = ""
            geezerMsgBoxSmall("Internal Error ID:T9876")
        End If

        ' When both prefixes are equal, as in columns 32 and 205 ("1" and "1"), either direction
        ' leaves the number unchanged.
        If local = True Then
            If mobile_number.StartsWith(prefix) = True Then
                mobile_number = oldPrefix + mobile_number.Remove(0, prefix.Length)
            End If
        Else
            If mobile_number.StartsWith(oldPrefix) = True Then
                mobile_number = prefix + mobile_number.Remove(0, oldPrefix.Length)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps defaultCountry equal to the shown country name, which clickOK passes to
    ''' convertPhoneNumber. This matters because convertPhoneNumber matches by name, not by index.
    ''' </summary>
    Private Sub Frm2_ComboBox_Country_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frm2_ComboBox_Country.SelectedIndexChanged
        defaultCountry = Frm2_ComboBox_Country.SelectedItem
    End Sub

    ''' <summary>
    ''' Cancelling marks the login as not accepted and resets the Deny counter, so a later login
    ''' starts with the full allowance.
    ''' </summary>
    Private Sub XpButton_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton_Cancel.Click
        acceptLogin = False
        retrievePasswordCount = 0
        Me.Close()
        GC.Collect()
    End Sub

    'PLACE ALL COUNTRYS IN ARRAY
    Public Sub ManualarrayCountrys()
        ' Fills the table in three passes, one per row. A country's name, prefix and replaced
        ' prefix have to share the same column number. The combo box and the saved registry index
        ' follow column order, so inserting or reordering a column shifts every saved selection.
        arrayCountry(0, 0) = "Albania, Socialist Republic of"
        arrayCountry(0, 1) = "Andorra"
        arrayCountry(0, 2) = "Angola"
        arrayCountry(0, 3) = "Anguilla"
        arrayCountry(0, 4) = "Argentina"
        arrayCountry(0, 5) = "Armenia"
        arrayCountry(0, 6) = "Aruba"
        arrayCountry(0, 7) = "Ascension Island"
        arrayCountry(0, 8) = "Australia"
        arrayCountry(0, 9) = "Austria"
        arrayCountry(0, 10) = "Azerbaijan"
        arrayCountry(0, 11) = "Bahamas"
        arrayCountry(0, 12) = "Bahrain"
        arrayCountry(0, 13) = "Bangladesh, Peoples Republic of"
        arrayCountry(0, 14) = "Barbados"
        arrayCountry(0, 15) = "Belarus"
        arrayCountry(0, 16) = "Belgium"
        arrayCountry(0, 17) = "Belize"
        arrayCountry(0, 18) = "Benin, Peoples Republic of"
        arrayCountry(0, 19) = "Bermuda"
        arrayCountry(0, 20) = "Bhutan"
        arrayCountry(0, 21) = "Bolivia"
        arrayCountry(0, 22) = "Bosnia"
        arrayCountry(0, 23) = "Botswanna"
        arrayCountry(0, 24) = "Brazil"
        arrayCountry(0, 25) = "British Virgin Islands"
        arrayCountry(0, 26) = "Brunei"
        arrayCountry(0, 27) = "Bulgaria"
        arrayCountry(0, 28) = "Burkina Faso"
        arrayCountry(0, 29) = "Burundi"
        arrayCountry(0, 30) = "Cambodia"
        arrayCountry(0, 31) = "Cameroon, United Republic of"
        arrayCountry(0, 32) = "Canada"
        arrayCountry(0, 33) = "Cape Verde Islands"
        arrayCountry(0, 34) = "Cayman Islands"
        arrayCountry(0, 35) = "Central African Republic"
        arrayCountry(0, 36) = "Chad Republic"
        arrayCountry(0, 37) = "Chile"
        arrayCountry(0, 38) = "China, Peoples Republic of"
        arrayCountry(0, 39) = "Christmas Island and Cocos Islands"
        arrayCountry(0, 40) = "Colombia"
        arrayCountry(0, 41) = "Comoros, Federation and Islamic Republic of"
        arrayCountry(0, 42) = "Congo, Republic of"
        arrayCountry(0, 43) = "Cook Islands"
        arrayCountry(0, 44) = "Costa Rica"
        arrayCountry(0, 45) = "Croatia"
        arrayCountry(0, 46) = "Cyprus"
        arrayCountry(0, 47) = "Czechoslovakia"
        arrayCountry(0, 48) = "Denmark"
        arrayCountry(0, 49) = "Diego Garcia"
        arrayCountry(0, 50) = "Djibouti, Republic of"
        arrayCountry(0, 51) = "Dominica"
        arrayCountry(0, 52) = "Dominican Republic"
        arrayCountry(0, 53) = "Ecuador"
        arrayCountry(0, 54) = "Egypt, Arab Republic of"
        arrayCountry(0, 55) = "El Salvador"
        arrayCountry(0, 56) = "Equatorial Guinea, Republic of"
        arrayCountry(0, 57) = "Estonia"
        arrayCountry(0, 58) = "Ethiopia"
        arrayCountry(0, 59) = "Falkland Islands"
        arrayCountry(0, 60) = "Faroe Islands"
        arrayCountry(0, 61) = "Fiji Islands"
        arrayCountry(0, 62) = "Finland"
        arrayCountry(0, 63) = "France"
        arrayCountry(0, 64) = "French Antilles"
        arrayCountry(0, 65) = "French Guiana"
        arrayCountry(0, 66) = "French Polynesia"
        arrayCountry(0, 67) = "Gabon Republic"
        arrayCountry(0, 68) = "Georgia"
        arrayCountry(0, 69) = "Germany, Federal Republic of"
        arrayCountry(0, 70) = "Ghana"
        arrayCountry(0, 71) = "Gibraltar"
        arrayCountry(0, 72) = "Greece"
        arrayCountry(0, 73) = "Greenland"
        arrayCountry(0, 74) = "Grenada"
        arrayCountry(0, 75) = "Guadeloupe"
        arrayCountry(0, 76) = "Guam"
        arrayCountry(0, 77) = "Guantanamo Bay"
        arrayCountry(0, 78) = "Guatemala"
        arrayCountry(0, 79) = "Guinea, Peoples Rev. Republic"
        arrayCountry(0, 80) = "Guinea-Bissau"
        arrayCountry(0, 81) = "Guyana"
        arrayCountry(0, 82) = "Haiti"
        arrayCountry(0, 83) = "Honduras"
        arrayCountry(0, 84) = "Hong Kong"
        arrayCountry(0, 85) = "Hungary"
        arrayCountry(0, 86) = "Iceland"
        arrayCountry(0, 87) = "India"
        arrayCountry(0, 88) = "Indonesia"
        arrayCountry(0, 89) = "Iran, Islamic Republic of"
        arrayCountry(0, 90) = "Iraq"
        arrayCountry(0, 91) = "Ireland, Republic of"
        arrayCountry(0, 92) = "Israel"
        arrayCountry(0, 93) = "Italy"
        arrayCountry(0, 94) = "Jamaica"
        arrayCountry(0, 95) = "Japan"
        arrayCountry(0, 96) = "Jordan"
        arrayCountry(0, 97) = "Kazakhstan"
        arrayCountry(0, 98) = "Kazakhstan"
        arrayCountry(0, 99) = "Kenya, Republic of"
        arrayCountry(0, 100) = "Kenya, Republic of"
        arrayCountry(0, 101) = "Kiribati"
        arrayCountry(0, 102) = "Kiribati"
        arrayCountry(0, 103) = "Korea, Republic of"
        arrayCountry(0, 104) = "Korea, Republic of"
        arrayCountry(0, 105) = "Kuwait"
        arrayCountry(0, 106) = "Kyrgyzstan"
        arrayCountry(0, 107) = "Latvia"
        arrayCountry(0, 108) = "Lebanon"
        arrayCountry(0, 109) = "Lesotho"
        arrayCountry(0, 110) = "Liberia"
        arrayCountry(0, 111) = "Libyan Arab Peoples Socialist Jamahiriya"
        arrayCountry(0, 112) = "Liechtenstein"
        arrayCountry(0, 113) = "Lithuania"
        arrayCountry(0, 114) = "Luxembourg"
        arrayCountry(0, 115) = "Macao"
        arrayCountry(0, 116) = "Macedonia"
        arrayCountry(0, 117) = "Madagascar, Democratic Republic of"
        arrayCountry(0, 118) = "Malawi"
        arrayCountry(0, 119) = "Malaysia"
        arrayCountry(0, 120) = "Maldives, Republic of"
        arrayCountry(0, 121) = "Mali Republic"
        arrayCountry(0, 122) = "Malta"
        arrayCountry(0, 123) = "Marshall Islands"
        arrayCountry(0, 124) = "Mauritania, Islamic Republic of"
        arrayCountry(0, 125) = "Mauritius"
        arrayCountry(0, 126) = "Mayotte Island"
        arrayCountry(0, 127) = "Mexico"
        arrayCountry(0, 128) = "Micronesia, Federated States of"
        arrayCountry(0, 129) = "Moldova, Republic of"
        arrayCountry(0, 130) = "Monaco"
        arrayCountry(0, 131) = "Mongolians Peoples Republic"
        arrayCountry(0, 132) = "Montenegro"
        arrayCountry(0, 133) = "Montserrat"
        arrayCountry(0, 134) = "Morocco, Kingdom of"
        arrayCountry(0, 135) = "Mozambique"
        arrayCountry(0, 136) = "Namibia"
        arrayCountry(0, 137) = "Nauru"
        arrayCountry(0, 138) = "Nepal"
        arrayCountry(0, 139) = "Netherlands"
        arrayCountry(0, 140) = "Netherlands Antilles"
        arrayCountry(0, 141) = "Nevis"
        arrayCountry(0, 142) = "New Caledonia"
        arrayCountry(0, 143) = "New Zealand"
        arrayCountry(0, 144) = "Nicaragua"
        arrayCountry(0, 145) = "Niger Republic"
        arrayCountry(0, 146) = "Nigeria, Federal Republic of"
        arrayCountry(0, 147) = "Niue"
        arrayCountry(0, 148) = "Norfolk Island"
        arrayCountry(0, 149) = "Norway"
        arrayCountry(0, 150) = "Oman"
        arrayCountry(0, 151) = "Pakistan"
        arrayCountry(0, 152) = "Palau, Republic of"
        arrayCountry(0, 153) = "Panama"
        arrayCountry(0, 154) = "Papua New Guinea"
        arrayCountry(0, 155) = "Paraguay"
        arrayCountry(0, 156) = "Peru"
        arrayCountry(0, 157) = "Philippines"
        arrayCountry(0, 158) = "Poland, Republic of"
        arrayCountry(0, 159) = "Portugal"
        arrayCountry(0, 160) = "Qatar"
        arrayCountry(0, 161) = "Reunion Island"
        arrayCountry(0, 162) = "Romania, Socialist Republic of"
        arrayCountry(0, 163) = "Russian Federation"
        arrayCountry(0, 164) = "Rwanda"
        arrayCountry(0, 165) = "Saint Kitts and Nevis"
        arrayCountry(0, 166) = "Saint Lucia"
        arrayCountry(0, 167) = "Saipan"
        arrayCountry(0, 168) = "San Marino"
        arrayCountry(0, 169) = "Sao Tome"
        arrayCountry(0, 170) = "Saudi Arabia"
        arrayCountry(0, 171) = "Senegal Republic"
        arrayCountry(0, 172) = "Serbia"
        arrayCountry(0, 173) = "Seychelles Islands"
        arrayCountry(0, 174) = "Sierra Leone"
        arrayCountry(0, 175) = "Singapore, Republic of"
        arrayCountry(0, 176) = "Slovenia"
        arrayCountry(0, 177) = "Solomon Islands"
        arrayCountry(0, 178) = "South Africa, Republic of"
        arrayCountry(0, 179) = "Spain"
        arrayCountry(0, 180) = "Sri Lanka, Democratic Socialist Republic of"
        arrayCountry(0, 181) = "St. Helena"
        arrayCountry(0, 182) = "St. Pierre and Miquelon"
        arrayCountry(0, 183) = "St. Vincent and the Grenadines"
        arrayCountry(0, 184) = "Suriname, Republic of"
        arrayCountry(0, 185) = "Swaziland"
        arrayCountry(0, 186) = "Sweden"
        arrayCountry(0, 187) = "Switzerland"
        arrayCountry(0, 188) = "Syrian Arab Republic"
        arrayCountry(0, 189) = "Taiwan, Republic of China"
        arrayCountry(0, 190) = "Tajikistan"
        arrayCountry(0, 191) = "Tanzania"
        arrayCountry(0, 192) = "Thailand"
        arrayCountry(0, 193) = "Togo, Republic of"
        arrayCountry(0, 194) = "Tonga Islands"
        arrayCountry(0, 195) = "Trinidad and Tobago, Democratic Republic of"
        arrayCountry(0, 196) = "Tunisia"
        arrayCountry(0, 197) = "Turkey"
        arrayCountry(0, 198) = "Turkmenistan"
        arrayCountry(0, 199) = "Turks and Caicos Islands"
        arrayCountry(0, 200) = "Tuvalu"
        arrayCountry(0, 201) = "Uganda"
        arrayCountry(0, 202) = "Ukrainian SSR"
        arrayCountry(0, 203) = "United Arab Emirates"
        arrayCountry(0, 204) = "United Kingdom"
        arrayCountry(0, 205) = "United States"
        arrayCountry(0, 206) = "Uruguay"
        arrayCountry(0, 207) = "Uzbekistan"
        arrayCountry(0, 208) = "Vanuatu, Republic of"
        arrayCountry(0, 209) = "Vatican City"
        arrayCountry(0, 210) = "Venezuela"
        arrayCountry(0, 211) = "Viet Nam"
        arrayCountry(0, 212) = "Wallis and Futuna Islands"
        arrayCountry(0, 213) = "Western Samoa"
        arrayCountry(0, 214) = "Yemen, Republic of"
        arrayCountry(0, 215) = "Zaire, Republic of"
        arrayCountry(0, 216) = "Zambia"
        arrayCountry(0, 217) = "Zimbabwe"

        ' Row 1: the prefix convertPhoneNumber puts at the front of a number when local is False.
        arrayCountry(1, 0) = "355"
        arrayCountry(1, 1) = "33"
        arrayCountry(1, 2) = "244"
        arrayCountry(1, 3) = "809"
        arrayCountry(1, 4) = "54"
        arrayCountry(1, 5) = "7"
        arrayCountry(1, 6) = "297"
        arrayCountry(1, 7) = "247"
        arrayCountry(1, 8) = "61"
        arrayCountry(1, 9) = "43"
        arrayCountry(1, 10) = "7"
        arrayCountry(1, 11) = "809"
        arrayCountry(1, 12) = "973"
        arrayCountry(1, 13) = "880"
        arrayCountry(1, 14) = "809"
        arrayCountry(1, 15) = "7"
        arrayCountry(1, 16) = "32"
        arrayCountry(1, 17) = "501"
        arrayCountry(1, 18) = "229"
        arrayCountry(1, 19) = "809"
        arrayCountry(1, 20) = "975"
        arrayCountry(1, 21) = "591"
        arrayCountry(1, 22) = "387"
        arrayCountry(1, 23) = "267"
        arrayCountry(1, 24) = "55"
        arrayCountry(1, 25) = "809"
        arrayCountry(1, 26) = "673"
        arrayCountry(1, 27) = "359"
        arrayCountry(1, 28) = "226"
        arrayCountry(1, 29) = "257"
        arrayCountry(1, 30) = "855"
        arrayCountry(1, 31) = "237"
        arrayCountry(1, 32) = "1"
        arrayCountry(1, 33) = "238"
        arrayCountry(1, 34) = "809"
        arrayCountry(1, 35) = "236"
        arrayCountry(1, 36) = "235"
        arrayCountry(1, 37) = "56"
        arrayCountry(1, 38) = "86"
        arrayCountry(1, 39) = "672"
        arrayCountry(1, 40) = "57"
        arrayCountry(1, 41) = "269"
        arrayCountry(1, 42) = "242"
        arrayCountry(1, 43) = "682"
        arrayCountry(1, 44) = "506"
        arrayCountry(1, 45) = "385"
        arrayCountry(1, 46) = "357"
        arrayCountry(1, 47) = "42"
        arrayCountry(1, 48) = "45"
        arrayCountry(1, 49) = "246"
        arrayCountry(1, 50) = "253"
        arrayCountry(1, 51) = "809"
        arrayCountry(1, 52) = "809"
        arrayCountry(1, 53) = "593"
        arrayCountry(1, 54) = "20"
        arrayCountry(1, 55) = "503"
        arrayCountry(1, 56) = "240"
        arrayCountry(1, 57) = "7"
        arrayCountry(1, 58) = "251"
        arrayCountry(1, 59) = "500"
        arrayCountry(1, 60) = "298"
        arrayCountry(1, 61) = "679"
        arrayCountry(1, 62) = "358"
        arrayCountry(1, 63) = "33"
        arrayCountry(1, 64) = "596"
        arrayCountry(1, 65) = "594"
        arrayCountry(1, 66) = "689"
        arrayCountry(1, 67) = "241"
        arrayCountry(1, 68) = "7"
        arrayCountry(1, 69) = "49"
        arrayCountry(1, 70) = "233"
        arrayCountry(1, 71) = "350"
        arrayCountry(1, 72) = "30"
        arrayCountry(1, 73) = "299"
        arrayCountry(1, 74) = "809"
        arrayCountry(1, 75) = "590"
        arrayCountry(1, 76) = "671"
        arrayCountry(1, 77) = "5399"
        arrayCountry(1, 78) = "502"
        arrayCountry(1, 79) = "224"
        arrayCountry(1, 80) = "245"
        arrayCountry(1, 81) = "592"
        arrayCountry(1, 82) = "509"
        arrayCountry(1, 83) = "504"
        arrayCountry(1, 84) = "852"
        arrayCountry(1, 85) = "36"
        arrayCountry(1, 86) = "354"
        arrayCountry(1, 87) = "91"
        arrayCountry(1, 88) = "62"
        arrayCountry(1, 89) = "98"
        arrayCountry(1, 90) = "964"
        arrayCountry(1, 91) = "353"
        arrayCountry(1, 92) = "972"
        arrayCountry(1, 93) = "39"
        arrayCountry(1, 94) = "809"
        arrayCountry(1, 95) = "81"
        arrayCountry(1, 96) = "962"
        arrayCountry(1, 97) = "7"
        arrayCountry(1, 98) = "7"
        arrayCountry(1, 99) = "254"
        arrayCountry(1, 100) = "254"
        arrayCountry(1, 101) = "686"
        arrayCountry(1, 102) = "686"
        arrayCountry(1, 103) = "82"
        arrayCountry(1, 104) = "82"
        arrayCountry(1, 105) = "965"
        arrayCountry(1, 106) = "7"
        arrayCountry(1, 107) = "7"
        arrayCountry(1, 108) = "961"
        arrayCountry(1, 109) = "266"
        arrayCountry(1, 110) = "231"
        arrayCountry(1, 111) = "218"
        arrayCountry(1, 112) = "41"
        arrayCountry(1, 113) = "7"
        arrayCountry(1, 114) = "352"
        arrayCountry(1, 115) = "853"
        arrayCountry(1, 116) = "389"
        arrayCountry(1, 117) = "261"
        arrayCountry(1, 118) = "265"
        arrayCountry(1, 119) = "60"
        arrayCountry(1, 120) = "960"
        arrayCountry(1, 121) = "223"
        arrayCountry(1, 122) = "356"
        arrayCountry(1, 123) = "692"
        arrayCountry(1, 124) = "222"
        arrayCountry(1, 125) = "230"
        arrayCountry(1, 126) = "269"
        arrayCountry(1, 127) = "52"
        arrayCountry(1, 128) = "691"
        arrayCountry(1, 129) = "7"
        arrayCountry(1, 130) = "33"
        arrayCountry(1, 131) = "976"
        arrayCountry(1, 132) = "381"
        arrayCountry(1, 133) = "809"
        arrayCountry(1, 134) = "212"
        arrayCountry(1, 135) = "258"
        arrayCountry(1, 136) = "264"
        arrayCountry(1, 137) = "674"
        arrayCountry(1, 138) = "977"
        arrayCountry(1, 139) = "31"
        arrayCountry(1, 140) = "599"
        arrayCountry(1, 141) = "809"
        arrayCountry(1, 142) = "687"
        arrayCountry(1, 143) = "64"
        arrayCountry(1, 144) = "505"
        arrayCountry(1, 145) = "227"
        arrayCountry(1, 146) = "234"
        arrayCountry(1, 147) = "683"
        arrayCountry(1, 148) = "672"
        arrayCountry(1, 149) = "47"
        arrayCountry(1, 150) = "968"
        arrayCountry(1, 151) = "92"
        arrayCountry(1, 152) = "680"
        arrayCountry(1, 153) = "507"
        arrayCountry(1, 154) = "675"
        arrayCountry(1, 155) = "595"
        arrayCountry(1, 156) = "51"
        arrayCountry(1, 157) = "63"
        arrayCountry(1, 158) = "48"
        arrayCountry(1, 159) = "351"
        arrayCountry(1, 160) = "974"
        arrayCountry(1, 161) = "262"
        arrayCountry(1, 162) = "40"
        arrayCountry(1, 163) = "7"
        arrayCountry(1, 164) = "250"
        arrayCountry(1, 165) = "809"
        arrayCountry(1, 166) = "809"
        arrayCountry(1, 167) = "670"
        arrayCountry(1, 168) = "39"
        arrayCountry(1, 169) = "239"
        arrayCountry(1, 170) = "966"
        arrayCountry(1, 171) = "221"
        arrayCountry(1, 172) = "381"
        arrayCountry(1, 173) = "248"
        arrayCountry(1, 174) = "232"
        arrayCountry(1, 175) = "65"
        arrayCountry(1, 176) = "386"
        arrayCountry(1, 177) = "677"
        arrayCountry(1, 178) = "27"
        arrayCountry(1, 179) = "34"
        arrayCountry(1, 180) = "94"
        arrayCountry(1, 181) = "290"
        arrayCountry(1, 182) = "508"
        arrayCountry(1, 183) = "809"
        arrayCountry(1, 184) = "597"
        arrayCountry(1, 185) = "268"
        arrayCountry(1, 186) = "46"
        arrayCountry(1, 187) = "41"
        arrayCountry(1, 188) = "963"
        arrayCountry(1, 189) = "886"
        arrayCountry(1, 190) = "7"
        arrayCountry(1, 191) = "255"
        arrayCountry(1, 192) = "66"
        arrayCountry(1, 193) = "228"
        arrayCountry(1, 194) = "676"
        arrayCountry(1, 195) = "809"
        arrayCountry(1, 196) = "216"
        arrayCountry(1, 197) = "90"
        arrayCountry(1, 198) = "7"
        arrayCountry(1, 199) = "809"
        arrayCountry(1, 200) = "688"
        arrayCountry(1, 201) = "256"
        arrayCountry(1, 202) = "7"
        arrayCountry(1, 203) = "971"
        arrayCountry(1, 204) = "44"
        arrayCountry(1, 205) = "1"
        arrayCountry(1, 206) = "598"
        arrayCountry(1, 207) = "7"
        arrayCountry(1, 208) = "678"
        arrayCountry(1, 209) = "39"
        arrayCountry(1, 210) = "58"
        arrayCountry(1, 211) = "84"
        arrayCountry(1, 212) = "681"
        arrayCountry(1, 213) = "685"
        arrayCountry(1, 214) = "967"
        arrayCountry(1, 215) = "243"
        arrayCountry(1, 216) = "260"
        arrayCountry(1, 217) = "263"

        ' Row 2: the leading prefix replaced when local is False. Most columns hold "0". Columns
        ' 32, 127 and 205 hold "1".
        arrayCountry(2, 0) = "0"
        arrayCountry(2, 1) = "0"
        arrayCountry(2, 2) = "0"
        arrayCountry(2, 3) = "0"
        arrayCountry(2, 4) = "0"
        arrayCountry(2, 5) = "0"
        arrayCountry(2, 6) = "0"
        arrayCountry(2, 7) = "0"
        arrayCountry(2, 8) = "0"
        arrayCountry(2, 9) = "0"
        arrayCountry(2, 10) = "0"
        arrayCountry(2, 11) = "0"
        arrayCountry(2, 12) = "0"
        arrayCountry(2, 13) = "0"
        arrayCountry(2, 14) = "0"
        arrayCountry(2, 15) = "0"
        arrayCountry(2, 16) = "0"
        arrayCountry(2, 17) = "0"
        arrayCountry(2, 18) = "0"
        arrayCountry(2, 19) = "0"
        arrayCountry(2, 20) = "0"
        arrayCountry(2, 21) = "0"
        arrayCountry(2, 22) = "0"
        arrayCountry(2, 23) = "0"
        arrayCountry(2, 24) = "0"
        arrayCountry(2, 25) = "0"
        arrayCountry(2, 26) = "0"
        arrayCountry(2, 27) = "0"
        arrayCountry(2, 28) = "0"
        arrayCountry(2, 29) = "0"
        arrayCountry(2, 30) = "0"
        arrayCountry(2, 31) = "0"
        arrayCountry(2, 32) = "1"
        arrayCountry(2, 33) = "0"
        arrayCountry(2, 34) = "0"
        arrayCountry(2, 35) = "0"
        arrayCountry(2, 36) = "0"
        arrayCountry(2, 37) = "0"
        arrayCountry(2, 38) = "0"
        arrayCountry(2, 39) = "0"
        arrayCountry(2, 40) = "0"
        arrayCountry(2, 41) = "0"
        arrayCountry(2, 42) = "0"
        arrayCountry(2, 43) = "0"
        arrayCountry(2, 44) = "0"
        arrayCountry(2, 45) = "0"
        arrayCountry(2, 46) = "0"
        arrayCountry(2, 47) = "0"
        arrayCountry(2, 48) = "0"
        arrayCountry(2, 49) = "0"
        arrayCountry(2, 50) = "0"
        arrayCountry(2, 51) = "0"
        arrayCountry(2, 52) = "0"
        arrayCountry(2, 53) = "0"
        arrayCountry(2, 54) = "0"
        arrayCountry(2, 55) = "0"
        arrayCountry(2, 56) = "0"
        arrayCountry(2, 57) = "0"
        arrayCountry(2, 58) = "0"
        arrayCountry(2, 59) = "0"
        arrayCountry(2, 60) = "0"
        arrayCountry(2, 61) = "0"
        arrayCountry(2, 62) = "0"
        arrayCountry(2, 63) = "0"
        arrayCountry(2, 64) = "0"
        arrayCountry(2, 65) = "0"
        arrayCountry(2, 66) = "0"
        arrayCountry(2, 67) = "0"
        arrayCountry(2, 68) = "0"
        arrayCountry(2, 69) = "0"
        arrayCountry(2, 70) = "0"
        arrayCountry(2, 71) = "0"
        arrayCountry(2, 72) = "0"
        arrayCountry(2, 73) = "0"
        arrayCountry(2, 74) = "0"
        arrayCountry(2, 75) = "0"
        arrayCountry(2, 76) = "0"
        arrayCountry(2, 77) = "0"
        arrayCountry(2, 78) = "0"
        arrayCountry(2, 79) = "0"
        arrayCountry(2, 80) = "0"
        arrayCountry(2, 81) = "0"
        arrayCountry(2, 82) = "0"
        arrayCountry(2, 83) = "0"
        arrayCountry(2, 84) = "0"
        arrayCountry(2, 85) = "0"
        arrayCountry(2, 86) = "0"
        arrayCountry(2, 87) = "0"
        arrayCountry(2, 88) = "0"
        arrayCountry(2, 89) = "0"
        arrayCountry(2, 90) = "0"
        arrayCountry(2, 91) = "0"
        arrayCountry(2, 92) = "0"
        arrayCountry(2, 93) = "0"
        arrayCountry(2, 94) = "0"
        arrayCountry(2, 95) = "0"
        arrayCountry(2, 96) = "0"
        arrayCountry(2, 97) = "0"
        arrayCountry(2, 98) = "0"
        arrayCountry(2, 99) = "0"
        arrayCountry(2, 100) = "0"
        arrayCountry(2, 101) = "0"
        arrayCountry(2, 102) = "0"
        arrayCountry(2, 103) = "0"
        arrayCountry(2, 104) = "0"
        arrayCountry(2, 105) = "0"
        arrayCountry(2, 106) = "0"
        arrayCountry(2, 107) = "0"
        arrayCountry(2, 108) = "0"
        arrayCountry(2, 109) = "0"
        arrayCountry(2, 110) = "0"
        arrayCountry(2, 111) = "0"
        arrayCountry(2, 112) = "0"
        arrayCountry(2, 113) = "0"
        arrayCountry(2, 114) = "0"
        arrayCountry(2, 115) = "0"
        arrayCountry(2, 116) = "0"
        arrayCountry(2, 117) = "0"
        arrayCountry(2, 118) = "0"
        arrayCountry(2, 119) = "0"
        arrayCountry(2, 120) = "0"
        arrayCountry(2, 121) = "0"
        arrayCountry(2, 122) = "0"
        arrayCountry(2, 123) = "0"
        arrayCountry(2, 124) = "0"
        arrayCountry(2, 125) = "0"
        arrayCountry(2, 126) = "0"
        arrayCountry(2, 127) = "1"
        arrayCountry(2, 128) = "0"
        arrayCountry(2, 129) = "0"
        arrayCountry(2, 130) = "0"
        arrayCountry(2, 131) = "0"
        arrayCountry(2, 132) = "0"
        arrayCountry(2, 133) = "0"
        arrayCountry(2, 134) = "0"
        arrayCountry(2, 135) = "0"
        arrayCountry(2, 136) = "0"
        arrayCountry(2, 137) = "0"
        arrayCountry(2, 138) = "0"
        arrayCountry(2, 139) = "0"
        arrayCountry(2, 140) = "0"
        arrayCountry(2, 141) = "0"
        arrayCountry(2, 142) = "0"
        arrayCountry(2, 143) = "0"
        arrayCountry(2, 144) = "0"
        arrayCountry(2, 145) = "0"
        arrayCountry(2, 146) = "0"
        arrayCountry(2, 147) = "0"
        arrayCountry(2, 148) = "0"
        arrayCountry(2, 149) = "0"
        arrayCountry(2, 150) = "0"
        arrayCountry(2, 151) = "0"
        arrayCountry(2, 152) = "0"
        arrayCountry(2, 153) = "0"
        arrayCountry(2, 154) = "0"
        arrayCountry(2, 155) = "0"
        arrayCountry(2, 156) = "0"
        arrayCountry(2, 157) = "0"
        arrayCountry(2, 158) = "0"
        arrayCountry(2, 159) = "0"
        arrayCountry(2, 160) = "0"
        arrayCountry(2, 161) = "0"
        arrayCountry(2, 162) = "0"
        arrayCountry(2, 163) = "0"
        arrayCountry(2, 164) = "0"
        arrayCountry(2, 165) = "0"
        arrayCountry(2, 166) = "0"
        arrayCountry(2, 167) = "0"
        arrayCountry(2, 168) = "0"
        arrayCountry(2, 169) = "0"
        arrayCountry(2, 170) = "0"
        arrayCountry(2, 171) = "0"
        arrayCountry(2, 172) = "0"
        arrayCountry(2, 173) = "0"
        arrayCountry(2, 174) = "0"
        arrayCountry(2, 175) = "0"
        arrayCountry(2, 176) = "0"
        arrayCountry(2, 177) = "0"
        arrayCountry(2, 178) = "0"
        arrayCountry(2, 179) = "0"
        arrayCountry(2, 180) = "0"
        arrayCountry(2, 181) = "0"
        arrayCountry(2, 182) = "0"
        arrayCountry(2, 183) = "0"
        arrayCountry(2, 184) = "0"
        arrayCountry(2, 185) = "0"
        arrayCountry(2, 186) = "0"
        arrayCountry(2, 187) = "0"
        arrayCountry(2, 188) = "0"
        arrayCountry(2, 189) = "0"
        arrayCountry(2, 190) = "0"
        arrayCountry(2, 191) = "0"
        arrayCountry(2, 192) = "0"
        arrayCountry(2, 193) = "0"
        arrayCountry(2, 194) = "0"
        arrayCountry(2, 195) = "0"
        arrayCountry(2, 196) = "0"
        arrayCountry(2, 197) = "0"
        arrayCountry(2, 198) = "0"
        arrayCountry(2, 199) = "0"
        arrayCountry(2, 200) = "0"
        arrayCountry(2, 201) = "0"
        arrayCountry(2, 202) = "0"
        arrayCountry(2, 203) = "0"
        arrayCountry(2, 204) = "0"
        arrayCountry(2, 205) = "1"
        arrayCountry(2, 206) = "0"
        arrayCountry(2, 207) = "0"
        arrayCountry(2, 208) = "0"
        arrayCountry(2, 209) = "0"
        arrayCountry(2, 210) = "0"
        arrayCountry(2, 211) = "0"
        arrayCountry(2, 212) = "0"
        arrayCountry(2, 213) = "0"
        arrayCountry(2, 214) = "0"
        arrayCountry(2, 215) = "0"
        arrayCountry(2, 216) = "0"
        arrayCountry(2, 217) = "0"
    End Sub

    ''' <summary>
    ''' The hover handlers fill GroupBox4 and lblDescription with help text. Each picture box and
    ''' its checkbox show the same text, so both controls for a source describe it the same way.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        GroupBox4.Text = "Outlook"
        lblDescription.Text = "This option will search through your Outlook Address Book for contacts. If contacts are found (and have a mobile phone number listed), you will be presented with the option of selecting which contacts you wish to import into norleTro."
    End Sub

    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        GroupBox4.Text = "Outlook Express"
        lblDescription.Text = "This option will search through your Outlook Express and Windows Address Book for contacts. If contacts are found (and have a mobile phone number listed), you will be presented with the option of selecting which contacts you wish to import into norleTro."
    End Sub

    Private Sub PictureBox3_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        GroupBox4.Text = "Mobile/Cell Phone"
        lblDescription.Text = "This option will search your computer to see if it is connected to a mobile phone. If a detection is found it will attempt to read the contacts off your mobile phone."
    End Sub

    Private Sub Checkbox1_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.MouseEnter
        GroupBox4.Text = "Outlook"
        lblDescription.Text = "This option will search through your Outlook Address Book for contacts. If contacts are found (and have a mobile phone number listed), you will be presented with the option of selecting which contacts you wish to import into norleTro."
    End Sub

    Private Sub CheckBox2_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.MouseEnter
        GroupBox4.Text = "Outlook Express"
        lblDescription.Text = "This option will search through your Outlook Express and Windows Address Book for contacts. If contacts are found (and have a mobile phone number listed), you will be presented with the option of selecting which contacts you wish to import into norleTro."
    End Sub

    Private Sub CheckBox3_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.MouseEnter
        GroupBox4.Text = "Mobile/Cell Phone"
        lblDescription.Text = "This option will search your computer to see if it is connected to a mobile phone. If a detection is found it will attempt to read the contacts off your mobile phone."
    End Sub

    ''' <summary>
    ''' Clicking a picture toggles the same source as its checkbox. Both routes go through
    ''' TogglePicBox, so the flag, the border and the checkbox stay in step.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        TogglePicBox(1)
    End Sub

    ''' <summary>
    ''' When the user clicks the box, Checked has already changed. TogglePicBox then decides from
    ''' the picture border and sets Checked to the same value, which raises no further event.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        TogglePicBox(1)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        TogglePicBox(2)
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        TogglePicBox(2)
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        TogglePicBox(3)
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        TogglePicBox(3)
    End Sub

    ''' <summary>
    ''' Flips the selection of source x (1, 2 or 3). The picture border is the record of current
    ''' state: None means off and Fixed3D means on. The matching shared flag and checkbox are then
    ''' set to agree. The OK button state is recomputed on every call, including guarded re-entries.
    ''' </summary>
    Private Sub TogglePicBox(ByVal x As Integer)
        If SuppressChange = False Then
            ' Raised before Checked is assigned. The CheckedChanged raised by that assignment
            ' re-enters this method and skips the toggle, so the new state is not reversed
            ' straight away.
            SuppressChange = True
            Select Case x
                Case 1
                    If PictureBox1.BorderStyle = BorderStyle.None Then
                        PictureBox1.BorderStyle = BorderStyle.Fixed3D
                        OutlookSelected = True
                        CheckBox1.Checked = True
                    Else
                        PictureBox1.BorderStyle = BorderStyle.None
                        OutlookSelected = False
                        CheckBox1.Checked = False
                    End If
                Case 2
                    If PictureBox2.BorderStyle = BorderStyle.None Then
                        PictureBox2.BorderStyle = BorderStyle.Fixed3D
                        OutlookExpressSelected = True
                        CheckBox2.Checked = True
                    Else
                        PictureBox2.BorderStyle = BorderStyle.None
                        OutlookExpressSelected = False
                        CheckBox2.Checked = False
                    End If
                Case 3
                    If PictureBox3.BorderStyle = BorderStyle.None Then
                        ' Only turning the phone source on shows the extra notice through
                        ' geezerMsgBoxLarge. Turning it off does not.
                        PhoneSelected = True
                        CheckBox3.Checked = True
                        PictureBox3.BorderStyle = BorderStyle.Fixed3D
                        geezerMsgBoxLarge("This option is an experimental feature. Please note that by selecting this option it may freeze the program." + vbCrLf + vbCrLf + "This option will search your computer to see if it is connected to a mobile phone. If a detection is found it will attempt to read the contacts off your mobile phone." + vbCrLf + vbCrLf + "Note: Many mobile phones have tools for syncronizing contacts into programs like Microsoft Outlook and Outlook Express. If possible, it is suggested you import your contacts and then use this tool to import contacts to norleTro." + vbCrLf + vbCrLf + "For more information, please see:")
                    Else
                        PictureBox3.BorderStyle = BorderStyle.None
                        PhoneSelected = False
                        CheckBox3.Checked = False
                    End If
            End Select
            SuppressChange = False
        End If
        ' OK needs at least one source selected and the country list loaded. Items.Count is 0
        ' until getCountrydata runs, which keeps OK off during loading however the boxes are set.
        If (OutlookSelected Or OutlookExpressSelected Or PhoneSelected) And Frm2_ComboBox_Country.Items.Count > 0 Then
            XpButton_OK.Enabled = True
        Else
            XpButton_OK.Enabled = False
        End If

    End Sub

    Private Sub OnlySearchMobile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlySearchMobile.CheckedChanged
        ' Copies the box straight into the shared flag. No guard is needed because this handler
        ' sets no controls.
        OnlySearchMobilesSelected = OnlySearchMobile.Checked
    End Sub

    Private Sub OnlySearchMobile_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnlySearchMobile.MouseEnter
        GroupBox4.Text = "Importing mobile numbers"
        lblDescription.Text = "Microsoft Outlook and Outlook Express have many different fields for storing telephone numbers(ie, 'Home', 'Business'). Selecting this option will only search the designated 'mobile' phone number fields"
    End Sub

    Private Sub MaskedTextBox_phoneNumber_EnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedTextBox_phoneNumber.KeyPress
        ' Chr(13) is the Enter key. In the phone box it only moves focus to the password box.
        If e.KeyChar() = Chr(13) Then
            MaskedTextBox_Password.Focus()
        End If
    End Sub

    Private Sub MaskedTextBox_Password_EnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedTextBox_Password.KeyPress
        ' Enter in the password box calls clickOK directly, without going through the OK button or
        ' its Enabled state.
        If e.KeyChar() = Chr(13) Then
            clickOK()
        End If
    End Sub
End Class
