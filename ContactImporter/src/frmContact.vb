Imports System.Threading
Imports System.Text.Encoding
Imports System.Runtime.InteropServices.Marshal

Public Class frmContact

	''' <summary>
	''' Set only by the constructor. userPhone and userPass go into every request body sent to the
	''' server, and userName appears only in window and group captions.
	''' </summary>
	Private userName As String
	Private userPass As String
	Private userPhone As String
	''' <summary>
	''' Compared with column 0 of arrayCountry. It is the fallback country for any contact whose
	''' country can't be found, and it decides whether odbc_GetDisplayNumber shows a server number
	''' in local form.
	''' </summary>
	Private defaultCountry As String
	Private ContactSource As String

	Public Sub New(ByVal pass_userName As String, ByVal pass_userPass As String, ByVal pass_userPhone As String, ByVal pass_defaultCountry As String, ByVal pass_ContactSourceSelected As String)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		userPass = pass_userPass
		userName = pass_userName
		userPhone = pass_userPhone
		defaultCountry = pass_defaultCountry
		ContactSource = pass_ContactSourceSelected

	End Sub

#Region " Program Variables "
	''' <summary>
	''' The second index is the contact. myArraySize counts the rows in use, and the array grows
	''' with ReDim Preserve while contacts are added. Column 5 holds a state string rather than a
	''' flag: "outlook" means shown and unticked, "selected" means shown and ticked, and the marker
	''' written by find_duplicates_GeezerOutlook hides the row from both the list and the upload.
	''' </summary>
	Private arrayContacts(8, 20) As String 'First Name, Last Name, Company, Number, Country, Selected, favourite, international number
	''' <summary>
	''' Going by the code, columns 0 to 3 take the fields of one server line in order, and column 3
	''' is the one compared as the phone number. odbc_GetDisplayNumber fills column 4 with the
	''' country and column 5 with the number as it is displayed.
	''' </summary>
	Private array_Odbc(5, 20) As String 'First Name, Last Name, Number, Country
	Private myArraySize As Integer
	Private Odbc_ArraySize As Integer
	Private arrayCountry(3, 220) As String 'Country, Int, Trunk
	''' <summary>
	''' Holds the highest filled index (217). Every lookup loop runs from 1 up to this value, so row
	''' 0 takes part only in the combo box list.
	''' </summary>
	Private arrayCountrySize As Integer
	''' <summary>
	''' Set True while the code itself rebuilds or ticks list items. While it is True, ItemCheck
	''' events skip process_checked and update_List_OutlookInit re-ticks rows in the "selected"
	''' state instead of resetting them.
	''' </summary>
	Private suppressCheckTest As Boolean
	Public t1 As Threading.Thread

#End Region

	Private Sub frmContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor ' Get focus and waitcursor
		Me.Focus()
		Me.Text = userName & ", welcome to norleTro Contact Importer."

		' Clears any selection, so no SelectedValueChanged handling runs against empty arrays.
		List_OutlookInit.SelectedIndex = -1
		myArraySize = 0

		' The slow loading runs from the timer tick instead of here, so Load returns and the form
		' can paint with its wait cursor before the work starts.
		Timer1.Enabled = True

	End Sub


	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		' Disabled first so the tick runs only once. Loading takes seconds and pumps messages with
		' DoEvents, and a timer still enabled would fire again during that time.
		Timer1.Enabled = False
		Dim myException As System.Exception
		Try
			' Must come before refresh_Form, because every country lookup and number conversion
			' during loading reads arrayCountry.
			initialise_Country_Array()
			refresh_Form()
			Me.Cursor = System.Windows.Forms.Cursors.Default
			' These controls appear only after the load succeeds. An exception is swallowed by the
			' empty Catch below, which leaves them hidden and Label4 and Label5 still showing.
			GroupBox2.Visible = True
			GroupBox4.Visible = True
			XpButton_Close.Visible = True
			XpButton_DeSelectAll.Visible = True
			XpButton_SelectAll.Visible = True
			XpButton_Help.Visible = True
			Label4.Visible = False
			Label5.Visible = False
		Catch myException
		Finally
		End Try

	End Sub

	Private Sub initialise_Country_Array()

		' Adds the 218 names in row order, so a combo index equals the arrayCountry row.
		Call ManualarrayCountrys()
		Dim I As Integer
		For I = 0 To 217
			ComboBox_Country.Items.Add(arrayCountry(0, I))
		Next
		arrayCountrySize = 217


	End Sub

#Region " Functions Pertaining to Contact Manipulation "
	''' <summary>
	''' Runs after an upload. It reloads only the server contacts and keeps the local rows as they
	''' are, so contacts just uploaded now match a server number and get hidden by
	''' find_duplicates_GeezerOutlook.
	''' </summary>
	Private Sub re_refresh_Form()

		Dim passFlag As Boolean = True

		Try
			' The label must end with "Contacts Found: " because displayGeezerContactsAdded
			' truncates the text at that marker.
			ContactSourceSelected = "norleTro"
			Label4.Text = "Loading contacts from --> " & ContactSourceSelected & vbCrLf & vbCrLf & "Contacts Found: "
			getGeezerData()
		Catch myException As System.Exception
			geezerMsgBoxSmall("An error has occurred accessing norleTro contacts." & vbCrLf & myException.Message())
			passFlag = False
		End Try


		' Both lists are cleared even when the server load failed, so after a failure they stay
		' empty and no local rows are hidden or shown.
		List_OutlookInit.Items.Clear()
		List_GeezerServer.Items.Clear()
		If passFlag = True Then
			find_duplicates_GeezerOutlook()
			update_List_OutlookInit()
			update_List_GeezerServer()
		End If
		Label_whichContact.Text = ""
		clear_TextBoxes()

	End Sub

	''' <summary>
	''' Performs the full load. It fetches the server contacts first, then appends to arrayContacts
	''' from Outlook, the address-book component and a serial-port phone, each only when its flag is
	''' set. After that it marks duplicates and builds both lists. Each Sleep and DoEvents pair lets
	''' Label4 repaint between stages while this work keeps the UI thread busy.
	''' </summary>
	Private Sub refresh_Form()
		Dim passFlag As Boolean = True

		Try
			' Uses the marker text that displayGeezerContactsAdded needs, as in re_refresh_Form.
			ContactSourceSelected = "norleTro"
			Label4.Text = "Loading contacts from --> " & ContactSourceSelected & vbCrLf & vbCrLf & "Contacts Found: "

			getGeezerData()
			System.Threading.Thread.Sleep(2000)
			Application.DoEvents()

		Catch myException As System.Exception
			geezerMsgBoxSmall("An error has occurred accessing norleTro contacts." & vbCrLf & myException.Message())
			passFlag = False
		End Try
		System.Threading.Thread.Sleep(200)
		Application.DoEvents()
		' From here on the local sources append after any rows already in arrayContacts.
		' myArraySize was set to 0 in Load.
		Label6.Text = "Contacts found on your computer "
		'------------------------ 1. MS OUTLOOK----------------------------

		If OutlookSelected = True Then
			System.Threading.Thread.Sleep(200)
			Application.DoEvents()
			' Resets Label4 with the "Contacts Found: " marker, which processItems updates through
			' displayNumberContactsAdded.
			ContactSourceSelected = "Microsoft Outlook"
			Label4.Text = "Loading contacts from --> " & ContactSourceSelected & vbCrLf & vbCrLf & "Contacts Found: "
			System.Threading.Thread.Sleep(200)
			Application.DoEvents()
			GetEmails()
		End If
		System.Threading.Thread.Sleep(200)
		Application.DoEvents()
		'------------------------ 2. OUTLOOK EXPRESS----------------------------
		If OutlookExpressSelected = True Then
			System.Threading.Thread.Sleep(200)
			Application.DoEvents()
			ContactSourceSelected = "Outlook Express"
			Label4.Text = "Loading contacts from --> " & ContactSourceSelected & vbCrLf & vbCrLf & "Contacts Found: "
			System.Threading.Thread.Sleep(200)
			Application.DoEvents()
			' GetOutlookExpressEmails also reports progress through displayNumberContactsAdded, so
			' it needs the marker as well.
			GetOutlookExpressEmails()
		End If
		System.Threading.Thread.Sleep(200)
		Application.DoEvents()
		'------------------------ 3. Cell/Mobile ----------------------------
		If PhoneSelected = True Then
			System.Threading.Thread.Sleep(200)
			Application.DoEvents()
			ContactSourceSelected = "Mobile/Cell Phone"
			Label4.Text = "Loading contacts from --> " & ContactSourceSelected & vbCrLf & vbCrLf & "Contacts Found: "
			System.Threading.Thread.Sleep(200)
			Application.DoEvents()
			' getPhoneContacts replaces Label4 with its own port-by-port text and doesn't need the
			' marker.
			getPhoneContacts()
		End If
		System.Threading.Thread.Sleep(200)

		Application.DoEvents()

		' The server load flag alone decides whether the lists are filled. A failing local source
		' raises outside any Try here, so it ends the whole tick.
		GroupBox2.Text = "Contacts -> " & userName & "'s Computer"
		List_OutlookInit.Items.Clear()
		List_GeezerServer.Items.Clear()
		If passFlag = True Then
			find_duplicates_GeezerOutlook()
			update_List_OutlookInit()
			update_List_GeezerServer()
		End If
		Label_whichContact.Text = ""
		clear_TextBoxes()

	End Sub
	''' <summary>
	''' Variant that loads the server data and then only the one local source named by
	''' ContactSourceSelected. It compares against "Outlook" and "Cell/Mobile Phone", which differ
	''' from the names refresh_Form writes.
	''' </summary>
	Private Sub refresh_Form_BACKUP()

		Dim passFlag As Boolean = True

		Try
			getGeezerData()
		Catch myException As System.Exception
			geezerMsgBoxSmall("An error has occurred accessing norleTro contacts." & vbCrLf & myException.Message())
			passFlag = False
		End Try
		' Here the label is set after the server load, so the server progress updates run against
		' whatever Label4 held before.
		Label4.Text = "Loading contacts from --> " & ContactSourceSelected & vbCrLf & vbCrLf & "Contacts Found: "
		If ContactSourceSelected = "Outlook" Then
			GroupBox2.Text = "Outlook"
			Label6.Text = "Existing Contacts in Outlook."
			GetEmails()
		ElseIf ContactSourceSelected = "Outlook Express" Then
			GroupBox2.Text = "Outlook Express"
			Label6.Text = "Existing Contacts in Outlook Express."
			GetOutlookExpressEmails()
		ElseIf ContactSourceSelected = "Cell/Mobile Phone" Then
			GroupBox2.Text = "Cell/Mobile Phone"
			Label6.Text = "Existing Contacts in Phone."
			getPhoneContacts()
		End If
		List_OutlookInit.Items.Clear()
		List_GeezerServer.Items.Clear()
		If passFlag = True Then
			find_duplicates_GeezerOutlook()
			update_List_OutlookInit()
			update_List_GeezerServer()
		End If
		Label_whichContact.Text = ""
		clear_TextBoxes()

	End Sub

#Region "Database Query"
	''' <summary>
	''' Replaces the server contact set. The count resets to 0, and the rows are rewritten from
	''' index 0 with no clearing of the older rows beyond the new count.
	''' </summary>
	Private Sub getGeezerData()
		Odbc_ArraySize = 0
		' The body is sent without URL encoding, and ASCII turns any non-ASCII character into '?'.
		' The password is passed through stringtoMD5 before it is sent.
		Dim postBytes As Byte() = ASCII.GetBytes("mobile_number=" & userPhone & "&password=" & stringtoMD5(userPass) & "& type=getcontacts")

		Dim numberList As String = postData("http://www.textmessaging.example/scripts/getContacts.php", postBytes, 0)
		' The literal "Error" is the only failure reply this code tests for. Any other reply is
		' parsed as contact data.
		If Not numberList = "Error" Then
			Try
				System.Threading.Thread.Sleep(200)
				Application.DoEvents()
				' Splitting on the two-character array breaks at every CR and every LF separately.
				' A CRLF pair therefore yields an empty element between two lines, and the loop
				' below starts at element 2 and stops before the last element.
				Dim lines() As String = numberList.Split(vbCrLf.ToCharArray)
				System.Threading.Thread.Sleep(200)
				Application.DoEvents()
				Dim intPos As Integer
				Try
					' If the reply has fewer than three elements, the Catch sets intPos to 1. That
					' case is treated like the "no contacts" message, and nothing is loaded.
					Dim firstline As String = lines(2)
					intPos = InStr(firstline, "user does not have any contacts", CompareMethod.Text)
				Catch
					intPos = 1
				End Try
				If intPos = 0 Then
					Dim intex As Integer
					For intex = 2 To lines.GetUpperBound(0) - 1
						Dim fields() As String = ParseLine(lines(intex))
						Dim i, j As Integer
						Dim str As String
						' Each field loses all double quotes and all spaces, so "Mary Ann" is
						' stored as "MaryAnn". A line with more than six fields raises an
						' out-of-range error, and the outer Catch reports it and stops loading at
						' that line.
						For i = 0 To fields.Length - 1
							str = fields(i).Replace("""", "")
							str = str.Replace(" ", "")
							array_Odbc(i, Odbc_ArraySize) = str
						Next i
						' The country and display number must be derived while Odbc_ArraySize
						' still points at the row just written.
						odbc_GetDisplayNumber(Odbc_ArraySize)
						Odbc_ArraySize = Odbc_ArraySize + 1
						displayGeezerContactsAdded()
						' Growth rule: with the initial length of 21, the count reaching 19 (> 18)
						' resizes the array to upper bound 40. At 39 it resizes again to 80. Two
						' spare rows are always kept ahead of the next write.
						If Odbc_ArraySize > array_Odbc.GetLength(1) - 3 Then
							ReDim Preserve array_Odbc(5, (Odbc_ArraySize + 1) * 2)
						End If
					Next intex
				End If
			Catch myException As System.Exception
				geezerMsgBoxSmall("An error has occurred. (Code: gzr002)." & vbCrLf & myException.Message())
			Finally
			End Try
		Else
			geezerMsgBoxSmall("Unable to connect with server. Please try again")
		End If

	End Sub

#End Region

	''' <summary>
	''' The country is the last table row whose prefix starts the number, because the loop never
	''' exits early. "33…" matches rows 1, 63 and 130, and row 130 wins. A number that matches no
	''' row keeps defaultCountry.
	''' </summary>
	Private Sub odbc_GetDisplayNumber(ByVal i As Integer)
		Dim I2 As Integer
		array_Odbc(4, i) = defaultCountry
		For I2 = 1 To arrayCountrySize
			If array_Odbc(3, i).StartsWith(arrayCountry(1, I2)) Then
				array_Odbc(4, i) = arrayCountry(0, I2)
			End If
		Next
		Dim PhoneNum As String = (array_Odbc(3, i))
		' A number in the user's own country is turned into local form, and other numbers go
		' through the international direction. With an Australian default, prefix 61 and column 2
		' "0", "61412345678" becomes "0412345678".
		If defaultCountry = array_Odbc(4, i) Then
			Call convertPhoneNumber(PhoneNum, array_Odbc(4, i), True)
		Else
			Call convertPhoneNumber(PhoneNum, array_Odbc(4, i), False)
		End If
		' Column 5 is used only for display. Column 3 keeps the server's own form, which
		' find_duplicates_GeezerOutlook compares against.
		array_Odbc(5, i) = PhoneNum

	End Sub


	''' <summary>
	''' Both passes write the hiding marker into column 5, which also overwrites "selected". The
	''' first pass hides each local row whose raw number (column 3) or international number (column
	''' 7) equals a server number. The second pass hides later local rows that repeat an earlier
	''' row's raw number, so only the first occurrence stays visible.
	''' </summary>
	Private Sub find_duplicates_GeezerOutlook()
		Dim i As Integer
		Dim j As Integer
		Dim Odbc_ArrayCount1 As Integer
		Dim MyArrayCount1 As Integer
		Dim MyArrayCount2 As Integer

		For Odbc_ArrayCount1 = 0 To Odbc_ArraySize - 1

			For MyArrayCount1 = 0 To myArraySize - 1
				If arrayContacts(3, MyArrayCount1) = array_Odbc(3, Odbc_ArrayCount1) Then
					arrayContacts(5, MyArrayCount1) = "norletro"
				End If
				If arrayContacts(7, MyArrayCount1) = array_Odbc(3, Odbc_ArrayCount1) Then
					arrayContacts(5, MyArrayCount1) = "norletro"
				End If
			Next
		Next

		For MyArrayCount1 = 0 To myArraySize - 1
			For MyArrayCount2 = MyArrayCount1 + 1 To myArraySize - 1
				If arrayContacts(3, MyArrayCount2) = arrayContacts(3, MyArrayCount1) Then
					arrayContacts(5, MyArrayCount2) = "norletro"
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Bubble sort by first name joined to last name, using text comparison (case-insensitive). It
	''' swaps columns 0 to 7 together and always makes myArraySize full passes. Joining the names
	''' means "Ann"+"Lee" sorts after "Anna"+"Bo", since "AnnLee" versus "AnnaBo" compares 'L' with
	''' 'a'.
	''' </summary>
	Private Sub sort_ArrayContacts()
		Dim I As Integer
		Dim J As Integer
		Dim T As String
		Dim ArrayCount1 As Integer

		' getlocation counts rows in array order. The array must therefore be sorted before the
		' list is built and must not be re-sorted until the list is rebuilt, or a list position
		' would map to the wrong row.
		For ArrayCount1 = 0 To myArraySize - 1
			For J = 0 To myArraySize - 2
				If StrComp(arrayContacts(0, J) & arrayContacts(1, J), arrayContacts(0, J + 1) & arrayContacts(1, J + 1), CompareMethod.Text) > 0 Then
					For I = 0 To 7
						T = arrayContacts(I, J)
						arrayContacts(I, J) = arrayContacts(I, J + 1)
						arrayContacts(I, J + 1) = T
					Next
				End If
			Next
		Next
	End Sub
	''' <summary>
	''' Same bubble sort for the server rows, swapping all six columns so each row stays together.
	''' </summary>
	Private Sub sort_GeezerContacts()
		Dim I As Integer
		Dim J As Integer
		Dim T As String
		Dim ArrayCount1 As Integer
		For ArrayCount1 = 0 To Odbc_ArraySize - 1
			For J = 0 To Odbc_ArraySize - 2
				If StrComp(array_Odbc(0, J) & array_Odbc(1, J), array_Odbc(0, J + 1) & array_Odbc(1, J + 1), CompareMethod.Text) > 0 Then
					For I = 0 To 5
						T = array_Odbc(I, J)
						array_Odbc(I, J) = array_Odbc(I, J + 1)
						array_Odbc(I, J + 1) = T
					Next
				End If
			Next
		Next
	End Sub


	''' <summary>
	''' Starts Outlook through COM automation, opens the default Contacts folder of the MAPI
	''' namespace and walks it together with all its subfolders.
	''' </summary>
	Private Sub GetEmails()
		Dim myApp As New Outlook.Application
		Dim myNameSpace As Outlook.NameSpace = myApp.GetNamespace("MAPI")
		Dim StartFolder As Outlook.MAPIFolder = myNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
		ProcessFolder(StartFolder)
		myApp = Nothing
	End Sub
	''' <summary>
	''' Depth first: every subfolder, recursively, is read before the folder's own items. The
	''' Folders collection is indexed from 1.
	''' </summary>
	Public Sub ProcessFolder(ByVal StartFolder As Outlook.MAPIFolder)
		' Process all sub folders of the given folder.
		' Parameter:
		'
		' StartFolder: folder to process
		Dim intCount As Integer = StartFolder.Folders.Count
		Dim i As Integer
		For i = 1 To intCount
			ProcessFolder(StartFolder.Folders.Item(i))
		Next
		processItems(StartFolder)

		StartFolder = Nothing
	End Sub

	''' <summary>
	''' Walks the items with GetFirst and GetNext until Nothing. Each accepted contact is appended
	''' at row myArraySize and then counted.
	''' </summary>
	Private Sub processItems(ByVal folder As Outlook.MAPIFolder)

		Dim isInt As Boolean
		Dim i As Integer
		Dim FirstName, LastName As String
		Dim contact As Outlook.ContactItem
		With folder.Items
			contact = .GetFirst()
			While Not contact Is Nothing
				FirstName = contact.FirstName
				LastName = contact.LastName
				' Only when the first name is empty is the last name split at its first space.
				' "Mary Jane Smith" gives first name "Mary" and last name "Jane Smith", and a
				' single word moves to the first name.
				If FirstName Is Nothing Or FirstName = "" Then
					If Not (LastName Is Nothing Or LastName = "") Then
						i = InStr(LastName, " ", CompareMethod.Text)
						If i > 0 Then
							FirstName = Mid(LastName, 1, i - 1)
							LastName = LastName.Remove(0, i)
						Else
							FirstName = LastName
							LastName = ""
						End If
					End If
				End If
				Dim OutlookSelect As Boolean = True
				' And binds tighter than Or, so this reads (not mobiles-only And no mobile) Or has
				' mobile. With the mobiles-only flag off every contact passes, and with it on only
				' contacts that have a mobile number pass.
				If OnlySearchMobilesSelected = False And contact.MobileTelephoneNumber Is Nothing Or Not contact.MobileTelephoneNumber Is Nothing Then
					OutlookSelect = True
				Else
					OutlookSelect = False
				End If
				If OutlookSelect = True Then
					' Again And before Or: the contact is dropped when both names are Nothing, or
					' when all three numbers are Nothing.
					If FirstName Is Nothing And LastName Is Nothing Or contact.MobileTelephoneNumber Is Nothing And contact.BusinessTelephoneNumber Is Nothing And contact.HomeTelephoneNumber Is Nothing Then
						OutlookSelect = False
					Else
						OutlookSelect = True
					End If
				End If
				If OutlookSelect = True Then
					arrayContacts(0, myArraySize) = FirstName
					arrayContacts(1, myArraySize) = LastName
					arrayContacts(2, myArraySize) = contact.CompanyName
					' Priority of numbers: mobile first, then business, then home.
					If contact.MobileTelephoneNumber Is Nothing Then
						If contact.BusinessTelephoneNumber Is Nothing Then
							arrayContacts(3, myArraySize) = contact.HomeTelephoneNumber
						Else
							arrayContacts(3, myArraySize) = contact.BusinessTelephoneNumber
						End If
					Else
						arrayContacts(3, myArraySize) = contact.MobileTelephoneNumber
					End If

					' formatTelephone edits row myArraySize in place. It has to run after column 3
					' is set and before the count is incremented.
					formatTelephone()
					' A number that starts with any table prefix takes its country from the
					' digits. "0412345678" matches no prefix, since none starts with 0, and its
					' country comes from the contact's Language field when that is a table name,
					' otherwise from defaultCountry.
					Call isInternational(isInt, arrayContacts(3, myArraySize))
					If isInt = True Then
						arrayContacts(4, myArraySize) = getCountry(arrayContacts(3, myArraySize))
					Else
						If (contact.Language Is Nothing) Then
							arrayContacts(4, myArraySize) = defaultCountry
						Else
							If isCountryValid((contact.Language)) = True Then
								arrayContacts(4, myArraySize) = contact.Language
							Else
								arrayContacts(4, myArraySize) = defaultCountry
							End If
						End If
					End If
					arrayContacts(6, myArraySize) = "n"
					arrayContacts(5, myArraySize) = "outlook"
					' Column 7 holds the international form. For Australia "0412345678" becomes
					' "61412345678", and a number that doesn't start with column 2's digits is
					' copied unchanged.
					Dim newNumber As String = arrayContacts(3, myArraySize)
					Call convertPhoneNumber(newNumber, arrayContacts(4, myArraySize), False)
					arrayContacts(7, myArraySize) = newNumber

					myArraySize += 1
					displayNumberContactsAdded()
					' Same growth rule as for array_Odbc, starting from a length of 21.
					If myArraySize > arrayContacts.GetLength(1) - 3 Then
						ReDim Preserve arrayContacts(8, (myArraySize + 1) * 2)
					End If
				End If
				contact = .GetNext()
			End While
		End With
		contact = Nothing
	End Sub
	''' <summary>
	''' Precondition: Label4 must contain "Contacts Found: ". Without it InStr returns 0, and Mid is
	''' asked for a length of -1, which raises an error. The short sleeps and DoEvents let the new
	''' count paint while loading keeps the UI thread busy.
	''' </summary>
	Private Sub displayNumberContactsAdded()
		Dim intPos As Integer
		intPos = InStr(Label4.Text, "Contacts Found: ", CompareMethod.Text)
		Label4.Text = Mid(Label4.Text, 1, intPos - 1)
		Label4.Text = Label4.Text & "Contacts Found: " & myArraySize
		System.Threading.Thread.Sleep(10)
		Application.DoEvents()
		System.Threading.Thread.Sleep(10)

	End Sub
	''' <summary>
	''' Same as displayNumberContactsAdded but shows the server count, and it has the same
	''' requirement that the marker be present.
	''' </summary>
	Private Sub displayGeezerContactsAdded()
		Dim intPos As Integer
		intPos = InStr(Label4.Text, "Contacts Found: ", CompareMethod.Text)
		Label4.Text = Mid(Label4.Text, 1, intPos - 1)
		Label4.Text = Label4.Text & "Contacts Found: " & Odbc_ArraySize
		System.Threading.Thread.Sleep(20)
		Application.DoEvents()
		System.Threading.Thread.Sleep(20)

	End Sub
	''' <summary>
	''' Reads every entry of the address-book component, from 1 to Count, into arrayContacts through
	''' the same steps as processItems. The address-book fields are compared with "", which in
	''' Visual Basic is also True for Nothing.
	''' </summary>
	Private Sub GetOutlookExpressEmails()
		Dim FirstName, LastName As String
		Dim i2 As Integer
		Dim newNumber As String
		Dim NKT As New NKTWABLib.NKTWAB
		Dim WABContact As New NKTWABLib.NKTWABContact
		Dim isInt As Boolean
		Dim i As Integer
		With NKT
			For i2 = 1 To .Count
				WABContact = .GetItem(i2)
				FirstName = WABContact.FirstName
				LastName = WABContact.LastName
				' A last name with no first name is split at its first space. The next block then
				' covers a first name that is present but empty.
				If (FirstName Is Nothing And Not LastName Is Nothing) Then
					i = InStr(LastName, " ", CompareMethod.Text)
					If i > 0 Then
						FirstName = Mid(LastName, 1, i - 1)
						LastName = LastName.Remove(0, i)
					Else
						FirstName = LastName
						LastName = ""
					End If
				End If

				If FirstName Is Nothing Or FirstName = "" Then
					If Not (LastName Is Nothing Or LastName = "") Then
						FirstName = LastName
						LastName = ""
					End If
				End If

				Dim OutlookSelect As Boolean = True

				' Same precedence as in processItems: with the mobiles-only flag off everything
				' passes, and with it on only entries with a mobile number pass.
				If (OnlySearchMobilesSelected = False And WABContact.MobileTelephoneNumber = "" Or Not WABContact.MobileTelephoneNumber = "") Then
					OutlookSelect = True
				Else
					OutlookSelect = False
				End If

				If OutlookSelect = True Then
					' Stricter than the Outlook branch. An entry needs a non-empty first name
					' after the moves above, plus at least one number.
					If FirstName Is Nothing Or FirstName = "" Or WABContact.MobileTelephoneNumber = "" And WABContact.BusinessTelephoneNumber = "" And WABContact.HomeTelephoneNumber = "" Then
						OutlookSelect = False
					Else
						OutlookSelect = True
					End If
				End If
				If OutlookSelect = True Then
					arrayContacts(0, myArraySize) = FirstName
					arrayContacts(1, myArraySize) = LastName
					arrayContacts(2, myArraySize) = WABContact.CompanyName
					If WABContact.MobileTelephoneNumber = "" Then
						If WABContact.BusinessTelephoneNumber = "" Then
							arrayContacts(3, myArraySize) = WABContact.HomeTelephoneNumber
						Else
							arrayContacts(3, myArraySize) = WABContact.BusinessTelephoneNumber
						End If
					Else
						arrayContacts(3, myArraySize) = WABContact.MobileTelephoneNumber
					End If
					formatTelephone()
					Call isInternational(isInt, arrayContacts(3, myArraySize))
					If isInt = True Then
						arrayContacts(4, myArraySize) = getCountry(arrayContacts(3, myArraySize))
					Else
						' The fallback country comes from the home address country, kept only when
						' it exactly matches a table name.
						If WABContact.HomeAddressCountry = "" Then
							arrayContacts(4, myArraySize) = defaultCountry
						Else
							If isCountryValid(WABContact.HomeAddressCountry) = True Then
								arrayContacts(4, myArraySize) = WABContact.HomeAddressCountry
							Else
								arrayContacts(4, myArraySize) = defaultCountry
							End If
						End If
					End If
					arrayContacts(6, myArraySize) = "n"
					arrayContacts(5, myArraySize) = "outlook"
					newNumber = arrayContacts(3, myArraySize)
					Call convertPhoneNumber(newNumber, arrayContacts(4, myArraySize), False)
					arrayContacts(7, myArraySize) = newNumber

					myArraySize += 1
					displayNumberContactsAdded()
					If myArraySize > arrayContacts.GetLength(1) - 3 Then
						ReDim Preserve arrayContacts(8, (myArraySize + 1) * 2)
					End If
				End If
			Next i2
		End With
		NKT = Nothing
		WABContact = Nothing
	End Sub

	''' <summary>
	''' Returns its result through the ByRef isInt. It is True when any row from 1 to
	''' arrayCountrySize has a prefix that starts the number, and the loop keeps going after a
	''' match.
	''' </summary>
	Private Sub isInternational(ByRef isInt As Boolean, ByVal phoneNumber As String)
		Dim i As Integer = 1

		isInt = False
		While i <= arrayCountrySize
			If phoneNumber.StartsWith(arrayCountry(1, i)) Then
				isInt = True
			End If
			i += 1
		End While

	End Sub
	''' <summary>
	''' The first pass prefers defaultCountry when its own prefix matches. Otherwise the second pass
	''' returns the highest-index matching row. With "33…" and a default of Spain, Monaco (130) is
	''' returned before France (63). Callers run this only after isInternational found a match over
	''' the same rows, so the second loop finds one.
	''' </summary>
	Private Function getCountry(ByVal phoneNumber As String) As String
		Dim i As Integer
		' A code that several countries share (33, 39, 7...) gives the user's own country where it is one of them.
		For i = arrayCountrySize To 1 Step -1
			If arrayCountry(0, i) = defaultCountry And phoneNumber.StartsWith(arrayCountry(1, i)) Then Return defaultCountry
		Next
		For i = arrayCountrySize To 1 Step -1
			If phoneNumber.StartsWith(arrayCountry(1, i)) Then
				Return (arrayCountry(0, i))
			End If
		Next
		geezerMsgBoxSmall("An error has occurred. Error code: gzr001")
	End Function
	''' <summary>
	''' Exact, case-sensitive match against the names in rows 1 to arrayCountrySize.
	''' </summary>
	Private Function isCountryValid(ByVal country2test As String) As Boolean
		Dim i As Integer
		For i = arrayCountrySize To 1 Step -1
			If country2test = arrayCountry(0, i) Then
				Return True
			End If
		Next
		Return False

	End Function
	''' <summary>
	''' Builds a fixed-width column. A longer number keeps its first digits-3 characters and gets
	''' "...." appended, which gives digits+1 characters. With digits 12, "0044123456789" (13
	''' characters) becomes "004412345....". Shorter numbers are padded with spaces to the given
	''' width.
	''' </summary>
	Private Function NumberLength(ByVal telephone As String, ByVal digits As Integer) As String
		If telephone.Length > digits Then
			telephone = telephone.Remove(digits - 3, telephone.Length - digits + 3)
			telephone = telephone & "...."
		Else
			telephone = (telephone.PadRight(digits))
		End If
		Return telephone
	End Function

	''' <summary>
	''' Lists only rows in the "outlook" and "selected" states, in sorted array order, as number,
	''' tab and name. J follows the list index so that ticks land on the matching item.
	''' </summary>
	Private Sub update_List_OutlookInit()
		List_OutlookInit.Items.Clear()

		sort_ArrayContacts()
		Dim i As Integer
		Dim J As Integer = 0
		For i = 0 To myArraySize - 1
			If (arrayContacts(5, i) = "outlook") Or (arrayContacts(5, i) = "selected") Then
				' A missing first or last name is left out instead of printing an extra space.
				If arrayContacts(0, i) Is Nothing Then
					List_OutlookInit.Items.Add(NumberLength(arrayContacts(3, i), 12) & Chr(9) & " " & arrayContacts(1, i))
				Else
					If arrayContacts(1, i) Is Nothing Then
						List_OutlookInit.Items.Add(NumberLength(arrayContacts(3, i), 12) & Chr(9) & " " & arrayContacts(0, i))
					Else
						List_OutlookInit.Items.Add(NumberLength(arrayContacts(3, i), 12) & Chr(9) & " " & arrayContacts(0, i) & " " & arrayContacts(1, i))
					End If
				End If
				' A "selected" row keeps its tick only when suppressCheckTest is True, which the
				' Select All and Deselect All handlers set. A rebuild during a refresh resets
				' every such row to "outlook", so ticks are cleared.
				If arrayContacts(5, i) = "selected" Then
					If suppressCheckTest = True Then
						List_OutlookInit.SetItemCheckState(J, CheckState.Checked)
					Else
						arrayContacts(5, i) = "outlook"
					End If
				End If
				J = J + 1
			End If
		Next
		List_OutlookInit.Refresh()
	End Sub
	''' <summary>
	''' Shows the display number from column 5. When both names are the "--" placeholder, column 2
	''' is shown instead.
	''' </summary>
	Private Sub update_List_GeezerServer()
		List_GeezerServer.Items.Clear()
		Dim i As Integer
		sort_GeezerContacts()
		For i = 0 To Odbc_ArraySize - 1
			If array_Odbc(0, i) = "--" And array_Odbc(1, i) = "--" Then
				List_GeezerServer.Items.Add(NumberLength(array_Odbc(5, i), 12) & Chr(9) & array_Odbc(2, i) & " ")
			Else
				List_GeezerServer.Items.Add(NumberLength(array_Odbc(5, i), 12) & Chr(9) & array_Odbc(0, i) & " " & array_Odbc(1, i))
			End If
		Next
		List_GeezerServer.Refresh()
	End Sub

#Region " Refresh Program and Lists Section "

	''' <summary>
	''' Maps the list's SelectedIndex to an array row by counting rows in the filter state or
	''' "selected" state, in array order, which is the same rule the list was built with. While the
	''' count equals the index the assignment repeats, so the last one wins. With the states hidden,
	''' outlook, selected and index 0, rows 0 and 1 both assign and row 1 stands. With no selection
	''' (-1) nothing matches, and the ByRef argument keeps the caller's value, which is 0 for every
	''' caller here.
	''' </summary>
	Private Sub getlocation(ByRef realArrayLocation As Integer, ByRef myList As Object, ByVal filter As String)
		Dim i As Integer
		Dim Phoneno_Count As Integer = 0
		For i = 0 To myArraySize - 1
			If Phoneno_Count = myList.SelectedIndex() Then
				realArrayLocation = i
			End If
			If (arrayContacts(5, i) = filter) Or (arrayContacts(5, i) = "selected") Then
				Phoneno_Count = Phoneno_Count + 1
			End If
		Next
	End Sub
	''' <summary>
	''' Loads the picked row into the edit boxes and enables them.
	''' </summary>
	Private Sub List_OutlookInit_SelectedItem(ByVal sender As Object, ByVal e As System.EventArgs) Handles List_OutlookInit.SelectedValueChanged
		process_listAlter()
		List_OutlookInit.Focus()
	End Sub

	''' <summary>
	''' ItemCheck fires before the item's check state changes, so anything read inside the handler
	''' sees the old state.
	''' </summary>
	Private Sub List_OutlookInit__ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles List_OutlookInit.ItemCheck
		If suppressCheckTest = False Then
			process_checked()
			List_OutlookInit.Focus()
		End If
	End Sub
	Private Sub process_checked()
		Dim listPosition As Integer
		Me.getlocation(listPosition, Me.List_OutlookInit, "outlook")
		' Because the state read here is the one before the click, a row that was checked becomes
		' "outlook" and a row that was unchecked becomes "selected".
		If Not List_OutlookInit.GetItemCheckState(List_OutlookInit.SelectedIndex) = 0 Then
			arrayContacts(5, listPosition) = "outlook"
		Else
			arrayContacts(5, listPosition) = "selected"
		End If
		countSelected()
	End Sub
	Private Sub process_listAlter()
		' The edit group is enabled here and disabled again by clear_TextBoxes.
		textBoxEnable()


		Dim realArrayLocation As Integer
		Me.getlocation(realArrayLocation, Me.List_OutlookInit, "outlook")

		settextBoxes(realArrayLocation)
	End Sub

#End Region

#Region " Comma Replacement Section "

	''' <summary>
	''' Always edits row myArraySize, the row being built, not a row passed in. "+61 (4) 1234-5678"
	''' becomes "61412345678".
	''' </summary>
	Private Sub formatTelephone()
		Dim strArray As String
		strArray = arrayContacts(3, myArraySize)
		strArray = strArray.Replace("-", "")
		strArray = strArray.Replace("(", "")
		strArray = strArray.Replace(")", "")
		strArray = strArray.Replace("+", "")
		strArray = strArray.Replace(" ", "")
		arrayContacts(3, myArraySize) = strArray
	End Sub


#End Region

#Region " Textbox and Reinitialisation Section "

	''' <summary>
	''' Also disables Button7. Only countSelected enables it again.
	''' </summary>
	Private Sub clear_TextBoxes()
		TextBox_FirstName.Text = ""
		TextBox_LastName.Text = ""
		TextBox_Company.Text = ""
		TextBox_PhoneNumber.Text = ""
		TextBox_International.Text = ""
		CheckBox_Favourite.Checked = False
		ComboBox_Country.SelectedIndex = -1
		GroupBox3.Enabled = False
		Button7.Enabled = False
		Button7.BackColor = Color.FromName("Control")
	End Sub

	Private Sub textBoxEnable()
		GroupBox3.Enabled = True
	End Sub

	''' <summary>
	''' Assigning these values raises TextChanged on the phone box and SelectedIndexChanged on the
	''' combo, and both handlers rewrite TextBox_International from the phone text and the chosen
	''' country. When the combo index doesn't change, the value copied from column 7 stays.
	''' </summary>
	Private Sub settextBoxes(ByVal realArrayLocation As Integer)
		TextBox_FirstName.Text = arrayContacts(0, realArrayLocation)
		TextBox_LastName.Text = arrayContacts(1, realArrayLocation)
		TextBox_Company.Text = arrayContacts(2, realArrayLocation)
		TextBox_PhoneNumber.Text = arrayContacts(3, realArrayLocation)
		TextBox_International.Text = arrayContacts(7, realArrayLocation)
		' FindString returns the first item that begins with the text, ignoring case. The list
		' keeps table order, so "Dominica" lands on row 51 and not on "Dominican Republic".
		ComboBox_Country.SelectedIndex = ComboBox_Country.FindString(arrayContacts(4, realArrayLocation))
		If arrayContacts(6, realArrayLocation) = "f" Then
			CheckBox_Favourite.Checked = True
		Else
			CheckBox_Favourite.Checked = False
		End If
	End Sub

	''' <summary>
	''' Runs when focus leaves the edit group. It strips separators from the phone box, which raises
	''' TextChanged each time, and then writes the edits back only if the number is numeric and the
	''' first name isn't empty after ReplaceFirstName.
	''' </summary>
	Private Sub UpdateContactDetails()

		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("-", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("(", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace(")", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("+", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace(" ", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("/", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("\", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("'", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("""", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("`", "")
		TextBox_PhoneNumber.Text = TextBox_PhoneNumber.Text.Replace("!", "")
		If Not IsNumeric(TextBox_PhoneNumber.Text) Then
			geezerMsgBoxSmall("Changes NOT updated" & vbCrLf & vbCrLf & "Please enter the mobile/cell only with chars[0-9]" & vbCrLf & "An example is 61412345678")
			TextBox_PhoneNumber.Focus()
		Else
			' ReplaceFirstName is used only for this test, so a first name of just "-" is rejected
			' while "Jean-Luc" is accepted and stored with its hyphen.
			If Not (ReplaceFirstName(TextBox_FirstName.Text) = "") Then
				handleTextBoxChange()
			Else
				geezerMsgBoxSmall("Changes NOT updated" & vbCrLf & vbCrLf & "The first name you have entered is invalid." & vbCrLf & "This field can't be blank")
				TextBox_FirstName.Focus()
			End If
		End If
	End Sub

	''' <summary>
	''' Passes through to readTextBoxes, which finds the selected row and writes the edit boxes back
	''' to it.
	''' </summary>
	Private Sub handleTextBoxChange()
		Dim readTextBoxPos As Integer
		readTextBoxes(readTextBoxPos)
	End Sub

	''' <summary>
	''' Column 5 is left alone, so the row keeps its tick state. The list text isn't rebuilt here,
	''' so the list shows the old name and number until the next rebuild.
	''' </summary>
	Private Sub readTextBoxes(ByRef selection As Integer)

		Dim realArrayLocation As Integer
		Me.getlocation(realArrayLocation, Me.List_OutlookInit, "outlook")

		selection = List_OutlookInit.SelectedIndex()
		' ReplaceStringsDB turns each empty field into "--", so a cleared last name or company is
		' stored as the placeholder.
		arrayContacts(0, realArrayLocation) = ReplaceStringsDB(TextBox_FirstName.Text)
		arrayContacts(1, realArrayLocation) = ReplaceStringsDB(TextBox_LastName.Text)
		arrayContacts(2, realArrayLocation) = ReplaceStringsDB(TextBox_Company.Text)
		arrayContacts(3, realArrayLocation) = ReplaceStringsDB(TextBox_PhoneNumber.Text)
		arrayContacts(4, realArrayLocation) = ReplaceStringsDB(ComboBox_Country.SelectedItem)
		If CheckBox_Favourite.Checked = True Then
			arrayContacts(6, realArrayLocation) = "f"
		Else
			arrayContacts(6, realArrayLocation) = "n"
		End If
		' Column 7 is recomputed from the edited number and the chosen country, in the
		' international direction.
		Dim newNumber As String = (TextBox_PhoneNumber.Text)
		Call convertPhoneNumber(newNumber, arrayContacts(4, realArrayLocation), False)
		arrayContacts(7, realArrayLocation) = newNumber
	End Sub

#End Region

#End Region
#Region " Character Processing Functions "
	''' <summary>
	''' The upload runs from Timer3 instead of inline, so this handler returns and the message box
	''' is closed before the long request starts.
	''' </summary>
	Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
		If IsConnectedToInternet() = True Then
			geezerMsgBoxSmall("Please be patient while your contacts are updated.")
			Timer3.Enabled = True
		Else
			geezerMsgBoxSmall("Unable to Proceed No Internet connection available")
		End If
	End Sub

	''' <summary>
	''' Removes + / \ ' ` ! and double quotes, so "O'Brien" becomes "OBrien". An empty result
	''' becomes "--", the same placeholder that update_List_GeezerServer tests for.
	''' </summary>
	Private Function ReplaceStringsDB(ByVal mystring As String) As String
		mystring = mystring.Replace("+", "")
		mystring = mystring.Replace("/", "")
		mystring = mystring.Replace("\", "")
		mystring = mystring.Replace("'", "")
		mystring = mystring.Replace("`", "")
		mystring = mystring.Replace("!", "")
		mystring = mystring.Replace("""", "")
		If mystring = "" Then
			mystring = "--"
		End If
		Return mystring
	End Function
	''' <summary>
	''' Same set as ReplaceStringsDB plus '-', and without the "--" fallback, so a name made only of
	''' these characters comes back empty.
	''' </summary>
	Private Function ReplaceFirstName(ByVal mystring As String) As String
		mystring = mystring.Replace("-", "")
		mystring = mystring.Replace("+", "")
		mystring = mystring.Replace("/", "")
		mystring = mystring.Replace("\", "")
		mystring = mystring.Replace("'", "")
		mystring = mystring.Replace("`", "")
		mystring = mystring.Replace("!", "")
		mystring = mystring.Replace("""", "")
		Return mystring
	End Function

	''' <summary>
	''' Shows the number converted for the newly chosen country without touching arrayContacts. The
	''' row is updated only when focus leaves the edit group.
	''' </summary>
	Private Sub ComboBox_Country_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Country.SelectedIndexChanged
		Dim realArrayLocation As Integer
		Me.getlocation(realArrayLocation, Me.List_OutlookInit, "outlook")

		Dim country As String = ComboBox_Country.SelectedItem()
		Dim phoneNumber As String = (TextBox_PhoneNumber.Text)
		Call convertPhoneNumber(phoneNumber, country, False)
		TextBox_International.Text = phoneNumber
	End Sub


	''' <summary>
	''' The result comes back through the ByRef mobile_number. The country's row is the last row
	''' with that name, and an unknown country gives an empty prefix and an empty column 2, which
	''' leaves the number unchanged. For Australia (61 and "0"), local=False turns "0412345678" into
	''' "61412345678", and local=True turns "61412345678" into "0412345678". Only the leading digits
	''' are replaced.
	''' </summary>
	Private Sub convertPhoneNumber(ByRef mobile_number As String, ByVal country As String, ByVal local As Boolean)
		Dim I2 As Integer
		Dim inter As String
		Dim prefix As String
		Dim found As Boolean
		For I2 = 1 To arrayCountrySize
			If arrayCountry(0, I2) = country Then
				prefix = arrayCountry(1, I2)
				inter = arrayCountry(2, I2)
			End If
		Next
		If prefix Is Nothing Then
			prefix = ""
			inter = ""
		End If
		If local = True Then
			If mobile_number.StartsWith(prefix) Then
				mobile_number = inter & mobile_number.Remove(0, prefix.Length)
			End If
		Else
			If mobile_number.StartsWith(inter) Then
				mobile_number = prefix & mobile_number.Remove(0, inter.Length)
			End If
		End If
	End Sub

	''' <summary>
	''' Keeps the international preview in step while the number is typed, using the combo's current
	''' country.
	''' </summary>
	Private Sub TextBox_PhoneNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PhoneNumber.TextChanged
		Dim realArrayLocation As Integer
		Me.getlocation(realArrayLocation, Me.List_OutlookInit, "outlook")

		Dim country As String = ComboBox_Country.SelectedItem()
		Dim phoneNumber As String = (TextBox_PhoneNumber.Text)
		Call convertPhoneNumber(phoneNumber, country, False)
		TextBox_International.Text = phoneNumber
	End Sub

#End Region

#Region " XP Button Functions "

	Private Sub XpButton_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton_Close.Click
		' Application.Exit ends the whole program, not just this form.
		Me.Close()
		Application.Exit()
	End Sub

	''' <summary>
	''' Clears the edit boxes first because rebuilding the list drops its selection.
	''' suppressCheckTest stays True during the rebuild so item checks don't reach process_checked.
	''' Hidden rows are left as they are.
	''' </summary>
	Private Sub XpButton_DeSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton_DeSelectAll.Click
		Label_whichContact.Text = ""
		clear_TextBoxes()
		suppressCheckTest = True
		Dim i As Integer = 0
		For i = 0 To myArraySize - 1
			If arrayContacts(5, i) = "selected" Then
				arrayContacts(5, i) = "outlook"
			End If
		Next
		List_OutlookInit.Items.Clear()
		update_List_OutlookInit()
		countSelected()
		suppressCheckTest = False
	End Sub

	''' <summary>
	''' Mirrors Deselect All. Turning every "outlook" row into "selected" with the flag set makes
	''' update_List_OutlookInit tick every visible item.
	''' </summary>
	Private Sub XpButton_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton_SelectAll.Click
		Label_whichContact.Text = ""
		clear_TextBoxes()
		suppressCheckTest = True
		Dim i As Integer = 0
		For i = 0 To myArraySize - 1
			If arrayContacts(5, i) = "outlook" Then
				arrayContacts(5, i) = "selected"
			End If
		Next
		List_OutlookInit.Items.Clear()
		update_List_OutlookInit()
		countSelected()
		suppressCheckTest = False
	End Sub
#End Region

#Region " Form Label Updates "

	''' <summary>
	''' Counts the ticked rows and all visible rows. With three "outlook" rows and two "selected"
	''' rows the label reads "Selected 2 of 5 Contacts", and Button7 is enabled only while at least
	''' one row is ticked.
	''' </summary>
	Private Sub countSelected()
		Dim countSelectedNo As Integer = 0
		Dim countEntriesNo As Integer = 0
		Dim i As Integer = 0
		For i = 0 To myArraySize - 1
			If arrayContacts(5, i) = "selected" Then
				countSelectedNo += 1
				countEntriesNo += 1
			End If
			If arrayContacts(5, i) = "outlook" Then
				countEntriesNo += 1
			End If
		Next
		If countSelectedNo > 0 Then
			Button7.Enabled = True
			Button7.BackColor = Color.FromName("Orange")
		Else
			Button7.Enabled = False
			Button7.BackColor = Color.FromName("Control")
		End If
		Label_whichContact.Text = "Selected " & countSelectedNo & " of " & countEntriesNo & " Contacts"
	End Sub

#End Region

	Private Sub GroupBox3_OnExit(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox3.Leave
		' The flag stays set while the edits are saved, so list check events raised in the
		' meantime don't change row states.
		suppressCheckTest = True
		UpdateContactDetails()
		suppressCheckTest = False
		GC.Collect()


	End Sub

	Private Sub XpButton_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpButton_Help.Click
		Dim strl As String
		' Process.Start opens the address with the system's default handler.
		strl = "http://www.textmessaging.example/help/desktop.php"
		System.Diagnostics.Process.Start(strl)
	End Sub


	''' <summary>
	''' Builds five comma-joined lists in parallel, one item per qualifying row, so the k-th item of
	''' each list belongs to the same contact. A row qualifies when it is ticked, has a non-blank
	''' international number and has a first name. Blank last names and companies are sent as "--".
	''' Columns 0 to 2 of each qualifying row are changed in place.
	''' </summary>
	Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
		Timer3.Enabled = False
		Dim i, j As Integer
		Dim last_name_array, favourite_array, company_name_array, first_name_array, international_number_array As String
		Dim MyAnswer As Boolean
		Try
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			j = 0
			For i = 0 To myArraySize - 1
				If arrayContacts(5, i) = "selected" Then
					If Not (arrayContacts(7, i).Replace(" ", "") = "" Or arrayContacts(3, i) Is Nothing) Then
						If Not (arrayContacts(0, i) Is Nothing Or arrayContacts(0, i) = "" Or arrayContacts(7, i) Is Nothing Or arrayContacts(7, i) = "") Then
							If arrayContacts(0, i) Is Nothing Or arrayContacts(0, i) = "" Then
								arrayContacts(0, i) = "--"
							End If
							If arrayContacts(1, i) Is Nothing Or arrayContacts(1, i) = "" Then
								arrayContacts(1, i) = "--"
							End If
							If arrayContacts(2, i) Is Nothing Or arrayContacts(2, i) = "" Then
								arrayContacts(2, i) = "--"
							End If
							For k As Integer = 0 To 2
								' A comma or an ampersand would split the comma-joined lists or the form.
								arrayContacts(k, i) = arrayContacts(k, i).Replace(",", "").Replace("&", "")
							Next k
							' The first qualifying row starts each list, and later rows are
							' appended after a comma. Two rows give "Ann,Bob" for first names and
							' "n,f" for favourites.
							If Not (first_name_array Is Nothing) Then
								first_name_array = first_name_array & "," & ReplaceStringsDB(arrayContacts(0, i))
								last_name_array = last_name_array & "," & ReplaceStringsDB(arrayContacts(1, i))
								company_name_array = company_name_array & "," & ReplaceStringsDB(arrayContacts(2, i))
								international_number_array = international_number_array & "," & arrayContacts(7, i)
								favourite_array = favourite_array & "," & arrayContacts(6, i)
							Else
								first_name_array = ReplaceStringsDB(arrayContacts(0, i))
								last_name_array = ReplaceStringsDB(arrayContacts(1, i))
								company_name_array = ReplaceStringsDB(arrayContacts(2, i))
								international_number_array = arrayContacts(7, i)
								favourite_array = arrayContacts(6, i)
							End If
						End If
					End If
				End If
			Next i
			' When no row qualified nothing is posted, MyAnswer stays False, and the failure
			' message is shown.
			If Not (international_number_array Is Nothing) Then
				MyAnswer = post_contacts(first_name_array, last_name_array, company_name_array, international_number_array, favourite_array)
			Else
				MyAnswer = False
			End If
			' Reloads the server list even when the post failed. Rows that are now on the server
			' get hidden, and every remaining tick is cleared by the list rebuild.
			re_refresh_Form()
		Catch myException As System.Exception
			geezerMsgBoxSmall("Error updating Contacts." & vbCrLf & myException.Message())
		Finally
		End Try
		Me.Cursor = System.Windows.Forms.Cursors.Arrow
		If MyAnswer = True Then
			geezerMsgBoxSmall("Contact update complete.")
		Else
			geezerMsgBoxSmall("Error Updating Contacts..." & vbCrLf & "Some contacts may not have been updated")
		End If
	End Sub

	''' <summary>
	''' The values go into the body raw, which is why commas and ampersands were stripped from the
	''' names beforehand. A reply starting "true" or "false" decides the result, and any other reply
	''' reaches End Function and gives the default False.
	''' </summary>
	Private Function post_contacts(ByVal first_name_array, ByVal last_name_array, ByVal company_name_array, ByVal mobile_number_array, ByVal favourite_array) As Boolean
		Dim postBytes As Byte() = ASCII.GetBytes("user_mobile_number=" & userPhone & "&password=" & stringtoMD5(userPass) & "& first_name_array=" & first_name_array & "& last_name_array=" & last_name_array & "& company_name_array=" & company_name_array & "& mobile_number_array=" & mobile_number_array & "& favourite_array=" & favourite_array)
		Dim result As String = postData("http://www.textmessaging.example/scripts/storeContacts.php", postBytes, 0)

		If Not result = "Error" Then
			If result.StartsWith("true") Then
				Return True
			ElseIf result.StartsWith("false") Then
				Return False
			End If
		Else
			Return False
		End If
	End Function
#Region "Retrieve Phone Contacts"
	''' <summary>
	''' One port object is shared by every serial helper, so only one port is open at a time. Each
	''' probe opens and closes it, and btnGetContacts keeps it open for a whole read session.
	''' </summary>
	Dim m_CommPort As Rs232 = New Rs232()
	Dim m_ModemPort As Int32 = 0
	''' <summary>
	''' Probes COM1 to COM40 in turn and reads the phonebook of every port that answers the
	''' phonebook test, so several phones can each add contacts. Each port costs at least the sleeps
	''' in check_Ports.
	''' </summary>
	Private Sub getPhoneContacts()

		geezerMsgBoxSmall("Please make sure your phone is connected" & vbCrLf & vbCrLf & "Please be Patient while ports are checked")
		Thread.Sleep(100)
		Application.DoEvents()
		Label4.Text = ""
		For i As Int32 = 1 To 40
			Label4.Text = vbCrLf & "COM[" & i & "]"
			Thread.Sleep(100)
			Application.DoEvents()
			Dim status As Boolean = check_Ports(i)
			If status = True Then
				Label4.Text = Label4.Text & vbCrLf & "Extracting"
				Thread.Sleep(500)
				Application.DoEvents()
				btnGetContacts(i)
			Else
				Thread.Sleep(500)
				Application.DoEvents()
			End If
		Next i
	End Sub

	''' <summary>
	''' An open port is tested with the AT phonebook-read range query. When that fails, ModemType
	''' sends a model query only to show which device refused, and its result isn't used for the
	''' decision.
	''' </summary>
	Private Function check_Ports(ByVal i As Object) As Boolean
		Dim myCommand As String
		If IsPortAvailable(i) Then
			Thread.Sleep(1000)
			If isPortCompatible(i, "AT+CPBR=?") Then
				Thread.Sleep(1000)
				Application.DoEvents()
				Return True
			Else
				myCommand = ModemType(i)
				Thread.Sleep(2000)
				Application.DoEvents()
				Thread.Sleep(2000)
				Return False
			End If
		Else
			Label4.Text = Label4.Text & " --> EMPTY"
			Thread.Sleep(100)
			Application.DoEvents()
			Return False
		End If
	End Function

	''' <summary>
	''' A port counts as available when it opens at 9600 baud, 8 data bits, no parity and 1 stop
	''' bit. Any exception means it is unavailable.
	''' </summary>
	Private Function IsPortAvailable(ByVal ComPort As Integer) As Boolean
		Try
			m_CommPort.Open(ComPort, 9600, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
			m_CommPort.Close()
			Return True
		Catch e As Exception
			m_CommPort.Close()
			Return False
		End Try
	End Function
	''' <summary>
	''' Sends the command with a carriage return, waits three seconds, then reads everything.
	''' monitorPort closes the port afterwards.
	''' </summary>
	Private Function isPortCompatible(ByVal port As Integer, ByVal myCommand As String) As Boolean
		Dim messageReceived As String
		Try
			m_CommPort.Open(port, 9600, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
			m_CommPort.Write(ASCII.GetBytes(myCommand & vbCr))
			Thread.Sleep(3000)
			Application.DoEvents()
			messageReceived = monitorPort()

		Catch e As Exception
			m_CommPort.Close()
			Return False
		End Try
		messageReceived = "   " & messageReceived
		' "ERROR" anywhere wins over "OK". Both searches ignore case.
		If InStr(messageReceived, "ERROR", CompareMethod.Text) > 0 Then
			Return False
		Else
			If InStr(messageReceived, "OK", CompareMethod.Text) > 0 Then
				Return True
			Else
				Return False
			End If

		End If
		Return False
	End Function
	''' <summary>
	''' Opens the port, asks for the model with AT+GMM and shows the reply line between the first
	''' CRLF and CRLF followed by "OK", then closes the port.
	''' </summary>
	Private Function ModemType(ByVal port As Integer) As String
		Dim myCommand As String
		Try
			m_CommPort.Open(port, 9600, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
			myCommand = "AT+GMM"
			Thread.Sleep(1000)
			Application.DoEvents()
			' getMsgFromCom2 writes to whatever port m_CommPort has open, so the m_ModemPort
			' argument doesn't choose the port.
			Dim modem1 As String = getMsgFromCom2(myCommand, m_ModemPort)
			modem1 = getlocation(modem1, vbCrLf, vbCrLf & "OK")
			Label4.Text = Label4.Text & " --> " & modem1
			Label4.Text = Label4.Text & vbCrLf & "Modem/Phone NOT compatible"
			Thread.Sleep(200)
			Application.DoEvents()
			Thread.Sleep(200)
			m_CommPort.Close()
			Return modem1
		Catch e As Exception
			Label4.Text = Label4.Text & vbCrLf & "No Device Detected"
			Thread.Sleep(3000)
			Application.DoEvents()
			Thread.Sleep(3000)
			m_CommPort.Close()
			Return False
		End Try
	End Function
	''' <summary>
	''' Reads one byte at a time until Read returns -1 or raises, converting each byte with Chr.
	''' Then it closes the port, which ends a single-command exchange.
	''' </summary>
	Private Function monitorPort() As String
		Dim messageReceived As String = ""
		Try
			While m_CommPort.Read(1) <> -1
				messageReceived = messageReceived & Chr(m_CommPort.InputStream(0))
			End While
		Catch e As Exception
		End Try
		m_CommPort.Close()
		Return messageReceived
	End Function
	''' <summary>
	''' Same reading loop, but the port stays open so that btnGetContacts can send its next command
	''' on the same session.
	''' </summary>
	Private Function monitorPort2() As String
		Dim messageReceived As String = ""
		Try
			While m_CommPort.Read(1) <> -1
				messageReceived = messageReceived & Chr(m_CommPort.InputStream(0))
			End While
		Catch e As Exception
		End Try
		Return messageReceived
	End Function
	''' <summary>
	''' Keeps one session open on the port. It shows the model, remembers the current phonebook
	''' storage, reads the ME storage and then the SM storage in batches of ten entries, restores
	''' the original storage and closes the port.
	''' </summary>
	Private Sub btnGetContacts(ByVal m_ModemPort As Integer)
		Dim myCommand, memoryText, memoryContact As String
		Dim memorySize As String

		Dim i, location As Integer
		Dim memorySizeNo As Double
		Dim result2 As String
		Dim name, phoneNumber, myText As String

		Dim memoryBankCommands(4) As String


		m_CommPort.Open(m_ModemPort, 9600, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
		Thread.Sleep(200)
		Application.DoEvents()
		myCommand = "AT+GMM"
		result2 = getMsgFromCom2(myCommand, m_ModemPort)
		result2 = getlocation(result2, vbCrLf, vbCrLf & "OK")
		Label4.Text = Label4.Text & vbCrLf & result2
		Thread.Sleep(1000)
		Application.DoEvents()


		myCommand = "AT+CPBS?"
		result2 = getMsgFromCom2(myCommand, m_ModemPort)
		Thread.Sleep(1000)
		' Takes the storage name between +CPBS: " and the next ", and strips leftover spaces,
		' quotes and colons, so the name can be restored at the end.
		memoryText = getlocation(result2, "+CPBS: """, """,")
		memoryText = memoryText.Replace(" ", "")
		memoryText = memoryText.Replace("""", "")
		memoryText = memoryText.Replace(":", "")

		Label4.Text = Label4.Text & vbCrLf & "Memory:     0% "
		memoryBankCommands(1) = "AT+CPBS=""ME"""
		memoryBankCommands(2) = "AT+CPBS=""SM"""
		Dim memoryBank As Integer
		For memoryBank = 1 To 2
			Dim i2 As Integer
			' Each storage is worth 50% of the progress label. The text is cut at "Memory:" and
			' rebuilt so that only the percentage changes.
			i2 = InStr(Label4.Text, "Memory:", CompareMethod.Text)
			Label4.Text = Mid(Label4.Text, 1, i2 - 1)

			Label4.Text = Label4.Text & "Memory:     " & Math.Round((memoryBank - 1) / 2 * 100).ToString & "%"
			Thread.Sleep(200)
			Application.DoEvents()
			myCommand = memoryBankCommands(memoryBank)
			Thread.Sleep(2000)
			Application.DoEvents()
			result2 = getMsgFromCom2(myCommand, m_ModemPort)

			Thread.Sleep(2000)
			Application.DoEvents()
			myCommand = "AT+CPBS?"
			result2 = getMsgFromCom2(myCommand, m_ModemPort)
			memorySize = 0
			Thread.Sleep(2000)
			Application.DoEvents()

			' Takes the total from a reply shaped like +CPBS: "SM",12,250. Removing text up to the
			' first ", and then up to the next comma leaves "250", and the split keeps only that
			' line.
			i2 = InStr(result2, """,", CompareMethod.Text)
			result2 = result2.Remove(0, i2 + 1)
			i2 = InStr(result2, ",", CompareMethod.Text)
			result2 = result2.Remove(0, i2).Split(vbCrLf.ToCharArray)(0)
			memorySize = result2
			' memorySize is a String, so the division converts it. A total of 250 gives 25 batch
			' loops plus one, and Math.Round rounds halves to even, so 245 gives 24 and 255 gives
			' 26.
			memorySizeNo = memorySize / 10
			memorySizeNo = Math.Round(memorySizeNo)

			For i = 1 To memorySizeNo + 1
				i2 = InStr(Label4.Text, "Memory:", CompareMethod.Text)
				Label4.Text = Mid(Label4.Text, 1, i2 - 1)

				' Example: in the first storage, with i = 13 and 26 loops, the label shows
				' 13/26*50 = 25%.
				Label4.Text = Label4.Text & "Memory:     " & Math.Round((memoryBank - 1) / 2 * 100 + i / (memorySizeNo + 1) * 50).ToString & "%"
				Thread.Sleep(400)
				Application.DoEvents()
				Thread.Sleep(200)
				' Requests run 1 to 10, 11 to 20 and so on, and a batch past the total is capped
				' at the total as its upper bound.
				If i * 10 <= memorySize Then
					myCommand = "AT+CPBR =" & (i - 1) * 10 + 1 & "," & (i * 10)
				Else
					myCommand = "AT+CPBR =" & (i - 1) * 10 + 1 & "," & memorySize
				End If
				result2 = getMsgFromCom2(myCommand, m_ModemPort)
				Thread.Sleep(500)
				Application.DoEvents()
				' Each getlocation call cuts result2 at its end marker, so the loop walks through
				' the reply entry by entry. For +CPBR: 1,"+61412345678",145,"Ann Lee" the first
				' call gives the number, stored as 61412345678, and the second finds the next ,"
				' and gives the name up to the line break.
				Do While (InStr(result2, "CPBR: ", CompareMethod.Text) > 0)
					myText = getlocation(result2, ",""", """,")
					myText = myText.Replace("+", "")
					phoneNumber = (myText)
					name = getlocation(result2, ",""", vbCrLf)
					name = name.Replace("""", "")
					name = name.Replace(vbCrLf, "")
					name = LTrim(name)
					name = RTrim(name)
					' Entries with a blank name or a blank number are skipped.
					If Not name = "" And Not phoneNumber = "" Then
						loadContacts(name, phoneNumber)
					End If
				Loop
			Next i
		Next memoryBank
		Thread.Sleep(200)
		Application.DoEvents()

		' Removes the last four characters, which is the final "100%", so the label ends "Memory:
		' Done".
		Label4.Text = Label4.Text.Remove(Label4.Text.Length - 4, 4)
		Label4.Text = Label4.Text & "Done" & vbCrLf
		getMsgFromCom2("AT+CPBS=""" & memoryText & """", m_ModemPort)
		m_CommPort.Close()

	End Sub
	''' <summary>
	''' The name is split at its first space: "Ann Lee Smith" gives first name "Ann" and last name
	''' "Lee Smith". The row then goes through the same number, country and state steps as the other
	''' sources, without updating the progress count.
	''' </summary>
	Private Sub loadContacts(ByVal Name As String, ByVal phoneNumber As String)
		Dim isInt As Boolean
		Dim i As Integer
		Dim FirstName, LastName As String
		i = InStr(Name, " ", CompareMethod.Text)
		If i > 0 Then
			FirstName = Mid(Name, 1, i - 1)

			LastName = Name.Remove(0, i)
		Else
			FirstName = Name
			LastName = ""
		End If

		arrayContacts(0, myArraySize) = FirstName
		arrayContacts(1, myArraySize) = LastName
		arrayContacts(2, myArraySize) = ""
		arrayContacts(3, myArraySize) = phoneNumber
		formatTelephone()
		Call isInternational(isInt, arrayContacts(3, myArraySize))
		If isInt = True Then
			arrayContacts(4, myArraySize) = getCountry(arrayContacts(3, myArraySize))
		Else
			' Phone entries carry no other country information, so a number without a table prefix
			' always gets defaultCountry.
			arrayContacts(4, myArraySize) = defaultCountry
		End If

		arrayContacts(6, myArraySize) = "n"

		arrayContacts(5, myArraySize) = "outlook"
		Dim newNumber As String = arrayContacts(3, myArraySize)
		Call convertPhoneNumber(newNumber, arrayContacts(4, myArraySize), False)
		arrayContacts(7, myArraySize) = newNumber

		myArraySize = myArraySize + 1
		If myArraySize > arrayContacts.GetLength(1) - 3 Then
			ReDim Preserve arrayContacts(8, (myArraySize + 1) * 2)
		End If
	End Sub

	''' <summary>
	''' Single-command exchange: it opens the port, sends, waits two seconds, and monitorPort reads
	''' the reply and closes the port. If it fails it shows a message and returns Nothing.
	''' </summary>
	Private Function getMsgFromCom(ByVal comandString As String, ByVal m_ModemPort As Integer) As String
		Dim result2 As String
		Try
			m_CommPort.Open(m_ModemPort, 9600, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
			m_CommPort.Write(ASCII.GetBytes(comandString & vbCr))
			Thread.Sleep(2000)
			Application.DoEvents()
			result2 = monitorPort()
		Catch myException As System.Exception
			geezerMsgBoxSmall("An error has occurred reading COM." & vbCrLf & myException.Message())
			m_CommPort.Close()
		End Try
		Return result2
	End Function
	''' <summary>
	''' Precondition: the port is already open. The port stays open after the call, and a failure
	''' shows a message and returns Nothing.
	''' </summary>
	Private Function getMsgFromCom2(ByVal comandString As String, ByVal m_ModemPort As Integer) As String
		Dim result2 As String
		Try
			m_CommPort.Write(ASCII.GetBytes(comandString & vbCr))
			Thread.Sleep(2000)
			Application.DoEvents()
			result2 = monitorPort2()
		Catch myException As System.Exception
			geezerMsgBoxSmall("An error has occurred reading COM." & vbCrLf & myException.Message())
		End Try
		Return result2
	End Function

	''' <summary>
	''' Overload that returns the text between the first beforeString and the first AfterString,
	''' ignoring case, then cuts receivedString up to AfterString. When AfterString is missing,
	''' every "OK" is removed, trailing space is trimmed and the end of the string is used. With
	''' "xx", CRLF, "ABC", CRLF, "OK" and the markers CRLF and CRLF+"OK", i = 3 and j = 8, and the
	''' result is Mid(s, 5, 3) = "ABC".
	''' </summary>
	Private Function getlocation(ByRef receivedString As String, ByVal beforeString As String, ByVal AfterString As String) As String
		Dim i As Integer
		i = InStr(receivedString, beforeString, CompareMethod.Text)
		Dim j As Integer
		j = InStr(receivedString, AfterString, CompareMethod.Text)
		If j = 0 Then
			receivedString = receivedString.Replace("OK", "")
			receivedString = RTrim(receivedString)
			j = receivedString.Length
		End If
		Dim k As String
		k = Mid$(receivedString, i + beforeString.Length, j - i - beforeString.Length)
		receivedString = receivedString.Remove(0, j)
		Return k
	End Function

#End Region

#Region "Array Initialisation"

	''' <summary>
	''' Fills all 218 rows of the three columns. Row order sets the combo order and breaks ties
	''' between shared codes. Resizing the table also means changing arrayCountrySize, the loop
	''' bound in initialise_Country_Array and the declared bounds of arrayCountry.
	''' </summary>
	Public Sub ManualarrayCountrys()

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

		' Several rows share a value, such as "7", "809" and "33". odbc_GetDisplayNumber takes the
		' last matching row, and getCountry takes the highest-index matching row unless the
		' default country is among them. A one-digit code such as "1" or "7" matches every number
		' that begins with that digit.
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

		' Holds "0" in every row except 32, 127 and 205, which hold "1". convertPhoneNumber swaps
		' this leading text with column 1, so where both are "1" a number passes through
		' unchanged.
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
#End Region

End Class
