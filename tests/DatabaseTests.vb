Public Class DatabaseTests
    Inherits KioskTest

    ' Runs work while the kiosk's inserts into surfstats fail, once the boot has been logged.
    Private Sub WithInsertsFailing(ByVal work As Action)
        ' Waits for the splash timer to stop, so that the boot's own insert is not the one that
        ' fails.
        Assert.True(WaitFor(Function() Not login.tmWaitSplash.Enabled, 30))
        ' Renaming the table makes every insert into surfstats fail; Finally renames it back for
        ' the tests after.
        Stats("ALTER TABLE surfstats RENAME TO away")
        Try
            work()
        Finally
            Stats("ALTER TABLE away RENAME TO surfstats")
        End Try
    End Sub

    <Fact>
    Public Sub SplashTickLogsTheBootAndHidesTheBusyPanel()
        Assert.True(WaitFor(Function() Not login.tmWaitSplash.Enabled, 30))
        Assert.False(Ui(Function() login.fraSystemBusy.Visible))
        Assert.Contains("Booted PC", Stats("SELECT requesttype FROM surfstats WHERE machinename = @0", Environment.MachineName))
    End Sub

    <Fact>
    Public Sub AddedTimeIsLoggedWithItsMinutes()
        Const count As String = "SELECT COUNT(*) FROM surfstats WHERE requesttype = 'AddTime' AND timevalue = 15"
        ' after an insert that fails, the next one is logged
        WithInsertsFailing(Sub()
                               EnterPin("15JB")
                               EndSession()
                           End Sub)
        ' Counted after the failed insert, so exactly one new row shows that the later insert got
        ' through.
        Dim before As Integer = CInt(Stats(count)(0))
        EnterPin("15JB")
        EndSession()
        Assert.Equal(before + 1, CInt(Stats(count)(0)))
    End Sub

    <Fact>
    Public Sub SendReqMakesThisMachinesPasswordTheAdminPinElseTheDefault()
        Stats("DELETE FROM surfpasswords")
        Stats("INSERT INTO surfpasswords (MACHINEID, PASSWORD) VALUES (@0, @1)", Environment.MachineName, "Kiosk42")
        ' after a request whose log insert fails, the next request gets the password
        WithInsertsFailing(Sub()
                               Raise(login.Label4, "DoubleClick")
                               Ui(Sub() login.cmdGetPW.PerformClick())
                           End Sub)
        EnterPin("")
        Raise(login.Label4, "DoubleClick")
        Ui(Sub() login.cmdGetPW.PerformClick())
        Assert.False(Ui(Function() login.cmdGetPW.Visible))
        Assert.Contains("GET PASSWORD", Stats("SELECT requesttype FROM surfstats WHERE machinename = @0", Environment.MachineName))
        EnterPin(AdminPin)
        Assert.False(Ui(Function() login.grpAdminControls.Visible))
        ' The stored password replaces the admin PIN, and the lowercase entry still matches
        ' Kiosk42.
        EnterPin("kiosk42")
        Assert.True(Ui(Function() login.grpAdminControls.Visible))

        ' With no row for this machine, the request falls back to the default admin PIN.
        Stats("DELETE FROM surfpasswords")
        Raise(login.Label4, "DoubleClick")
        Ui(Sub() login.cmdGetPW.PerformClick())
        EnterPin(AdminPin)
        Assert.True(Ui(Function() login.grpAdminControls.Visible))
        EnterPin("")
    End Sub

    <Fact>
    Public Sub TimeIsStillAddedWithTheDatabaseStopped()
        Assert.True(WaitFor(Function() Not login.tmWaitSplash.Enabled, 30))
        ' Killed only after the boot is logged; the 15PP code must still give 15 minutes.
        StopDatabase()
        Try
            EnterPin("15PP")
            Assert.InRange(Remaining(), TimeSpan.Parse("00:14:55"), TimeSpan.Parse("00:15:00"))
            Assert.True(Ui(Function() Timer().Visible))
        Finally
            EndSession()
            ' Restarted after the session ends, so later tests have the database again.
            StartDatabase()
        End Try
    End Sub
End Class
