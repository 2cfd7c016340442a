Public Class TrayTests
    <Fact>
    Public Sub LoginOpensThePopupAtTheBottomRightWithThePortal()
        Module1.FormMain = New frmMain
        Dim main As frmMain = Module1.FormMain
        main.Show()
        Pump(200)
        main.mnuLogin.PerformClick()
        Pump(3000)
        Dim web As norleTro = CType(Field(main, "FormWeb"), norleTro)
        Assert.True(web.Visible)
        Assert.Equal("http://www.textportal.example/desktop/", web.WebBrowser1.Text)
        IO.File.AppendAllText("/tmp/dbg.txt", "prev=" & CStr(Field(main, "prevConnStatus")) & " vis=" & web.WebBrowser1.Visible & " pic=" & web.PictureBox1.Visible & vbLf)
        Assert.True(web.WebBrowser1.Visible)
        main.mnuExit.PerformClick()
    End Sub
End Class
