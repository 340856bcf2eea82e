''' <summary>
''' Drives one kiosk session form through its countdown, expiry, logout prompts and program buttons.
''' xUnit builds a new instance for each test, so the constructor enters a PIN and keeps the session
''' form before every test. Each test then works on that one form. Every test ends the session,
''' either through EndSession or by confirming a prompt.
''' </summary>
Public Class SessionTests
    Inherits KioskTest
    Private ReadOnly session As frmTimer

    Public Sub New()
        EnterPin("15SC")
        session = Timer()
    End Sub

    <Fact>
    Public Sub EachTickTakesOffASecondAndWarnsUnderTwoMinutes()
        ' The real timer is stopped so only the raised ticks below move the count, starting from
        ' exactly two minutes.
        Ui(Sub()
               session.tmKioskTimer.Enabled = False
               session.lblTimeRemaining.Text = "00:02:00"
           End Sub)
        ' From 00:02:00 one tick gives 00:01:59 with no warning; the next gives 00:01:58 and the
        ' warning shows, so it first appears below 00:01:59.
        Raise(session.tmKioskTimer, "Tick")
        Assert.Equal("00:01:59", Ui(Function() session.lblTimeRemaining.Text))
        Assert.Equal("00:01:59 left.", Ui(Function() session.Text))
        Assert.False(Ui(Function() session.lblWarning.Visible))
        Raise(session.tmKioskTimer, "Tick")
        Assert.Equal("00:01:58", Ui(Function() session.lblTimeRemaining.Text))
        Assert.True(Ui(Function() session.lblWarning.Visible))

        ' a 12-hour culture: the count and a credit still read as the timer compares them
        Dim culture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The previous culture is saved above and put back in Finally, so a failed assert cannot
        ' leave en-US on the thread for later tests.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Raise(session.tmKioskTimer, "Tick")
            Assert.Equal("00:01:57", Ui(Function() session.lblTimeRemaining.Text))
            EndSession()
            ' A new PIN after ending the session must start a fresh count of 00:15:00 under the
            ' same culture.
            EnterPin("15EA")
            Assert.Equal("00:15:00", Ui(Function() session.lblTimeRemaining.Text))
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
        EndSession()
    End Sub

    <Fact>
    Public Sub ExpiryKillsTheListedProgramsAndReturnsToTheLoginScreen()
        ' Word, and a browser that does not close when asked
        Dim programs As New List(Of Process)
        ' Each entry holds the name to run under, the binary copied to that name in the temp
        ' folder, and its argument string.
        For Each program As String() In {({"winword", "/bin/sleep", "30"}), ({"iexplore", "/bin/sh", "-c ""trap '' TERM; sleep 30; exit"""})}
            File.Copy(program(1), Path.Combine(Path.GetTempPath(), program(0)), True)
            programs.Add(Process.Start(Path.Combine(Path.GetTempPath(), program(0)), program(2)))
        Next
        ' Post is used instead of Ui here, leaving this thread free to wait on the processes; each
        ' must exit within 15000 ms, well before its 30-second sleep ends.
        Post(AddressOf EndSession)
        Assert.True(programs.All(Function(program) program.WaitForExit(15000)))
        Assert.False(Ui(Function() session.Visible OrElse session.tmKioskTimer.Enabled))
        Assert.True(Ui(Function() login.Visible))
    End Sub

    <Fact>
    Public Sub LogoutYesEndsTheSession()
        ' The click is posted, not run through Ui, so the prompt it raises can be answered from
        ' this thread while it is open.
        Post(Sub() Raise(session.grpLogout, "Click"))
        Assert.Equal("Logout Warning", Answer("Yes"))
        Assert.True(WaitFor(Function() login.Visible AndAlso Not session.Visible))
    End Sub

    <Fact>
    Public Sub LogoutNoKeepsTheSessionAndTellsTheMeter()
        SentToMeter(0)
        Post(Sub() Raise(session.imgLogout, "Click"))
        Assert.Equal("Logout Warning", Answer("No"))
        Assert.Equal("Logout Cancelled", Answer("OK"))
        Assert.Contains(Chr(16) & "R" & vbCr, SentToMeter(3))
        ' Cancelling must leave the session running with more than 14 minutes still on it.
        Assert.True(Remaining() > TimeSpan.FromMinutes(14))
        EndSession()
    End Sub

    <Fact>
    Public Sub ClickingTheTimeAndYesEndsTheSession()
        SentToMeter(0)
        Post(Sub() Raise(session.lblTimeRemaining, "Click"))
        Assert.Equal("End Session - Warning", Answer("Yes"))
        ' Ending from the time label sends the meter CR LF followed by R, unlike the Chr(16), R,
        ' CR sequence a cancelled logout sends.
        Assert.Contains(vbCrLf & "R", SentToMeter(3))
        Assert.True(WaitFor(Function() login.Visible AndAlso Not session.Visible))
    End Sub

    <Fact>
    Public Sub SessionButtonsStartTheirPrograms()
        Started(0)
        Ui(Sub() session.Button1.PerformClick())
        ' Only path tails from Files\ on are compared, with backslashes as the program writes
        ' them.
        Assert.Contains("Files\Internet Explorer\Iexplore.exe", Started())
        Ui(Sub() session.cmdPartyPoker.PerformClick())
        Assert.Contains("C:/WINDOWS/system32/wiaacmgr.exe -SelectDevice", Started())

        ' Dir finds the suites in the run folder, and Mono maps a new folder onto an existing one
        ' whatever its case, so Excel's lower-case folder is made by sh.
        Dim openOffice As String = "C:/Program Files/OpenOffice.org1.1.5/program/soffice.exe"
        Dim word As String = "C:/Program Files/Microsoft Office/OFFICE/winword.exe"
        ' On Unix these C:/ paths are relative, so the fakes land under a C: folder in the current
        ' directory and the lower-case Excel path under a separate c: folder.
        Try
            For Each office As String In {openOffice, word}
                Directory.CreateDirectory(Path.GetDirectoryName(office))
                File.WriteAllText(office, "")
            Next
            Process.Start("sh", "-c ""mkdir -p 'c:/program files/Microsoft Office/Office' && touch 'c:/program files/Microsoft Office/Office/Excel.exe'""").WaitForExit()
            Ui(Sub()
                   session.cmdWord.PerformClick()
                   session.cmdExcel.PerformClick()
               End Sub)
            ' With both suites present, both buttons start OpenOffice, so it is preferred over
            ' Office.
            Dim programs As String = Started(2)
            Assert.Contains("Files\OpenOffice.org1.1.5\program\soffice.exe -writer", programs)
            Assert.Contains("Files\OpenOffice.org1.1.5\program\soffice.exe -calc", programs)
            ' Deleting soffice.exe alone makes the same buttons fall back to Word and Excel.
            File.Delete(openOffice)
            Ui(Sub()
                   session.cmdWord.PerformClick()
                   session.cmdExcel.PerformClick()
               End Sub)
            programs = Started(2)
            Assert.Contains("Files\Microsoft Office\OFFICE\winword.exe", programs)
            Assert.Contains("Files\Microsoft Office\OFFICE\excel.exe", programs)
        Finally
            ' Both the C: and the c: folders are removed even after a failed assert.
            Directory.Delete("C:/Program Files", True)
            Process.Start("sh", "-c ""rm -r c:""").WaitForExit()
        End Try
        ' With both fake suites gone, Excel finds nothing: its message is answered and both office
        ' buttons must turn off.
        Post(Sub() session.cmdExcel.PerformClick())
        Assert.Equal("No Office", Answer("OK"))
        Assert.True(WaitFor(Function() Not session.cmdWord.Enabled AndAlso Not session.cmdExcel.Enabled))
        EndSession()
    End Sub
End Class
