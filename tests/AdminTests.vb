''' <summary>
''' Drives the admin side of the shared login screen: the PIN box, the add-time buttons, Close
''' Kiosk, the comm-port buttons, the launchers and the meter kick. Every test class acts on the
''' same frmLogin, so each test ends any session it opens with EndSession and closes the admin
''' controls again with a wrong or empty PIN.
''' </summary>
Public Class AdminTests
    Inherits KioskTest

    <Fact>
    Public Sub PinBoxTakesTheOverrideCodeAndTheAdminPin()
        Raise(login.Image1, "Click")
        Assert.True(Ui(Function() login.fraAdminPW.Visible))
        EnterPin("15jb")
        Try
            Assert.True(Ui(Function() Timer().Visible))
            ' The code gives a 15-minute session, and the five-second window allows for the
            ' countdown between the PIN and the label being read.
            Assert.InRange(Remaining(), TimeSpan.Parse("00:14:55"), TimeSpan.Parse("00:15:00"))
        Finally
            EndSession()
        End Try

        EnterPin(AdminPin)
        Assert.True(Ui(Function() login.grpAdminControls.Visible))
        Assert.False(Ui(Function() login.fraAdminPW.Visible))
        ' A wrong PIN, or none, closes the admin controls and keeps the login screen topmost;
        ' other tests use EnterPin("") for just this.
        For Each wrong As String In {"1234", ""}
            EnterPin(wrong)
            Assert.False(Ui(Function() login.grpAdminControls.Visible))
            Assert.True(Ui(Function() login.TopMost))
        Next
    End Sub

    <Fact>
    Public Sub AddButtonsAddTheirMinutesAndHideTheControls()
        ' Each pair is a button and the minutes the test expects from it; every button gets its
        ' own session, opened from the admin controls and ended before the next.
        For Each add As KeyValuePair(Of Button, Integer) In {New KeyValuePair(Of Button, Integer)(login.cmdAdd1Min, 2),
                                                             New KeyValuePair(Of Button, Integer)(login.cmdAdd12Min, 12),
                                                             New KeyValuePair(Of Button, Integer)(login.cmdAdd22Min, 22),
                                                             New KeyValuePair(Of Button, Integer)(login.cmdAdd32Min, 32)}
            EnterPin(AdminPin)
            Ui(Sub() add.Key.PerformClick())
            Try
                Assert.InRange(Remaining(), TimeSpan.FromMinutes(add.Value) - TimeSpan.FromSeconds(5), TimeSpan.FromMinutes(add.Value))
                Assert.False(Ui(Function() login.grpAdminControls.Visible))
            Finally
                EndSession()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub CloseKioskEndsTheProgram()
        ' Close Kiosk ends the whole process, so it runs in a child copy of the test program; the
        ' child exits with 1 if the click returns, so exit code 0 shows the button ended it.
        Dim child As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "KioskControl.Tests.exe")) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.True(child.WaitForExit(60000))
        Assert.Equal("pressing Close Kiosk", child.StandardOutput.ReadLine())
        Assert.Equal(0, child.ExitCode)
        ' Drops what the child's kiosk sent to the meter and started, since the child shares this
        ' run folder and meter line.
        SentToMeter(0)
        Started(0)
    End Sub

    <Fact>
    Public Sub CommPortButtonsCloseAndReopenTheMeterLine()
        EnterPin(AdminPin)
        Ui(Sub() login.cmdCloseComPort.PerformClick())
        Assert.False(Ui(Function() login.axMSComm1.PortOpen))
        Assert.True(Ui(Function() login.cmdOpenComPort.Visible AndAlso Not login.cmdCloseComPort.Visible))
        SentToMeter(0)

        Ui(Sub() login.cmdOpenComPort.PerformClick())
        Assert.True(Ui(Function() login.axMSComm1.PortOpen))
        Assert.Contains(Chr(16) & vbCr & Chr(2) & vbCr, SentToMeter(4))
        Assert.True(Ui(Function() login.cmdCloseComPort.Visible AndAlso Not login.cmdOpenComPort.Visible))
        EnterPin("")
    End Sub

    <Fact>
    Public Sub RestoreSettingsReopensAClosedPortAndHidesTheAdminControls()
        EnterPin(AdminPin)
        Ui(Sub() login.cmdCloseComPort.PerformClick())
        SentToMeter(0)
        Ui(Sub() login.cmdRestoreSettings.PerformClick())
        Assert.True(Ui(Function() login.axMSComm1.PortOpen))
        Assert.Contains(Chr(16) & vbCr & Chr(2) & vbCr, SentToMeter(4))
        Assert.False(Ui(Function() login.grpAdminControls.Visible OrElse login.fraAdminPW.Visible))
        ' the buttons still say closed: Open Comm. Port puts them back
        EnterPin(AdminPin)
        Ui(Sub() login.cmdOpenComPort.PerformClick())
        EnterPin("")
    End Sub

    <Fact>
    Public Sub LaunchersStartTheirPrograms()
        EnterPin(AdminPin)
        ' Clears the started log, so the count below sees only these three launchers.
        Started(0)
        Ui(Sub()
               login.Button1.PerformClick()
               login.cmdMyComputer.PerformClick()
               login.cmdLaunchIE.PerformClick()
           End Sub)
        Dim programs As String = Started(3)
        Assert.Contains("C:/boot.exe", programs)
        Assert.Contains("C:/WINDOWS/explorer.exe", programs)
        Assert.Contains("Files\Internet Explorer\Iexplore.exe", programs)
        EnterPin("")
    End Sub

    <Fact>
    Public Sub MeterKickSendsTheStartSequence()
        SentToMeter(0)
        ' A 200 ms interval makes the kick tick within SentToMeter's five-second wait; 60000
        ' afterwards stops it writing into later tests' meter reads.
        Ui(Sub() login.tmKickMeter.Interval = 200)
        Try
            Assert.Contains(Chr(16) & vbCr & Chr(2) & vbCr, SentToMeter(4))
        Finally
            Ui(Sub() login.tmKickMeter.Interval = 60000)
        End Try
    End Sub
End Class
