Public Class StartTests
    <Fact>
    Public Sub StartSendsTheMeterItsStartSequenceAndThePanesTheirPages()
        Kiosk.Start()
        Dim login As frmLogin = frmLogin.DefInstance
        Assert.True(Ui(Function() login.Visible))
        Assert.Equal(Chr(16) & vbCr & Chr(2) & vbCr, SentAtStart)
        Assert.Contains("Files\Webroot\Washer\wwDisp.exe", StartedAtStart)
        Assert.True(WaitFor(Function() login.AxWebBrowser2.LocationURL = "www.google.co.uk"))
        Assert.Equal("www.kiosk-home.example", Ui(Function() login.AxWebBrowser1.LocationURL))
    End Sub
End Class
