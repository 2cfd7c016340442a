''' <summary>The form-placement module and the Window menu, on a real form.</summary>
Public Class LocationTests
    Implements IDisposable

    ''' <summary>
    ''' A Manual start position lets SetBounds decide where the form sits, and with no border the
    ''' expected sizes apply to the whole form.
    ''' </summary>
    Private ReadOnly frm As New Form With {.Name = "PlacementTest", .StartPosition = FormStartPosition.Manual, .FormBorderStyle = FormBorderStyle.None}
    ''' <summary>
    ''' The working area of an empty rectangle is the one for the screen at the origin; the expected
    ''' positions below treat its top left as (0,0).
    ''' </summary>
    Private ReadOnly area As Rectangle = Screen.GetWorkingArea(New Rectangle)

    Public Sub New()
        ' These bounds are the values the save/restore test expects back: 10, 20, 300, 200.
        frm.SetBounds(10, 20, 300, 200)
        frm.Show()
        ' Pumping lets the form finish showing before any placement call.
        Pump(100)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
    End Sub

    <Fact>
    Public Sub CentreDockCornerAndFillPlaceTheForm()
        Dim menu As New BGLocLocLoc
        menu.BuildWindowMenu(frm, New MainMenu)
        ' Worked example for the centring check: on a 1920x1040 area, (1920 - 300) \ 2 = 810 and
        ' (1040 - 200) \ 2 = 420, using integer division.
        Assert.False(menu.IsCentered32())
        Assert.True(TB_CenterForm32(frm))
        Assert.Equal(New Point((area.Width - 300) \ 2, (area.Height - 200) \ 2), frm.Location)
        Assert.True(menu.IsCentered32())

        ' Docking right keeps the 300 width and stretches the form to the full area height.
        menu.Dock(frm, BGLocLocLoc.mcsDockRight)
        Assert.Equal(New Rectangle(area.Width - 300, 0, 300, area.Height), frm.Bounds)
        TB_Dock(frm, eDock.eBottom)
        Assert.Equal(New Rectangle(0, area.Height - area.Height, area.Width, area.Height), frm.Bounds)
        frm.SetBounds(10, 20, 300, 200)
        ' The corner is chosen by the menu caption text, accelerator ampersands included.
        menu.Corner(frm, "Botto&m Right")
        Assert.Equal(New Point(area.Width - 300, area.Height - 200), frm.Location)
        menu.Corner(frm, "Top &Left")
        Assert.Equal(Point.Empty, frm.Location)

        Assert.False(TB_WindowIsItAlreadyFullScreen(frm))
        Assert.True(TB_FillDesktop32(frm))
        Assert.Equal(area.Size, frm.Size)
        Assert.True(TB_WindowIsItAlreadyFullScreen(frm))
    End Sub

    <Fact>
    Public Sub WindowMenuHoldsTheRequestedItemsAndTheirClicksAct()
        Dim main As New MainMenu
        Dim menu As New BGLocLocLoc
        ' With Arrange set to NoBuild, the Window menu holds only Center, Size, Fill and Corner,
        ' in that order.
        menu.BuildWindowMenu(frm, main, BGLocLocLoc.eWinBuildArrange.NoBuild, BGLocLocLoc.eWinBuildDock.Build, BGLocLocLoc.eWinBuildSize.Build, BGLocLocLoc.eWinBuildCorner.Build)
        Dim window As MenuItem = main.MenuItems(0)
        Assert.Equal("&Window", window.Text)
        Assert.Equal({"&Center", "&Size", "&Fill", "&Corner"}, window.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
        Dim sizes As MenuItem = window.MenuItems(1)
        Assert.Equal("&640x480 [VGA]", sizes.MenuItems(0).Text)
        Assert.Equal("&Full Screen", sizes.MenuItems(sizes.MenuItems.Count - 1).Text)
        Assert.DoesNotContain("1&600x1200", sizes.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))

        ' The 640x480 size item both resizes the form and centres it.
        sizes.MenuItems(0).PerformClick()
        Assert.Equal(New Size(640, 480), frm.Size)
        Assert.Equal(New Point((area.Width - 640) \ 2, (area.Height - 480) \ 2), frm.Location)
        ' PerformSelect raises the menu's Select event, which refreshes the items' Enabled states,
        ' so Center is disabled once the form is centred.
        window.PerformSelect()
        Assert.False(window.MenuItems(0).Enabled)
        window.MenuItems(3).MenuItems(0).PerformClick()
        Assert.Equal(Point.Empty, frm.Location)
        ' The fifth Fill item fills the working area, after which the Fill item is disabled.
        window.MenuItems(2).MenuItems(4).PerformClick()
        Assert.Equal(area.Size, frm.Size)
        window.PerformSelect()
        Assert.False(window.MenuItems(2).Enabled)
    End Sub

    <Fact>
    Public Sub PlacementIsSavedAndRestoredOnScreen()
        ' Saved placement is written under the form's key, built with these company and product
        ' names.
        gsCompany = "Beep"
        gsProductName = "norleTro Tests"
        TB_SaveFormInformation(frm)
        Dim state, l, t, w, h As Integer
        Assert.True(TB_GetFormInformation(frm, state, l, t, w, h))
        Assert.Equal({FormWindowState.Normal, 10, 20, 300, 200}, {state, l, t, w, h})

        ' Worked example: a left of -50 is restored as 0, a width of 99999 as area.Width, and a
        ' saved Minimized state as Normal.
        RegWrite(SetKeyForm(frm), "Location", "-50,20,99999,200")
        RegWrite(SetKeyForm(frm), "State", "Minimized")
        Assert.True(TB_GetFormInformation(frm, state, l, t, w, h))
        Assert.Equal({FormWindowState.Normal, 0, 20, area.Width, 200}, {state, l, t, w, h})
        ' A zero-size location is refused, and the read returns False.
        RegWrite(SetKeyForm(frm), "Location", "0,0,0,0")
        Assert.False(TB_GetFormInformation(frm, state, l, t, w, h))

        ' The saved screen size is the primary screen's full bounds, not its working area.
        TB_SaveScreenSize(frm)
        Assert.True(TB_GetScreenSize(frm, w, h))
        Assert.Equal(Screen.PrimaryScreen.Bounds.Size, New Size(w, h))
    End Sub
End Class
