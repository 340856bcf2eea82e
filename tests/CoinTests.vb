''' <summary>
''' Feeds coin-meter messages into the kiosk through the pty and checks the session they give; the
''' six-byte message used here credits 30 minutes.
''' </summary>
Public Class CoinTests
    Inherits KioskTest

    <Fact>
    Public Sub CoinStartsASessionOfItsMinutesAndIE()
        Started(0)
        FromMeter(98, 255, 1, 2, 3, 48)
        Try
            Assert.True(WaitFor(Function() Timer().Visible))
            Assert.InRange(Remaining(), TimeSpan.Parse("00:29:55"), TimeSpan.Parse("00:30:00"))
            Assert.False(Ui(Function() login.Visible))
            Assert.Contains("Files\Internet Explorer\Iexplore.exe", Started())
            Assert.Contains("30", Stats("SELECT timevalue FROM surfstats WHERE requesttype = 'AddTime'"))

            ' A coin during a session adds its 30 minutes to the running clock and starts no
            ' program.
            FromMeter(98, 255, 1, 2, 3, 48)
            Assert.True(WaitFor(Function() Remaining() > TimeSpan.Parse("00:59:00")))
            Assert.Equal("", Started(0))

            ' A trailing extra byte still credits the coin.
            FromMeter(98, 255, 1, 2, 3, 48, 255)
            Assert.True(WaitFor(Function() Remaining() > TimeSpan.Parse("01:29:00")))
        Finally
            EndSession()
        End Try
    End Sub

    <Fact>
    Public Sub MessageTooShortForACreditAddsNothing()
        FromMeter(98, 255, 1)
        Thread.Sleep(1500)
        Assert.True(Ui(Function() login.Visible))
        Assert.Equal(TimeSpan.Zero, Remaining())
    End Sub

    <Fact>
    Public Sub WhatArrivesWhileAMessageIsHandledIsFlushed()
        ' seven 19s, a message that the kiosk reads and credits nothing for, then a coin during it
        FromMeter(19, 19, 19, 19, 19, 19, 19)
        ' The pause lets the kiosk start on the seven bytes, so the coin lands while that message
        ' is handled and is flushed with it.
        Thread.Sleep(200)
        FromMeter(98, 255, 1, 2, 3, 48)
        Thread.Sleep(1500)
        Assert.Equal(TimeSpan.Zero, Remaining())
    End Sub
End Class
