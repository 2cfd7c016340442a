Option Strict On
Option Explicit On 

''' <summary>
''' Form settings live under HKEY_CURRENT_USER at Software\&lt;company&gt;\&lt;product&gt;\&lt;form
''' name&gt;. Each form key holds the values State, Location, FillDesktop, and Screen Width and
''' Screen Height.
''' </summary>
Module modLocationLocationLocation
    Private Const mcsCompany As String = "The Bridge"
    Private Const mcsProductName As String = "Location Location Location Demo VB.Net"
    'Modify these so all can use the global option for "merged" apps
    ' These strings control where the values are saved in the registry.
    Public gsCompany As String
    ''' <summary>
    ''' While gsCompany or gsProductName is empty, the key functions fall back to the private
    ''' default constants above.
    ''' </summary>
    Public gsProductName As String
    Private Const mcsComma As String = ","
    'Key Names
    Private Const mcsState As String = "State"
    Private Const mcsLocation As String = "Location"
    Private Const mcsScreenWidth As String = "Screen Width"
    Private Const mcsScreenHeight As String = "Screen Height"
    ' FudgeScreen is used because MDI Windows are larger than the ClientRect if some
    ' .DockStyle apply to controls on the window.
    Private Const mciFudge As Integer = 4  ' amount to fudge for whitespace around MDI Child windows

    ' vbaArrangeStyle enum values
    Public Const gciWinCenter As Integer = 1 ' Not part of vba's enum (just a placeholder)
    Public Const gciWinTileHorizontal As Integer = 2  ' = vbaTileHorizontal
    Public Const gciWinTileVertical As Integer = 3 ' = vbaTileVertical
    Public Const gciWinCascade As Integer = 4  ' = vbaCascade
    Public Const gciWinArrangeIcons As Integer = 5 ' = vbaArrangeIcons
    'Globals for access to rect of zone to place Web Browsers
    Public TB_ZoneLeft As Integer
    ''' <summary>
    ''' All four are set together by TB_Zone. TB_CenterForm treats the zone as active whenever width
    ''' plus height is positive.
    ''' </summary>
    Public TB_ZoneTop As Integer
    Public TB_ZoneWidth As Integer
    Public TB_ZoneHeight As Integer

    ''' <summary>
    ''' TB_Dock maps each value to a label string. Any other value docks nothing.
    ''' </summary>
    Enum eDock  ' "Enum" is the term in VB that's equivalent to "List of values"
        eLeft = 1
        eRight = 2
        eTop = 3
        eBottom = 4
        eFullScreen = 5
    End Enum

    'Common resolutions of monitors
    Private mlVGAWidth As Integer = 640
    Private mlVGAHeight As Integer = 480
    ''' <summary>
    ''' Module fields are initialised in declaration order, so mlVGAWidth and mlVGAHeight must stay
    ''' above these lines for the globals to receive 640 and 480.
    ''' </summary>
    Public glVGAWidth As Integer = mlVGAWidth
    Public glVGAHeight As Integer = mlVGAHeight

    Public ml800x600Width As Integer = 800
    Public ml800x600Height As Integer = 600
    Public ml1024x768Width As Integer = 1024
    Public ml1024x768Height As Integer = 768
    Public gl1280x768Width As Integer = 1280
    Public gl1280x768Height As Integer = 768
    Public ml1152x864Width As Integer = 1152
    Public ml1152x864Height As Integer = 864
    Public ml1280x1024Width As Integer = 1280
    Public ml1280x1024Height As Integer = 1024
    Public ml1400x1050Width As Integer = 1400
    Public ml1400x1050Height As Integer = 1050
    Public ml1600x1200Width As Integer = 1600
    Public ml1600x1200Height As Integer = 1200

    '==================================================================
    ' Registry Wrapper
    '  These functions compute the registry keys used to keep persistent
    '  information.  They concentrate the hardcoded strings at the top of this module.
    ' SetKeyForm() computes the registry key for a particular form and SetKeyProduct() for a product
    '==================================================================

    '------------------------------------------------------------------
    ' Sets the registry key to the Company if supplied.  Otherwise the global gsCompany
    '   is used if set, else the default company name.
    '------------------------------------------------------------------

    Public Function SetKeyCompany(Optional ByVal vntCompany As Object = Nothing) As String

        Dim sCompany As String

        ' Any non-Nothing object is turned into text with CStr, so an explicit empty string yields
        ' "Software\" with no company.
        If Not IsNothing(vntCompany) Then
            sCompany = CStr(vntCompany)
        Else
            If (gsCompany <> "") Then
                sCompany = gsCompany
            Else
                sCompany = mcsCompany
            End If
        End If

        SetKeyCompany = "Software\" & sCompany

    End Function
    '------------------------------------------------------------------
    ' Sets the registry key to the Product if supplied.  Otherwise the global gsProductName
    '   is used if set, else the default product name.
    '------------------------------------------------------------------
    Public Function SetKeyProduct(Optional ByVal vntProductName As Object = Nothing) As String

        Dim sKey As String

        ' The company part always comes from gsCompany or the default, because no company argument
        ' is passed on.
        sKey = SetKeyCompany()
        If IsNothing(vntProductName) Then
            If (gsProductName <> "") Then
                sKey = sKey + "\" + gsProductName
            Else
                sKey = sKey + "\" + mcsProductName
            End If
        Else
            If Not IsNothing(vntProductName) Then
                sKey = sKey + "\" + CStr(vntProductName)
            End If
        End If

        ' For example, with both globals empty the result is "Software\" & mcsCompany & "\" &
        ' mcsProductName.
        SetKeyProduct = sKey

    End Function

    ''' <summary>
    ''' Builds the product key plus the form's Name. Two open forms with the same Name share one key
    ''' unless vntFormName tells them apart. Trim applies only to a supplied name.
    ''' </summary>
    Public Function SetKeyForm(ByVal frm As Form, Optional ByVal vntFormName As Object = Nothing) As String

        Dim sKey As String

        sKey = SetKeyProduct()
        If IsNothing(vntFormName) Then
            sKey = sKey + "\" + frm.Name
        Else
            If Not IsNothing(vntFormName) Then
                sKey = sKey + "\" + Trim(CStr(vntFormName))
            End If
        End If

        SetKeyForm = sKey

    End Function

    '==================================================================
    ' TB_CenterForm
    '  Move the top level form so it is centered on the screen.  Sometimes this cannot be
    '  done until after the form is loaded (from Form_Load()).
    '  Inputs: frm - Form to be centered
    ' 
    '==================================================================
    Public Sub TB_CenterForm(ByVal frm As Form, Optional ByVal lOffsetLeftPixels As Integer = 0, Optional ByVal lOffsetTopPixels As Integer = 0, Optional ByVal bConsiderTaskbar As Boolean = False, Optional ByRef bAlreadyCentered As Object = Nothing)

        ' Does nothing unless the form is in the Normal state. The offsets are added after
        ' centring and before the clamps, so they cannot push the form off the primary screen.
        Dim iLeft As Integer
        Dim iTop As Integer
        Dim iScreenWidth As Integer
        Dim iScreenHeight As Integer

        'Get the screen dimensions.
        iScreenWidth = Screen.PrimaryScreen.Bounds.Width
        iScreenHeight = Screen.PrimaryScreen.Bounds.Height

        With frm
            If .WindowState = FormWindowState.Normal Then
                If bConsiderTaskbar Then
                    ' bAlreadyCentered is not passed on here. The form is moved whenever it is off
                    ' centre, and the caller's flag is left as it was.
                    TB_CenterForm32(frm, lOffsetLeftPixels, lOffsetTopPixels)
                    Exit Sub
                End If

                ' Center.
                If TB_ZoneWidth + TB_ZoneHeight > 0 Then
                    ' Example: zone left 100 and width 800 with a 400 wide form gives 100 + 400 -
                    ' 200 = 300.
                    iLeft = (TB_ZoneLeft + (TB_ZoneWidth \ 2) - (.Width \ 2)) + lOffsetLeftPixels
                    iTop = (TB_ZoneTop + (TB_ZoneHeight \ 2) - (.Height \ 2)) + lOffsetTopPixels
                    ' The clamp is against the full primary screen, not the zone. The right edge
                    ' is tested first, so only one of the two horizontal clamps applies.
                    If (iLeft + .Width) > iScreenWidth Then
                        iLeft = iScreenWidth - .Width
                    Else
                        If iLeft < 0 Then
                            iLeft = 0
                        End If
                    End If
                    If (iTop + .Height) > iScreenHeight Then
                        iTop = iScreenHeight - .Height
                    Else
                        If iTop < 0 Then
                            iTop = 0
                        End If
                    End If
                Else
                    ' Uses the full screen bounds, taskbar included. Example: a 400x300 form on a
                    ' 1024x768 screen gets left (1024-400)\2 = 312 and top (768-300)\2 = 234.
                    iLeft = ((iScreenWidth - .Width) \ 2) + lOffsetLeftPixels
                    iTop = ((iScreenHeight - .Height) \ 2) + lOffsetTopPixels
                End If
                ' Positioning form each time may result in form moving very slightly each time
                If .Left = iLeft And .Top = iTop Then
                    ' The flag is only written when the caller passed a non-Nothing holder, such
                    ' as False.
                    If Not IsNothing(bAlreadyCentered) Then
                        bAlreadyCentered = True
                    End If
                Else
                    .SetBounds(iLeft, iTop, .Width, .Height)
                End If
            End If
        End With

    End Sub


    '==================================================================
    ' TB_CenterForm32
    '  Move the top level form so it is centered on the screen.  This version
    '  accounts for the taskbar by using the desktop's working area.
    '  Inputs: frm - Form to be centered
    ' 
    '==================================================================
    Public Function TB_CenterForm32(ByVal frm As Form, Optional ByVal lOffsetLeftPixels As Integer = 0, Optional ByVal lOffsetTopPixels As Integer = 0, Optional ByRef bAlreadyCentered As Object = Nothing) As Boolean

        ' Returns True only when the form was actually moved. A form that is not in the Normal
        ' state is never touched.
        Dim iLeft As Integer
        Dim iTop As Integer
        Dim lWorkingAreaHeight As Integer
        Dim lWorkingAreaLeft As Integer
        Dim lWorkingAreaTop As Integer
        Dim lWorkingAreaWidth As Integer

        Call TB_GetDesktopWorkArea(lWorkingAreaLeft, lWorkingAreaTop, lWorkingAreaWidth, lWorkingAreaHeight)

        ' Center.
        iLeft = ((lWorkingAreaWidth - frm.Width) \ 2) + lWorkingAreaLeft + lOffsetLeftPixels
        ' The working-area origin is added because a taskbar on the left or top moves it away from
        ' zero. Example: work area left 40 and width 984 with a 400 wide form gives (984-400)\2 +
        ' 40 = 332.
        iTop = ((lWorkingAreaHeight - frm.Height) \ 2) + lWorkingAreaTop + lOffsetTopPixels

        With frm
            If .WindowState = FormWindowState.Normal Then
                If frm.Left <> iLeft Or frm.Top <> iTop Then
                    ' Positioning form each time may result in form moving very slightly each time
                    If IsNothing(bAlreadyCentered) Then
                        .SetBounds(iLeft, iTop, .Width, .Height)
                        TB_CenterForm32 = True
                    End If
                Else
                    If Not IsNothing(bAlreadyCentered) Then
                        bAlreadyCentered = True
                    End If
                End If
            End If
        End With

    End Function

    '==================================================================
    ' TB_GetDesktopWorkArea
    '  Returns the Desktop's working rectangle (won't include the taskbar).
    '==================================================================
    Public Function TB_GetDesktopWorkArea(ByRef lScreenLeft As Integer, _
                                          ByRef lScreenTop As Integer, _
                                          ByRef lScreenWidth As Integer, _
                                          ByRef lScreenHeight As Integer) As Boolean

        ' actualRect is still the default empty rectangle at 0,0, so this returns the working area
        ' of the display containing that point.
        Dim actualRect As System.Drawing.Rectangle
        actualRect = Screen.GetWorkingArea(actualRect)

        lScreenLeft = actualRect.Left
        lScreenTop = actualRect.Top
        lScreenWidth = actualRect.Width
        lScreenHeight = actualRect.Height

        ' Always returns True. Callers rely only on the ByRef outputs.
        TB_GetDesktopWorkArea = True

    End Function


    '==================================================================
    '   TB_ZoneFullScreen
    '  Turns off TB_Zone feature.
    '==================================================================
    Public Sub TB_ZoneFullScreen()

        ' Left and top are kept. Zeroing width and height is enough, because TB_CenterForm tests
        ' only their sum.
        TB_ZoneWidth = 0
        TB_ZoneHeight = 0

    End Sub

    '==================================================================
    '   TB_Zone
    '  Pass a form object to center the webbrowsers inside when they are launched.
    '==================================================================
    Public Sub TB_Zone(ByVal frm As Form, Optional ByVal bUseClientArea As Boolean = False)

        ' The zone is a snapshot in screen coordinates. Moving or resizing frm later does not
        ' update it.
        With frm
            If bUseClientArea Then
                ' ClientRectangle always starts at 0,0, so in both branches the zone origin is the
                ' window's outer corner. Only the width and height differ.
                TB_ZoneLeft = frm.ClientRectangle.Left + frm.Left
                TB_ZoneTop = frm.ClientRectangle.Top + frm.Top
                TB_ZoneWidth = frm.ClientRectangle.Width
                TB_ZoneHeight = frm.ClientRectangle.Height
            Else
                TB_ZoneLeft = frm.Left
                TB_ZoneTop = frm.Top
                TB_ZoneWidth = frm.Width
                TB_ZoneHeight = frm.Height
            End If
        End With

    End Sub
    '==================================================================
    ' TB_FillFormInMDI
    '  Move the MDI Child form to the upper left corner and allow it to
    '  fill the interior of its client area.
    '==================================================================
    Public Sub TB_FillFormInMDI(ByVal mdi As Form, ByVal frm As Form)

        ' Coordinates are relative to the MDI client area. Example: an 800 wide client with a 150
        ' wide left-docked panel gives a width of 800 - 150 - 4 = 646.
        frm.SetBounds(0, 0, GetMDIScaleWidth(mdi), GetMDIScaleHeight(mdi))

    End Sub
    '==================================================================
    ' TB_CenterFormInMDI
    '  Center the MDI Child form inside the MDI Form.
    '
    '  Inputs: mdi - The MDI Form
    '          frm - The MDI Child form to be centered
    '  Returns: Nothing (sub)
    '==================================================================
    Public Sub TB_CenterFormInMDI(ByVal mdi As Form, ByVal frm As Form)

        Dim iLeft As Integer
        Dim iTop As Integer
        Dim FrmubWidth As Integer
        Dim FrmubHeight As Integer

        With frm
            ' Only a Normal child is placed, so minimised and maximised children keep their state.
            If .WindowState = FormWindowState.Normal Then
                '
                'Retrieve the current dimensions (screen pixels) of the MDI's scale zone
                FrmubWidth = GetMDIScaleWidth(mdi)
                FrmubHeight = GetMDIScaleHeight(mdi)

                'Center horizontally
                'Center vertically
                If (FrmubWidth > 0) And (FrmubHeight > 0) Then
                    iLeft = (FrmubWidth - .Width) \ 2
                    iTop = (FrmubHeight - .Height) \ 2

                    ' A child larger than the area is pinned to the top or left edge instead of
                    ' getting a negative position.
                    If iLeft < 0 Then iLeft = 0
                    If iTop < 0 Then iTop = 0

                    ' Setting Width here resizes immediately. SetBounds below then applies the
                    ' capped size together with the position. Example: a 646x500 area and a
                    ' 400x300 form give left 123 and top 100.
                    If .Width > FrmubWidth Then
                        .Width = FrmubWidth
                        iLeft = 0
                    End If
                    If .Height > FrmubHeight Then
                        .Height = FrmubHeight
                        iTop = 0
                    End If
                    .SetBounds(iLeft, iTop, .Width, .Height)
                End If
            End If
        End With

    End Sub

    '==================================================================
    ' TB_FillDesktop32
    '  Resize the form to fill the Desktop's working area.
    '==================================================================
    Public Function TB_FillDesktop32(ByVal frm As Form, Optional ByRef bAlreadyFull As Object = Nothing) As Boolean

        Dim lHeight As Integer
        Dim lLeft As Integer
        Dim lTop As Integer
        Dim lWidth As Integer

        ' Returns True only when it resized the form. Passing a bAlreadyFull holder makes this a
        ' test that never changes the form.
        Call TB_GetDesktopWorkArea(lLeft, lTop, lWidth, lHeight)

        With frm
            ' Position and size must both match the working area for the form to count as already
            ' full.
            If lLeft <> .Left Or lTop <> .Top _
              Or lWidth <> .Width Or lHeight <> .Height Then
                If IsNothing(bAlreadyFull) Then
                    ' Leaving the maximised or minimised state first makes the form end up as a
                    ' normal window covering the working area.
                    If .WindowState <> FormWindowState.Normal Then
                        .WindowState = FormWindowState.Normal
                    End If
                    .SetBounds(lLeft, lTop, lWidth, lHeight)
                    TB_FillDesktop32 = True
                End If
            Else
                If Not IsNothing(bAlreadyFull) Then
                    bAlreadyFull = True
                End If
            End If
        End With

    End Function

    '==================================================================
    ' TB_GetFormInformation
    '  Get the location (left, top, width, height) and the window state of a form.
    '  TB_SaveFormInformation() is the complementary procedure that saves this info in the registry.
    '
    '  Inputs: frm - Form
    '          vntFormName - Optional name used instead of the form's name for the registry key.
    '  Outputs: lLeft, lTop, lWidth, lHeight - Location and Size of the form's window
    '           iState - Form's window state.
    '  Returns: True if valid info was retrieved.
    '           False if no valid location information was retrieved.
    '==================================================================
    Public Function TB_GetFormInformation(ByVal frm As Form, ByRef iState As Integer, ByRef lLeft As Integer, ByRef lTop As Integer, _
                                          ByRef lWidth As Integer, ByRef lHeight As Integer, _
                                          Optional ByVal vntFormName As Object = Nothing, _
                                          Optional ByRef bFullScreen As Object = Nothing) As Boolean

        ' The location outputs are left unchanged unless a valid Location value is found. iState
        ' is always set.
        Dim bHaveLoc As Boolean
        Dim sKey As String
        Dim sTheString As String
        Dim lWorkingAreaHeight As Integer
        Dim lWorkingAreaLeft As Integer
        Dim lWorkingAreaTop As Integer
        Dim lWorkingAreaWidth As Integer

        'Classic handling of Optional argument
        If IsNothing(vntFormName) Then
            sKey = SetKeyForm(frm)
        Else
            sKey = SetKeyForm(frm, vntFormName)
        End If

        ' Location
        sTheString = RegRead(sKey, mcsLocation, modRegRead.HKEYS.HKEY_CURRENT_USER)
        If sTheString <> "" Then
            ' Stored bounds are clamped onto the current working area before they are handed back.
            ' This keeps a position saved on a larger or different display in view. The clamp's
            ' return value is ignored.
            If ConvertLocationToIntegers(sTheString, lWorkingAreaLeft, lWorkingAreaTop, lWorkingAreaWidth, lWorkingAreaHeight) Then
                TB_MakeSureOnScreen(lWorkingAreaLeft, lWorkingAreaTop, lWorkingAreaWidth, lWorkingAreaHeight)
                lLeft = lWorkingAreaLeft
                lTop = lWorkingAreaTop
                lWidth = lWorkingAreaWidth
                lHeight = lWorkingAreaHeight
                bHaveLoc = True
            End If
        End If

        ' State
        sTheString = RegRead(sKey, mcsState, modRegRead.HKEYS.HKEY_CURRENT_USER)
        ' A missing State value means Normal.
        If sTheString = "" Then
            iState = FormWindowState.Normal
        Else
            ' An unrecognised string gives 0 from ConvertStateToInteger, which is
            ' FormWindowState.Normal.
            iState = ConvertStateToInteger(sTheString)
            'We never want to go into Minimized state
            If iState = FormWindowState.Minimized Then
                ' If the app was closed while minimized, we will
                ' open in normal state position.
                iState = FormWindowState.Normal
            End If
        End If

        ' The FillDesktop flag is read only when the caller supplies a holder. The holder's
        ' contents are replaced with a Boolean.
        If Not IsNothing(bFullScreen) Then
            bFullScreen = TB_SaveGetFullScreen(frm, sKey, False)
        End If

        ' The result reflects only the location, not the state or the full-screen flag.
        TB_GetFormInformation = bHaveLoc

    End Function

    '==================================================================
    ' TB_SaveFormInformation
    '  Save the location (left, top, width, height) and the window state of a form.
    '  TB_GetFormInformation() is the complementary procedure that retrieves this info from the registry.
    '
    '  Inputs: frm - Form
    '          vntFormName - Optional name used instead of the form's name for the registry key.
    '  Outputs: None
    '  Returns: True
    '==================================================================
    Public Function TB_SaveFormInformation(ByVal frm As Form, Optional ByVal vntFormName As Object = Nothing) As Boolean

        Dim sName As String
        Dim iState As Integer
        Dim sKey As String
        'Save State
        With frm
            ' The Get and Save calls must pass the same vntFormName, or they read and write
            ' different keys.
            sName = .Name
            iState = CType(.WindowState, Integer)
        End With

        'Classic handling of Optional argument
        If IsNothing(vntFormName) Then
            sKey = SetKeyForm(frm)
        Else
            sKey = SetKeyForm(frm, vntFormName)
        End If

        'State
        RegWrite(sKey, mcsState, ConvertStateToString(iState), modRegRead.HKEYS.HKEY_CURRENT_USER)

        'Location
        If iState = FormWindowState.Normal Then
            ' Bounds are stored only in the Normal state. A form closed maximised or minimised
            ' keeps the bounds from its last Normal save.
            RegWrite(sKey, mcsLocation, ConvertLocationToString(frm), modRegRead.HKEYS.HKEY_CURRENT_USER)
        End If

        ' The FillDesktop flag is rewritten on every save, even when the location is not.
        Call TB_SaveGetFullScreen(frm, sKey, True)

        TB_SaveFormInformation = True

    End Function

    '==================================================================
    ' TB_SaveGetFullScreen
    '  Save or retrieve the flag that informs the forms handler that the form should
    '  be positioned as FillDesktop.
    '==================================================================
    Public Function TB_SaveGetFullScreen(ByVal frm As Form, ByVal sKey As String, ByVal bSave As Boolean) As Boolean

        ' On save, only width and height are compared with the working area, so position does not
        ' affect the flag. On read, the result is False unless a non-empty value is stored.
        Dim lWorkingAreaHeight As Integer
        Dim lWorkingAreaLeft As Integer
        Dim lWorkingAreaTop As Integer
        Dim lWorkingAreaWidth As Integer
        Dim sTheString As String

        'Get the screen dimensions (not including the taskbar)
        Call TB_GetDesktopWorkArea(lWorkingAreaLeft, lWorkingAreaTop, lWorkingAreaWidth, lWorkingAreaHeight)

        If bSave Then
            With frm
                If .Width = lWorkingAreaWidth And .Height = lWorkingAreaHeight Then
                    ' CStr(True) stores the text "True". An empty string clears the flag.
                    RegWrite(sKey, "FillDesktop", CStr(True), modRegRead.HKEYS.HKEY_CURRENT_USER)
                Else
                    RegWrite(sKey, "FillDesktop", "", modRegRead.HKEYS.HKEY_CURRENT_USER)
                End If
            End With
        Else
            sTheString = RegRead(sKey, "FillDesktop", modRegRead.HKEYS.HKEY_CURRENT_USER)
            If sTheString <> "" Then
                ' A stored value that CBool cannot parse raises an exception to the caller.
                TB_SaveGetFullScreen = CBool(sTheString)
            End If
        End If

    End Function
    '==================================================================
    ' TB_SaveScreenSize
    '  Save the current desktop screen resolution.
    '  TB_GetScreenSize() is the complementary procedure that retrieves this info from the registry.
    '
    '  Inputs: frm - The form which the user is currently working in.
    '  Outputs: None
    '==================================================================
    Public Sub TB_SaveScreenSize(ByVal frm As Form)

        Dim sKey As String
        Dim lScreenWidth As Integer
        Dim lScreenHeight As Integer

        'Get the screen dimensions.
        lScreenWidth = Screen.PrimaryScreen.Bounds.Width
        lScreenHeight = Screen.PrimaryScreen.Bounds.Height
        sKey = SetKeyForm(frm)
        RegWrite(sKey, mcsScreenWidth, CStr(lScreenWidth), modRegRead.HKEYS.HKEY_CURRENT_USER)
        RegWrite(sKey, mcsScreenHeight, CStr(lScreenHeight), modRegRead.HKEYS.HKEY_CURRENT_USER)

    End Sub
    '==================================================================
    ' TB_GetScreenSize
    '  Retrieve the saved desktop screen resolution.
    '  TB_SaveScreenSize() is the complementary procedure that saves this info in the registry.
    '
    '  Inputs: frm - The form which the user is currently working in.
    '  Outputs: lWidth, lHeight - The width and height of the desktop screen resolution.
    '  Returns: True if valid info was retrieved.
    '           False if no valid information was retrieved.
    '
    '==================================================================
    Public Function TB_GetScreenSize(ByVal frm As Form, ByRef lWidth As Integer, ByRef lHeight As Integer) As Boolean

        ' Returns True only when both values are present. A value that is present is still written
        ' to its output even if the other is missing.
        Dim bNotRead As Boolean
        Dim sKey As String
        Dim sTheString As String

        sKey = SetKeyForm(frm)

        'Screen Width
        sTheString = RegRead(sKey, mcsScreenWidth, modRegRead.HKEYS.HKEY_CURRENT_USER)
        If sTheString <> "" Then
            ' A non-numeric stored value makes CInt throw.
            lWidth = CInt(sTheString)
        Else
            bNotRead = True
        End If

        'Screen Height
        sTheString = RegRead(sKey, mcsScreenHeight, modRegRead.HKEYS.HKEY_CURRENT_USER)
        If sTheString <> "" Then
            lHeight = CInt(sTheString)
        Else
            bNotRead = True
        End If

        If Not bNotRead Then
            TB_GetScreenSize = True
        End If

    End Function

    '------------------------------------------------------------------
    ' Convert window's WindowState property to a string that can be saved in registry
    '------------------------------------------------------------------
    Public Function ConvertStateToString(ByVal iState As Integer) As String

        ' States are stored as the enum names Normal, Minimized and Maximized. Any other number
        ' returns Nothing.
        Select Case iState
            Case FormWindowState.Normal
                Return FormWindowState.Normal.ToString
            Case FormWindowState.Minimized
                Return FormWindowState.Minimized.ToString
            Case FormWindowState.Maximized
                Return FormWindowState.Maximized.ToString
        End Select

    End Function

    '------------------------------------------------------------------
    ' Convert string stored in registry  into window's WindowState property (an integer)
    '------------------------------------------------------------------
    Private Function ConvertStateToInteger(ByVal sState As String) As Integer

        ' Must accept exactly the strings that ConvertStateToString writes. An unmatched string
        ' leaves the result at 0, which is Normal.
        Select Case sState
            Case FormWindowState.Normal.ToString
                ConvertStateToInteger = FormWindowState.Normal
            Case FormWindowState.Minimized.ToString
                ConvertStateToInteger = FormWindowState.Minimized
            Case FormWindowState.Maximized.ToString
                ConvertStateToInteger = FormWindowState.Maximized
        End Select

    End Function

    '------------------------------------------------------------------
    ' Convert Left, Top, Width, Height of a form to a string to store in registry
    '------------------------------------------------------------------
    Private Function ConvertLocationToString(ByVal frm As Form) As String

        Dim sTheString As String

        'use of "With"
        With frm
            ' Format is "left,top,width,height", for example "100,50,640,480".
            ' ConvertLocationToIntegers relies on this order.
            sTheString = CStr(.Left) & mcsComma
            sTheString = sTheString & CStr(.Top) & mcsComma
            sTheString = sTheString & CStr(.Width) & mcsComma
            sTheString = sTheString & CStr(.Height)
        End With

        Return sTheString

    End Function
    '------------------------------------------------------------------
    ' Convert info read from registry and parse into Left, Top, Width, Height
    '------------------------------------------------------------------
    Private Function ConvertLocationToIntegers(ByVal sTheString As String, ByRef lLeft As Integer, ByRef lTop As Integer, _
                                  ByRef lWidth As Integer, ByRef lHeight As Integer) As Boolean

        Dim nCount As Integer
        Dim value() As String

        ' A field that CInt cannot convert jumps to the handler, which returns False. Outputs
        ' assigned before the failure keep their new values.
        On Error GoTo CVS_ErrorHandler

        value = Split(sTheString, mcsComma)
        ' UBound is the field count minus one, so a complete value gives 3.
        nCount = UBound(value)
        If nCount = 3 Then
            lLeft = CInt(value(0))
            lTop = CInt(value(1))
            lWidth = CInt(value(2))
            lHeight = CInt(value(3))
        Else
            ' Shorter values still fill the leading outputs, but the result stays False.
            If nCount = 2 Then
                lLeft = CInt(value(0))
                lTop = CInt(value(1))
                lWidth = CInt(value(2))
            Else
                If nCount = 1 Then
                    lLeft = CInt(value(0))
                    lTop = CInt(value(1))
                Else
                    If nCount = 0 Then
                        lLeft = CInt(value(0))
                    End If
                End If
            End If
        End If

        If nCount = 3 Then
            ' Exactly four fields with a positive sum count as valid. For example, "0,0,0,0" is
            ' rejected.
            If lLeft + lTop + lWidth + lHeight > 0 Then
                ConvertLocationToIntegers = True
            End If
        End If

        Exit Function

CVS_ErrorHandler:
    End Function

    '==================================================================
    '   TB_MakeSureOnScreen
    '  Used to ensure that a form won't come up totally off the screen
    '==================================================================
    Public Function TB_MakeSureOnScreen(ByRef lL As Integer, ByRef lT As Integer, _
                           ByRef lW As Integer, ByRef lH As Integer) As Boolean
        ' Returns True when no change was needed. Limits are 0 and the working area's width and
        ' height; the working area's left and top are not added.
        Dim lTaskAreaLeft As Integer
        Dim lTaskAreaTop As Integer
        Dim lTaskAreaWidth As Integer
        Dim lTaskAreaHeight As Integer

        'A "True" return indicates that the location parameters were legal as they were
        '    sent in.  "False" is returned to indicate that the parameters were changed so
        '    that they were on the primary screen.
        TB_MakeSureOnScreen = True

        'Get the working area of a single screen.
        Call TB_GetDesktopWorkArea(lTaskAreaLeft, lTaskAreaTop, _
                                   lTaskAreaWidth, lTaskAreaHeight)

        ' Make sure the form isn't too big.
        If lW > lTaskAreaWidth Then
            lW = lTaskAreaWidth
            TB_MakeSureOnScreen = False
        End If
        If lH > lTaskAreaHeight Then
            lH = lTaskAreaHeight
            TB_MakeSureOnScreen = False
        End If

        ' Check horizontal requirements.
        If lL < 0 Then
            ' A negative position, as from a display left of or above the primary one, is pulled
            ' to 0.
            lL = 0
            TB_MakeSureOnScreen = False
        Else
            If lL + lW > lTaskAreaWidth Then
                lL = lTaskAreaWidth - lW
                TB_MakeSureOnScreen = False
            End If
        End If

        ' Check vertical requirements.
        If lT < 0 Then
            lT = 0
            TB_MakeSureOnScreen = False
        Else
            If lT + lH > lTaskAreaHeight Then
                lT = lTaskAreaHeight - lH
                TB_MakeSureOnScreen = False
            End If
        End If

    End Function

    '==================================================================
    ' TB_CalcWindowSizes
    '==================================================================
    Public Sub TB_CalcWindowSizes()

    End Sub

    '==================================================================
    ' TB_WindowSizeOnWindow
    '  Version that takes bounded width and height values and compares to
    '  the screen's usable area to see if the width and height needed to
    '  be reset because the screen was smaller.
    ' Allows for the taskbar if it is present.
    '==================================================================
    Public Function TB_WindowSizeOnWindow(ByRef l As Integer, ByRef t As Integer, _
                                          ByRef w As Integer, ByRef h As Integer) As Boolean

        ' Only size triggers a change. If either dimension exceeds the working area, all four
        ' values are replaced with it and True is returned. Otherwise nothing changes and the
        ' result is False.
        Dim iHeight As Integer
        Dim iLeft As Integer
        Dim iTop As Integer
        Dim iWidth As Integer

        Call TB_GetDesktopWorkArea(iLeft, iTop, iWidth, iHeight)

        If w > iWidth Or h > iHeight Then
            l = iLeft
            t = iTop
            w = iWidth
            h = iHeight
            TB_WindowSizeOnWindow = True
        End If

    End Function
    '==================================================================
    ' TB_WindowIsItAlreadyFullScreen
    '  Since you can't tell by its state that it takes up the whole screen.
    '  Compares the form's bounds to the screen's usable area.
    ' Allows for the taskbar if it is present.
    '==================================================================
    Public Function TB_WindowIsItAlreadyFullScreen(ByVal mdifrm As Form) As Boolean

        Dim bAlreadyFull As Object

        ' The holder is set to False rather than Nothing so that TB_FillDesktop32 only tests and
        ' never resizes the form.
        bAlreadyFull = False
        TB_FillDesktop32(mdifrm, bAlreadyFull)
        TB_WindowIsItAlreadyFullScreen = CBool(bAlreadyFull)

    End Function

    Public Sub TB_Dock(ByVal frm As Form, ByVal iWhere As eDock)

        Dim windowMenu As New BGLocLocLoc
        Dim sDockText As String

        With windowMenu
            Select Case iWhere
            Case eDock.eLeft
                sDockText = BGLocLocLoc.mcsDockLeft
            Case eDock.eRight
                sDockText = BGLocLocLoc.mcsDockRight
            Case eDock.eBottom
                sDockText = BGLocLocLoc.mcsDockBottom
            Case eDock.eTop
                sDockText = BGLocLocLoc.mcsDockTop
            Case eDock.eFullScreen
                sDockText = BGLocLocLoc.mcsFullScreen
            End Select

            ' An unassigned String compares equal to "" in VB, so an unmapped eDock value skips
            ' the Dock call.
            If sDockText <> "" Then
                .Dock(frm, sDockText)
            End If

        End With

    End Sub
    '------------------------------------------------------------------
    ' Invoke a method of the Form that is the ActiveMDIChild
    ' NOTE: Not intended for common use... you should typically
    ' handle these calls as part of the native MDI structure.
    ' However, this call can be useful for special cases where
    ' a certain MDI Child may or may not be loaded (but you have a
    ' menubar that Main/MDI is stuck with).  This way you can
    ' directly control an MDI Child from Main/MDI.
    '------------------------------------------------------------------
    Public Function TB_InvokeMethodInActiveChild(ByVal mdi As Form, _
                                ByVal sMethodName As String) As Boolean

        Dim Form As System.Windows.Forms.Form
        Dim theMethod As System.Reflection.MethodInfo

        ' Only public parameterless methods can be invoked this way. If there is no active child,
        ' no method matches, the name is ambiguous, or the method itself throws, the result is
        ' False.
        Try
            Form = mdi.ActiveMdiChild
            theMethod = Form.GetType().GetMethod(sMethodName)
            theMethod.Invoke(Form, Nothing)

            TB_InvokeMethodInActiveChild = True

        Catch ex As Exception
            ' Something may have gone awry in the Method being invoked.
            ' Let's not crash our parent (Main/MDI Form) as a result.
        End Try

    End Function
    ' Need this simply because VB doesn't provide a way to directly get
    ' the true internal client area of an MDI Parent. Docked controls
    ' take space away from the client area.
    ' HEIGHT (only)
    Private Function GetMDIScaleHeight(ByVal mdi As Form) As Integer

        ' Only direct children of mdi that are docked Top or Bottom are subtracted. Example: a 600
        ' high client area with a 25 high top bar and a 22 high bottom bar gives 600 - 25 - 22 - 4
        ' = 549.
        Dim ctl As Control
        Dim T As Integer

        T = mdi.ClientSize.Height
        For Each ctl In mdi.Controls
            With ctl
                If .GetContainerControl Is mdi Then
                    If .Dock = DockStyle.Top Or .Dock = DockStyle.Bottom Then
                        T = T - .Size.Height
                    End If
                End If
            End With
        Next
        ' mciFudge leaves room for the whitespace around MDI child windows.
        GetMDIScaleHeight = T - mciFudge

    End Function

    ' WIDTH (Only)
    Private Function GetMDIScaleWidth(ByVal mdi As Form) As Integer

        ' Same rule as GetMDIScaleHeight, but for controls docked Left or Right.
        Dim ctl As Control
        Dim L As Integer

        L = mdi.ClientSize.Width
        For Each ctl In mdi.Controls
            With ctl
                If .GetContainerControl Is mdi Then
                    If .Dock = DockStyle.Left Or .Dock = DockStyle.Right Then
                        L = L - .Size.Width
                    End If
                End If
            End With
        Next
        GetMDIScaleWidth = L - mciFudge

    End Function

End Module
