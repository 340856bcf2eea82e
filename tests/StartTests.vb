''' <summary>
''' Checks the login screen after start-up and while idle: what reached the meter, the programs and
''' pane pages at start, refusing to close, the advert timer's rotation of pane one, and the picture
''' returning when a movie stops.
''' </summary>
Public Class StartTests
    Inherits KioskTest

    <Fact>
    Public Sub StartSendsTheMeterItsStartSequenceAndThePanesTheirPages()
        Assert.True(Ui(Function() login.Visible))
        ' The whole start sequence must match exactly: Chr(16) and Chr(2), each followed by a
        ' carriage return.
        Assert.Equal(Chr(16) & vbCr & Chr(2) & vbCr, SentAtStart)
        Assert.Contains("Files\Webroot\Washer\wwDisp.exe", StartedAtStart)
        Assert.Equal("www.kiosk-home.example www.google.co.uk", PanesAtStart)
    End Sub

    <Fact>
    Public Sub ClosingTheLoginScreenIsRefused()
        Ui(Sub() login.Close())
        Assert.True(Ui(Function() login.Visible AndAlso Not login.IsDisposed))
    End Sub

    <Fact>
    Public Sub AdvertTicksTakePaneOneThroughTheNineteenSitesInTurn()
        Dim sites As New List(Of String)
        For tick As Integer = 1 To 20
            ' the picture comes to the front while the site loads
            Assert.Equal(0, Ui(Function()
                                   Raise(login.tmChangeURL, "Tick")
                                   Return login.Controls.GetChildIndex(login.PictureBox1)
                               End Function))
            sites.Add(Ui(Function() login.AxWebBrowser1.LocationURL))
        Next
        ' Twenty ticks give 19 different sites with the twentieth equal to the first, so the
        ' rotation has exactly 19 sites and wraps round.
        Assert.Equal(19, sites.Distinct().Count())
        Assert.Equal(sites(0), sites(19))
        ' Afterwards the picture sits at the last index, the bottom of the z-order.
        Assert.Equal(Ui(Function() login.Controls.Count - 1), Ui(Function() login.Controls.GetChildIndex(login.PictureBox1)))
    End Sub

    <Fact>
    Public Sub MovieStoppingOrLabelDoubleClickPutsThePictureBack()
        Dim playing As Action = Sub()
                                    login.mediaPlayer1.Visible = True
                                    login.PictureBox1.Visible = False
                                End Sub
        Ui(playing)
        Ui(Sub() login.mediaPlayer1.ChangePlayState(WMPLib.WMPPlayState.wmppsStopped))
        Assert.True(Ui(Function() login.PictureBox1.Visible AndAlso Not login.mediaPlayer1.Visible))
        Ui(playing)
        Raise(login.Label4, "DoubleClick")
        Assert.True(Ui(Function() login.PictureBox1.Visible AndAlso Not login.mediaPlayer1.Visible))
        EnterPin("")
    End Sub
End Class
