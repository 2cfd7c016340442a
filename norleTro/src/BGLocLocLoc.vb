''' <summary>
''' Builds a Window menu on a form's MainMenu and carries out its commands: centering the form,
''' arranging MDI children, applying preset sizes, stretching the form along an edge of the desktop
''' work area, and moving it to a work-area corner. BuildWindowMenu must run first, because it
''' stores the form and menu in fields that every handler reads, and its optional arguments decide
''' which submenus exist. Each submenu's Select handler resets its children's Enabled state just
''' before it opens, using the form's bounds, window state, MDI children and the work area. Click
''' handlers find the chosen command only by the item's Text, matched against the caption constants.
''' </summary>
Public Class BGLocLocLoc
    ''' <summary>
    ''' The form that every handler positions, sizes or inspects; set by BuildWindowMenu, so one
    ''' instance serves one form at a time, and a later call rebinds the handlers already attached
    ''' to the new form.
    ''' </summary>
    Private mfrm As Form
    ''' <summary>
    ''' The menu bar that receives the Window item; it is only written, in BuildWindowMenu.
    ''' </summary>
    Private mmnu As MainMenu

    'Dock
    Private Enum eDock
        eLeft = 1
        eRight = 2
        eTop = 3
        eBottom = 4
    End Enum

    'Corner
    Private Enum eCorner
        eUpperLeft = 1
        eUpperRight = 2
        eBottomLeft = 3
        eBottomRight = 4
    End Enum

    ''' <summary>
    ''' These captions are also the command keys: the Select and Click handlers compare an item's
    ''' Text against them. Editing one string changes both the visible label and which branch runs,
    ''' and two items in the same submenu must never share a caption.
    ''' </summary>
    Private Const mcsWinWindow As String = "&Window"
    Private Const mcsWinCenter As String = "&Center"
    Private Const mcsWinOnScreen As String = "On &Screen"
    Private Const mcsWinInDesktop As String = "In &Desktop"
    Private Const mcsWinArrange As String = "&Arrange"
    Private Const mcsWinTileHorizontal As String = "Tile &Horizontally"
    Private Const mcsWinTileVertical As String = "Tile &Vertically"
    Private Const mcsWinCascade As String = "&Cascade"
    Private Const mcsWinArrangeIcons As String = "Arrange &Icons"
    ''' <summary>
    ''' Caption of the edge submenu that the Dock handlers serve; ProcessMenuItem and
    ''' WindowMenuItem_Select recognise that submenu by this text.
    ''' </summary>
    Private Const mcsDock As String = "&Fill"
    ''' <summary>
    ''' The edge and full-screen captions are Public so outside code can pass them to Dock, which
    ''' matches its sText argument against them.
    ''' </summary>
    Public Const mcsDockLeft As String = "&Left"
    Public Const mcsDockRight As String = "&Right"
    Public Const mcsDockTop As String = "&Top"
    Public Const mcsDockBottom As String = "&Bottom"
    Private Const mcsCorner As String = "&Corner"
    Private Const mcsCornerTopLeft As String = "Top &Left"
    Private Const mcsCornerTopRight As String = "Top &Right"
    Private Const mcsCornerBottomLeft As String = "&Bottom Left"
    Private Const mcsCornerBottomRight As String = "Botto&m Right"
    Private Const mcsSize As String = "&Size"
    ''' <summary>
    ''' Each size caption pairs with a width/height pair in SizeSupportedOnUsersScreen,
    ''' SetWindowSizeMenu and WindowItemSize; a new preset needs an entry in all three places.
    ''' </summary>
    Private Const mcs640x480 As String = "&640x480 [VGA]"
    Private Const mcs800x600 As String = "&800x600 [SVGA]"
    Private Const mcs1024x768 As String = "1&024x768 [XVGA]"
    Private Const mcs1280x768 As String = "1280x768 [&Wide]"
    Private Const mcs1152x864 As String = "1&152x864"
    Private Const mcs1280x1024 As String = "1&280x1024"
    Private Const mcs1400x1050 As String = "1&400x1050"
    Private Const mcs1600x1200 As String = "1&600x1200"
    ''' <summary>
    ''' Shared by the Size and Fill submenus; both of their Click handlers and both of their refresh
    ''' routines handle it.
    ''' </summary>
    Public Const mcsFullScreen As String = "&Full Screen"

    ''' <summary>
    ''' Pass the named members rather than numbers or Booleans: Build is 0 in eWinBuildSize and
    ''' eWinBuildArrange but -1 in eWinBuildDock and eWinBuildCorner, and BuildWindowMenu compares
    ''' each argument only against its own enum's Build.
    ''' </summary>
    Public Enum eWinBuildSize
        Build = 0
        NoBuild = -1
    End Enum
    Public Enum eWinBuildDock
        Build = -1
        NoBuild = 0
    End Enum

    Public Enum eWinBuildCorner
        Build = -1
        NoBuild = 0
    End Enum

    Public Enum eWinBuildArrange
        Build = 0
        NoBuild = -1
    End Enum

    ''' <summary>
    ''' Adds a Window item to mnu and, depending on the four flags, the Arrange, Size, Fill and
    ''' Corner submenus, wiring Select handlers that refresh Enabled states and Click handlers that
    ''' act on mfrm. With every optional argument left at its default NoBuild, only Window &gt;
    ''' Center is created.
    ''' </summary>
    Public Sub BuildWindowMenu(ByVal frm As Form, _
                                ByVal mnu As MainMenu, _
                                Optional ByVal bNoBuildArrangeMenu As eWinBuildArrange = eWinBuildArrange.NoBuild, _
                                Optional ByVal bBuildDockMenu As eWinBuildDock = eWinBuildDock.NoBuild, _
                                Optional ByVal bNoBuildSizeMenu As eWinBuildSize = eWinBuildSize.NoBuild, _
                                Optional ByVal bBuildCornerMenu As eWinBuildCorner = eWinBuildCorner.NoBuild)

        Dim mit As MenuItem
        Dim mitSize As MenuItem
        Dim mitDock As MenuItem
        Dim mitCorner As MenuItem
        Dim mitArrange As MenuItem

        ' Must be stored before any handler runs; every handler reads these fields.
        mfrm = frm
        mmnu = mnu
        With mmnu
            mit = New MenuItem
            mit.Text = mcsWinWindow
            ' On an MDI parent the Window item also lists the open child forms.
            If mfrm.IsMdiContainer = True Then
                ' Make the menu an MDI window listbox.
                mit.MdiList = True
            End If
            .MenuItems.Add(mit)

            ' MenuItems(mit.Index) refers back to the item just added, since Index is its position
            ' in the parent collection; the With block makes the following submenus children of
            ' Window.
            With .MenuItems(mit.Index)

                ' Fires when the Window item is selected, before its list shows, so the Center,
                ' Fill and Corner entries get their Enabled state from the form's current
                ' position.
                AddHandler .Select, AddressOf Me.WindowMenu_Select

                ' Center is always built, whatever the flags say.
                mit = New MenuItem
                mit.Text = mcsWinCenter
                .MenuItems.Add(mit)
                AddHandler .MenuItems(mit.Index).Click, AddressOf Me.WindowMenuItem_Click

                ' Each Arrange child shares one Click handler, which maps the caption to an
                ' MdiLayout value.
                If bNoBuildArrangeMenu = eWinBuildArrange.Build Then
                    mit = New MenuItem
                    mit.Text = mcsWinArrange
                    .MenuItems.Add(mit)
                    mitArrange = .MenuItems(mit.Index)

                    ' The "Arrange Icons" menu-item will be enabled only if there is at
                    ' least one minimized MDI child form. All the other menu-items will 
                    ' be enabled only if there is at least one non-minimized MDI child form.
                    AddHandler mitArrange.Select, AddressOf Me.WindowMenuItem_Select

                    ' Define the Tile Horizontal option.
                    mit = New MenuItem
                    mit.Text = mcsWinTileHorizontal
                    mitArrange.MenuItems.Add(mit)
                    AddHandler mitArrange.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemArrange_Click

                    ' Define the Tile Vertical option.
                    mit = New MenuItem
                    mit.Text = mcsWinTileVertical
                    mitArrange.MenuItems.Add(mit)
                    AddHandler mitArrange.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemArrange_Click

                    ' Define the Cascade option.
                    mit = New MenuItem
                    mit.Text = mcsWinCascade
                    mitArrange.MenuItems.Add(mit)
                    AddHandler mitArrange.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemArrange_Click

                    ' Define the Arrange Icons option.
                    mit = New MenuItem
                    mit.Text = mcsWinArrangeIcons
                    mitArrange.MenuItems.Add(mit)
                    AddHandler mitArrange.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemArrange_Click
                End If

                ' The whole Size submenu is skipped unless the first preset fits in the work area;
                ' after that, each larger preset is added only if it fits too, so on a small
                ' screen the submenu holds only the sizes that fit plus Full Screen.
                If bNoBuildSizeMenu = eWinBuildSize.Build Then
                    If SizeSupportedOnUsersScreen( _
                        glVGAWidth, glVGAHeight) = True Then

                        mit = New MenuItem
                        mit.Text = mcsSize
                        .MenuItems.Add(mit)
                        mitSize = .MenuItems(mit.Index)

                        ' The "size" menu-item will be enabled only if there is at
                        ' least one non-minimized MDI child form.
                        AddHandler mitSize.Select, AddressOf Me.WindowMenuItem_Select

                        ' Define the 640 x 480 option.
                        mit = New MenuItem
                        mit.Text = mcs640x480
                        mitSize.MenuItems.Add(mit)
                        AddHandler mitSize.MenuItems(mit.Index).Click, _
                            AddressOf Me.WindowMenuSubItemSize_Click

                        ' Define the 800 x 600 option.
                        If SizeSupportedOnUsersScreen( _
                            ml800x600Width, ml800x600Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs800x600
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the 1024 x 768 option.
                        If SizeSupportedOnUsersScreen( _
                            ml1024x768Width, ml1024x768Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs1024x768
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the 1280 x 768 option.
                        If SizeSupportedOnUsersScreen( _
                            gl1280x768Width, gl1280x768Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs1280x768
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the 1152 x 864 option.
                        If SizeSupportedOnUsersScreen( _
                            ml1152x864Width, ml1152x864Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs1152x864
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the 1280 x 1024-option.
                        If SizeSupportedOnUsersScreen( _
                            ml1280x1024Width, ml1280x1024Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs1280x1024
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the 1400 x 1050-option.
                        If SizeSupportedOnUsersScreen( _
                            ml1400x1050Width, ml1400x1050Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs1400x1050
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the 1600 x 1200-option.
                        If SizeSupportedOnUsersScreen( _
                            ml1600x1200Width, ml1600x1200Height) = True Then
                            mit = New MenuItem
                            mit.Text = mcs1600x1200
                            mitSize.MenuItems.Add(mit)
                            AddHandler mitSize.MenuItems(mit.Index).Click, _
                                AddressOf Me.WindowMenuSubItemSize_Click
                        End If

                        ' Define the Full-Screen option.
                        mit = New MenuItem
                        mit.Text = mcsFullScreen
                        mitSize.MenuItems.Add(mit)
                        AddHandler mitSize.MenuItems(mit.Index).Click, _
                            AddressOf Me.WindowMenuSubItemSize_Click
                    End If
                End If

                ' The Fill submenu holds four edge commands and Full Screen, all routed to
                ' WindowMenuSubItemDock_Click, which forwards the caption to Dock.
                If bBuildDockMenu = eWinBuildDock.Build Then
                    mit = New MenuItem
                    mit.Text = mcsDock
                    .MenuItems.Add(mit)
                    mitDock = .MenuItems(mit.Index)

                    ' The "Dock" menu-item will be enabled only if there is at
                    ' least one non-minimized MDI child form.
                    AddHandler mitDock.Select, AddressOf Me.WindowMenuItem_Select

                    ' Define the Dock Left option.
                    mit = New MenuItem
                    mit.Text = mcsDockLeft
                    mitDock.MenuItems.Add(mit)
                    AddHandler mitDock.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemDock_Click

                    ' Define the Dock right option.
                    mit = New MenuItem
                    mit.Text = mcsDockRight
                    mitDock.MenuItems.Add(mit)
                    AddHandler mitDock.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemDock_Click

                    ' Define the Dock Top option.
                    mit = New MenuItem
                    mit.Text = mcsDockTop
                    mitDock.MenuItems.Add(mit)
                    AddHandler mitDock.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemDock_Click

                    ' Define the Dock bottom option.
                    mit = New MenuItem
                    mit.Text = mcsDockBottom
                    mitDock.MenuItems.Add(mit)
                    AddHandler mitDock.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemDock_Click

                    ' Define the Full-Screen option.
                    mit = New MenuItem
                    mit.Text = mcsFullScreen
                    mitDock.MenuItems.Add(mit)
                    AddHandler mitDock.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemDock_Click
                End If

                ' The four corner commands are routed to WindowMenuSubItemCorner_Click, which
                ' forwards the caption to Corner.
                If bBuildCornerMenu = eWinBuildCorner.Build Then
                    mit = New MenuItem
                    mit.Text = mcsCorner
                    .MenuItems.Add(mit)
                    mitCorner = .MenuItems(mit.Index)

                    ' The "Corner" menu-item will be enabled only if there is at
                    ' least one non-minimized MDI child form.
                    AddHandler mitCorner.Select, AddressOf Me.WindowMenuItem_Select

                    ' Define the Corner upperLeft option.
                    mit = New MenuItem
                    mit.Text = mcsCornerTopLeft
                    mitCorner.MenuItems.Add(mit)
                    AddHandler mitCorner.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemCorner_Click

                    ' Define the Corner upperRight option.
                    mit = New MenuItem
                    mit.Text = mcsCornerTopRight
                    mitCorner.MenuItems.Add(mit)
                    AddHandler mitCorner.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemCorner_Click

                    ' Define the Corner bottomLeft option.
                    mit = New MenuItem
                    mit.Text = mcsCornerBottomLeft
                    mitCorner.MenuItems.Add(mit)
                    AddHandler mitCorner.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemCorner_Click

                    ' Define the Corner bottomRight option.
                    mit = New MenuItem
                    mit.Text = mcsCornerBottomRight
                    mitCorner.MenuItems.Add(mit)
                    AddHandler mitCorner.MenuItems(mit.Index).Click, _
                        AddressOf Me.WindowMenuSubItemCorner_Click
                End If
            End With
        End With
    End Sub

    ''' <summary>
    ''' Select handler for the Window item. The caption check limits the work to the Window item;
    ''' each direct child then goes to ProcessMenuItem, which touches only Center, Fill and Corner
    ''' and leaves the other entries as they are.
    ''' </summary>
    Private Sub WindowMenu_Select(ByVal sender As Object, _
                                  ByVal e As EventArgs)

        Dim mitWindow As MenuItem
        Dim mit As MenuItem
        Dim sHeading As String

        mitWindow = CType(sender, MenuItem)
        sHeading = mitWindow.Text

        Select Case sHeading
            Case mcsWinWindow
                'for all menu-items that subclass the WindowMenu_Select item
                For Each mit In mitWindow.MenuItems
                    ProcessMenuItem(mit)
                Next mit
        End Select
    End Sub

    ''' <summary>
    ''' Handles the Center entry; the caption check means any other item routed here does nothing.
    ''' </summary>
    Private Sub WindowMenuItem_Click(ByVal sender As Object, _
                                     ByVal e As EventArgs)
        Dim mit As MenuItem
        Dim sHeading As String

        mit = CType(sender, MenuItem)
        With mit
            sHeading = .Text
            Select Case sHeading
                Case mcsWinCenter
                    TB_CenterForm32(mfrm, 0, 0, Nothing)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Enables Tile Horizontally, Tile Vertically and Cascade when at least one MDI child is not
    ''' minimized, and Arrange Icons when at least one is minimized. With no MDI children both flags
    ''' stay False and all four are disabled; with two children, one minimized, all four are
    ''' enabled.
    ''' </summary>
    Private Sub SetWindowArrangeMenu(ByVal m As MenuItem)
        Dim bSomeNotMinimized As Boolean
        Dim bSomeMinimized As Boolean
        Dim frm As Form
        Dim sHeading As String
        Dim mitArrange As MenuItem

        ' MdiChildren is empty when mfrm has no MDI children, so this loop may not run at all.
        For Each frm In mfrm.MdiChildren
            With frm
                If .WindowState = FormWindowState.Minimized Then
                    bSomeMinimized = True
                Else
                    bSomeNotMinimized = True
                End If
            End With
        Next

        With m
            For Each mitArrange In .MenuItems
                With mitArrange
                    sHeading = .Text
                    Select Case sHeading
                        Case mcsWinTileHorizontal, mcsWinTileVertical, _
                             mcsWinCascade

                            .Enabled = bSomeNotMinimized
                        Case mcsWinArrangeIcons
                            .Enabled = bSomeMinimized
                    End Select
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sets Enabled on one direct child of the Window item. When the form is Maximized, Center,
    ''' Fill and Corner are disabled; when it is Normal, Center is enabled unless IsCentered32
    ''' reports the form centered, and Fill and Corner unless the form already fills the desktop. A
    ''' Minimized form leaves Enabled unchanged.
    ''' </summary>
    Private Sub ProcessMenuItem(ByVal m As MenuItem)
        Dim sHeading As String
        Dim mit As MenuItem

        mit = m
        With mit
            sHeading = .Text
            Select Case sHeading
                Case mcsWinCenter
                    Select Case mfrm.WindowState
                        Case FormWindowState.Normal
                            .Enabled = Not (IsCentered32)
                        Case FormWindowState.Maximized
                            .Enabled = False
                    End Select
                ' mcsDock is the "&Fill" caption, so this branch covers the Fill and Corner
                ' submenu headers.
                Case mcsDock, mcsCorner
                    Select Case mfrm.WindowState
                        Case FormWindowState.Normal
                            .Enabled = Not (TB_WindowIsItAlreadyFullScreen(mfrm))
                        Case FormWindowState.Maximized
                            .Enabled = False
                    End Select
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Select handler shared by the Arrange, Size, Fill and Corner headers. Only items that have
    ''' children are refreshed, and the caption picks the routine that resets those children's
    ''' Enabled state before the submenu opens.
    ''' </summary>
    Private Sub WindowMenuItem_Select(ByVal sender As Object, _
                                      ByVal e As EventArgs)

        Dim sHeading As String
        Dim mit As MenuItem

        mit = CType(sender, MenuItem)

        With mit
            If .IsParent = True Then
                sHeading = .Text
                Select Case sHeading
                    Case mcsWinArrange
                        SetWindowArrangeMenu(CType(sender, MenuItem))

                    Case mcsSize
                        SetWindowSizeMenu(CType(sender, MenuItem))

                    Case mcsDock
                        SetWindowDockMenu(CType(sender, MenuItem))

                    Case mcsCorner
                        SetWindowCornerMenu(CType(sender, MenuItem))

                End Select
            End If
        End With
    End Sub


    ''' <summary>
    ''' Disables each corner command whose target the form already occupies, so that only moves that
    ''' change the position stay enabled. Example: work area at 0,0 measuring 1920 by 1040 and an
    ''' 800 by 600 form at Left 1120, Top 0: the top-right target is 0 + 1920 - 800 = 1120, so Top
    ''' Right is disabled and the other three stay enabled.
    ''' </summary>
    Private Sub SetWindowCornerMenu(ByVal m As MenuItem)
        Dim iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceHeight, iWorkSpaceWidth As Integer

        ' The variables are passed in left, top, width, height order; the checks below read them
        ' as the work area's origin and size.
        Call TB_GetDesktopWorkArea(iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceWidth, iWorkSpaceHeight)

        With m
            Dim bSomeNotMinimized As Boolean
            Dim sHeading As String
            Dim mitCorner As MenuItem
            For Each mitCorner In .MenuItems
                With mitCorner
                    ' bSomeNotMinimized is reset to True for each item, so an item is enabled
                    ' unless its own case below clears the flag.
                    bSomeNotMinimized = True
                    sHeading = .Text
                    Select Case sHeading
                        Case mcsCornerTopLeft
                            With mfrm
                                If .Left = iWorkSpaceLeft And .Top = iWorkSpaceTop Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        ' The right-hand target is the work area's right edge minus the form's
                        ' width, the same value Corner computes for this command.
                        Case mcsCornerTopRight
                            With mfrm
                                If .Left = iWorkSpaceLeft + iWorkSpaceWidth - .Width AndAlso _
                                    .Top = iWorkSpaceTop Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        Case mcsCornerBottomLeft
                            With mfrm
                                If .Left = iWorkSpaceLeft AndAlso _
                                    .Top = iWorkSpaceTop + iWorkSpaceHeight - .Height Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        Case mcsCornerBottomRight
                            With mfrm
                                If .Left = iWorkSpaceLeft + iWorkSpaceWidth - .Width AndAlso _
                                    .Top = iWorkSpaceTop + iWorkSpaceHeight - .Height Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                    End Select

                    ' A caption that matches no case keeps the True set above, so such an item is
                    ' always enabled.
                    .Enabled = bSomeNotMinimized
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Disables each Fill command whose result the form already has. Left and Right need the form
    ''' at that edge, at the top of the work area and exactly its height; Top and Bottom need the
    ''' left edge and the full width. Example: work area 0,0 at 1920 by 1040 and a 500-wide form at
    ''' 0,0 with Height 1040 disables Left, because Dock would leave it unchanged.
    ''' </summary>
    Private Sub SetWindowDockMenu(ByVal m As MenuItem)
        Dim iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceHeight, iWorkSpaceWidth As Integer

        Call TB_GetDesktopWorkArea(iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceWidth, iWorkSpaceHeight)

        With m
            Dim bSomeNotMinimized As Boolean
            Dim sHeading As String
            Dim mitDock As MenuItem

            For Each mitDock In .MenuItems
                With mitDock
                    bSomeNotMinimized = True
                    sHeading = .Text
                    Select Case sHeading
                        Case mcsDockLeft
                            With mfrm
                                If (.Left = iWorkSpaceLeft) AndAlso (.Top = iWorkSpaceTop) AndAlso (.Height = iWorkSpaceHeight) Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        Case mcsDockRight
                            With mfrm
                                ' Width is not compared, so a form of any width flush against the
                                ' right edge at full height counts as already docked right.
                                If (.Left = iWorkSpaceLeft + iWorkSpaceWidth - .Width) AndAlso (.Top = iWorkSpaceTop) AndAlso (.Height = iWorkSpaceHeight) Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        Case mcsDockTop
                            With mfrm
                                If (.Left = iWorkSpaceLeft) AndAlso (.Top = iWorkSpaceTop) AndAlso (.Width = iWorkSpaceWidth) Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        Case mcsDockBottom
                            With mfrm
                                If (.Left = iWorkSpaceLeft) AndAlso (.Top = iWorkSpaceTop + iWorkSpaceHeight - .Height) AndAlso (.Width = iWorkSpaceWidth) Then
                                    bSomeNotMinimized = False
                                End If
                            End With
                        ' Full Screen depends only on TB_WindowIsItAlreadyFullScreen, not on the
                        ' work-area comparisons.
                        Case mcsFullScreen
                            bSomeNotMinimized = Not (TB_WindowIsItAlreadyFullScreen(mfrm))
                    End Select
                    .Enabled = bSomeNotMinimized
                End With
            Next
        End With
    End Sub


    ''' <summary>
    ''' Disables the preset whose width and height equal the form's current outer size, and Full
    ''' Screen when the form already fills the desktop. Presets skipped at build time are not in the
    ''' collection, so they are never visited.
    ''' </summary>
    Private Sub SetWindowSizeMenu(ByVal m As MenuItem)
        Dim sHeading As String
        Dim mitSize As MenuItem

        With m
            For Each mitSize In .MenuItems
                With mitSize
                    sHeading = .Text
                    Select Case sHeading
                        Case mcs640x480

                            .Enabled = Not (SizeIsSame(glVGAWidth, glVGAHeight))

                        Case mcs800x600
                            .Enabled = Not (SizeIsSame(ml800x600Width, ml800x600Height))

                        Case mcs1024x768
                            .Enabled = Not (SizeIsSame(ml1024x768Width, ml1024x768Height))

                        Case mcs1280x768
                            .Enabled = Not (SizeIsSame(gl1280x768Width, gl1280x768Height))

                        Case mcs1152x864
                            .Enabled = Not (SizeIsSame(ml1152x864Width, ml1152x864Height))

                        Case mcs1280x1024
                            .Enabled = Not (SizeIsSame(ml1280x1024Width, ml1280x1024Height))

                        Case mcs1400x1050
                            .Enabled = Not (SizeIsSame(ml1400x1050Width, ml1400x1050Height))

                        Case mcs1600x1200
                            .Enabled = Not (SizeIsSame(ml1600x1200Width, ml1600x1200Height))

                        Case mcsFullScreen
                            .Enabled = Not (TB_WindowIsItAlreadyFullScreen(mfrm))
                    End Select
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' True only when both of the form's outer dimensions match exactly; a form one pixel off in
    ''' either dimension counts as a different size.
    ''' </summary>
    Private Function SizeIsSame(ByVal lWidth As Long, _
                                ByVal lHeight As Long) As Boolean
        Dim lWidth_FormOnScreen As Long
        Dim lHeight_FormOnScreen As Long

        lWidth_FormOnScreen = mfrm.Width
        lHeight_FormOnScreen = mfrm.Height

        If lWidth_FormOnScreen = lWidth And lHeight_FormOnScreen = lHeight Then
            SizeIsSame = True
        Else
            SizeIsSame = False
        End If
    End Function

    ''' <summary>
    ''' Routes the On Screen and In Desktop captions to different centering calls; any other caption
    ''' does nothing.
    ''' </summary>
    Private Sub WindowMenuSubItemCenter_Click(ByVal sender As Object, _
                                        ByVal e As EventArgs)


        Dim mitCenter As MenuItem

        mitCenter = CType(sender, MenuItem)
        With mitCenter
            Dim sHeading As String
            sHeading = .Text
            Select Case sHeading
                Case mcsWinOnScreen
                    TB_CenterForm(mfrm, 0, 0, False, Nothing)
                Case mcsWinInDesktop
                    TB_CenterForm32(mfrm, 0, 0, Nothing)

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Maps the chosen caption to an MdiLayout and applies it to mfrm's MDI children.
    ''' </summary>
    Private Sub WindowMenuSubItemArrange_Click(ByVal sender As Object, _
                                        ByVal e As EventArgs)

        Dim mdl As MdiLayout
        Dim mitArrange As MenuItem
        Dim sHeading As String

        mitArrange = CType(sender, MenuItem)
        'Use the menu item's Text property
        'To determine which option was selected, and Then
        'arrange the MDI child windows accordingly.
        sHeading = mitArrange.Text
        ' A caption that matches none of the four leaves mdl at its default 0, which is
        ' MdiLayout.Cascade.
        Select Case sHeading
            Case mcsWinTileHorizontal
                mdl = MdiLayout.TileHorizontal
            Case mcsWinTileVertical
                mdl = MdiLayout.TileVertical
            Case mcsWinCascade
                mdl = MdiLayout.Cascade
            Case mcsWinArrangeIcons
                mdl = MdiLayout.ArrangeIcons
        End Select
        mfrm.LayoutMdi(mdl)

    End Sub

    ''' <summary>
    ''' Click handler for the Size submenu: Full Screen fills the desktop, and every other caption
    ''' goes to WindowItemSize, which looks the caption up again to find the dimensions.
    ''' </summary>
    Public Sub WindowMenuSubItemSize_Click(ByVal sender As Object, _
                                            ByVal e As EventArgs)
        Dim mit As MenuItem
        Dim sHeading As String

        mit = CType(sender, MenuItem)
        With mit
            'Use the menu item's Text property
            ' determine which option was selected
            sHeading = .Text

            Select Case sHeading
                Case mcsFullScreen
                    TB_FillDesktop32(mfrm, Nothing)

                Case Else
                    WindowItemSize(mit)

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Click handler for the Fill submenu. The caption is forwarded to Dock unchanged, so the same
    ''' strings work for both the menu and direct calls.
    ''' </summary>
    Public Sub WindowMenuSubItemDock_Click(ByVal sender As Object, _
                                        ByVal e As EventArgs)

        Dim mit As MenuItem

        mit = CType(sender, MenuItem)
        With mit
            'Use the menu item's Text property
            'To determine which option was selected
            Call Dock(mfrm, .Text)
        End With
    End Sub

    ''' <summary>
    ''' Stretches frm along one edge of the desktop work area. Left and Right keep the form's width
    ''' and take the full work-area height; Top and Bottom keep its height and take the full width.
    ''' Example: work area at 0,40 measuring 1920 by 1000 and a 600-wide form: Right gives
    ''' SetBounds(1320, 40, 600, 1000), since 0 + 1920 - 600 = 1320. An unmatched sText changes
    ''' nothing.
    ''' </summary>
    Public Sub Dock(ByVal frm As Form, ByVal sText As String)
        Dim iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceHeight, iWorkSpaceWidth As Integer

        Call TB_GetDesktopWorkArea(iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceWidth, iWorkSpaceHeight)

        With frm
            Select Case sText
                ' Use the menu item's Text property
                ' To determine which option was selected
                Case mcsDockLeft
                    .SetBounds(iWorkSpaceLeft, iWorkSpaceTop, .Width, iWorkSpaceHeight)
                Case mcsDockRight
                    .SetBounds(iWorkSpaceLeft + iWorkSpaceWidth - .Width, iWorkSpaceTop, .Width, iWorkSpaceHeight)
                Case mcsDockTop
                    .SetBounds(iWorkSpaceLeft, iWorkSpaceTop, iWorkSpaceWidth, .Height)
                Case mcsDockBottom
                    .SetBounds(iWorkSpaceLeft, iWorkSpaceTop + iWorkSpaceHeight - .Height, iWorkSpaceWidth, .Height)

                Case mcsFullScreen
                    TB_FillDesktop32(frm, Nothing)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The result is whatever Boolean vntIsCentered holds once TB_CenterForm32 returns; it starts
    ''' at False, and if it ends as Nothing the function returns its default, False.
    ''' </summary>
    Public Function IsCentered32() As Boolean
        Dim vntIsCentered As Object
        vntIsCentered = False
        TB_CenterForm32(mfrm, 0, 0, vntIsCentered)
        If Not IsNothing(vntIsCentered) Then
            IsCentered32 = CBool(vntIsCentered)
        End If
    End Function

    ''' <summary>
    ''' Checks centering against the primary screen's full bounds, not the work area, using integer
    ''' division. Example: on a 1920 by 1080 screen an 800 by 600 form counts as centered only at
    ''' Left 560 and Top 240; a form one pixel away returns False.
    ''' </summary>
    Public Function IsCentered() As Boolean
        Dim l As Boolean
        Dim Left, Top, iScrWidth, iScrHeight As Integer
        iScrWidth = Screen.PrimaryScreen.Bounds.Width
        iScrHeight = Screen.PrimaryScreen.Bounds.Height
        Left = (iScrWidth - mfrm.Width) \ 2
        Top = (iScrHeight - mfrm.Height) \ 2
        If Left = mfrm.Left And Top = mfrm.Top Then
            l = True
        End If
        IsCentered = l
    End Function

    ''' <summary>
    ''' Resizes mfrm to the preset named by m's caption and then centers it. When vntSkipCenter
    ''' converts to True it keeps the form's position instead and only corrects the bounds if
    ''' TB_MakeSureOnScreen returns False. Nothing or False means center.
    ''' </summary>
    Public Sub WindowItemSize(ByVal m As MenuItem, Optional ByVal vntSkipCenter As Object = Nothing)
        Dim bSkipCenter As Boolean
        If Not IsNothing(vntSkipCenter) Then
            bSkipCenter = CBool(vntSkipCenter)
        End If

        Dim iLeft, iTop, iHeight_FormOnScreen, iWidth_FormOnScreen As Integer
        With m
            ' A caption that matches no preset leaves both dimensions at 0, and those zeros are
            ' what reach SetBounds below.
            Select Case .Text
                Case mcs640x480
                    iWidth_FormOnScreen = glVGAWidth
                    iHeight_FormOnScreen = glVGAHeight
                Case mcs800x600
                    iWidth_FormOnScreen = ml800x600Width
                    iHeight_FormOnScreen = ml800x600Height
                Case mcs1024x768
                    iWidth_FormOnScreen = ml1024x768Width
                    iHeight_FormOnScreen = ml1024x768Height
                Case mcs1280x768
                    iWidth_FormOnScreen = gl1280x768Width
                    iHeight_FormOnScreen = gl1280x768Height
                Case mcs1152x864
                    iWidth_FormOnScreen = ml1152x864Width
                    iHeight_FormOnScreen = ml1152x864Height
                Case mcs1280x1024
                    iWidth_FormOnScreen = ml1280x1024Width
                    iHeight_FormOnScreen = ml1280x1024Height
                Case mcs1400x1050
                    iWidth_FormOnScreen = ml1400x1050Width
                    iHeight_FormOnScreen = ml1400x1050Height
                Case mcs1600x1200
                    iWidth_FormOnScreen = ml1600x1200Width
                    iHeight_FormOnScreen = ml1600x1200Height
            End Select
        End With

        ' iLeft and iTop are passed as 0 together with the preset size; SetBounds afterwards reads
        ' only the width and height variables.
        Call TB_WindowSizeOnWindow(iLeft, iTop, iWidth_FormOnScreen, iHeight_FormOnScreen)
        With mfrm
            ' A maximized form is first returned to Normal, so the new size applies to the window
            ' as shown.
            If .WindowState = FormWindowState.Maximized Then
                .WindowState = FormWindowState.Normal
            End If
            ' Only the size changes here; Left and Top are kept and are then either re-centered or
            ' corrected.
            .SetBounds(.Left, .Top, _
                       iWidth_FormOnScreen, iHeight_FormOnScreen)
        End With
        If Not bSkipCenter Then
            TB_CenterForm32(mfrm, 0, 0, Nothing)
        Else
            With mfrm
                iLeft = .Left
                iTop = .Top
                iWidth_FormOnScreen = .Width
                iHeight_FormOnScreen = .Height
                ' The current bounds are copied into locals for the check, and they are applied
                ' back to the form only when TB_MakeSureOnScreen returns False.
                If TB_MakeSureOnScreen(iLeft, iTop, _
                    iWidth_FormOnScreen, iHeight_FormOnScreen) = False Then

                    .SetBounds(iLeft, iTop, iWidth_FormOnScreen, iHeight_FormOnScreen)
                End If
            End With
        End If

        ' After any resize the active MDI child is asked to run its method named FormResize, so
        ' children can lay themselves out for the new size.
        TB_InvokeMethodInActiveChild(mfrm, "FormResize")
    End Sub

    ''' <summary>
    ''' True only when both dimensions fit within the desktop work area; otherwise the function
    ''' keeps its default, False. Example: a 1366 by 728 work area rejects 1280x768 and 1024x768,
    ''' since 768 exceeds 728, but accepts 800x600.
    ''' </summary>
    Private Function SizeSupportedOnUsersScreen(ByVal lWidth As Long, _
                                            ByVal lHeight As Long) As Boolean
        Dim iHeightDesktop, iTop, iWidthDesktop, iLeft As Integer

        TB_GetDesktopWorkArea(iLeft, iTop, iWidthDesktop, iHeightDesktop)
        If lWidth <= iWidthDesktop And lHeight <= iHeightDesktop Then
            SizeSupportedOnUsersScreen = True
        End If
    End Function


    ''' <summary>
    ''' Click handler for the Corner submenu; the caption is forwarded to Corner unchanged.
    ''' </summary>
    Private Sub WindowMenuSubItemCorner_Click(ByVal sender As Object, _
                                                ByVal e As EventArgs)

        Dim mit As MenuItem
        mit = CType(sender, MenuItem)
        Corner(mfrm, mit.Text)

    End Sub

    ''' <summary>
    ''' Moves frm, keeping its size, so that its outer rectangle touches the chosen corner of the
    ''' desktop work area. Example: work area at 0,0 measuring 1920 by 1040 and an 800 by 600 form:
    ''' Bottom Right places it at 1120, 440. A caption that matches no corner leaves both targets at
    ''' 0, so SetBounds moves the form to 0,0.
    ''' </summary>
    Public Sub Corner(ByVal frm As Form, ByVal sText As String)
        Dim iHeight_FormOnScreen, iHeightDesktop, iTopCorner, iTop, iLeftCorner, iWidthDesktop, iLeft, iWidth_FormOnScreen As Integer
        TB_GetDesktopWorkArea(iLeft, iTop, iWidthDesktop, iHeightDesktop)
        With frm
            ' The size is read before the move so the right and bottom targets can subtract it,
            ' and the same values go back into SetBounds so the size does not change.
            iWidth_FormOnScreen = .Width
            iHeight_FormOnScreen = .Height
        End With
        With frm
            Select Case sText
                Case mcsCornerTopLeft
                    iLeftCorner = iLeft
                    iTopCorner = iTop
                Case mcsCornerTopRight
                    iLeftCorner = iLeft + iWidthDesktop - iWidth_FormOnScreen
                    iTopCorner = iTop
                Case mcsCornerBottomLeft
                    iLeftCorner = iLeft
                    iTopCorner = iTop + iHeightDesktop - iHeight_FormOnScreen
                Case mcsCornerBottomRight
                    iLeftCorner = iLeft + iWidthDesktop - iWidth_FormOnScreen
                    iTopCorner = iTop + iHeightDesktop - iHeight_FormOnScreen
            End Select
            .SetBounds(iLeftCorner, iTopCorner, iWidth_FormOnScreen, iHeight_FormOnScreen)
        End With
    End Sub
End Class
