' Test helper: runs the kiosk as its Main does, once for the whole run, on a UI thread of its
' own, in the run folder that kiosk.sh prepares (KIOSK_RUN) with the coin meter's end of the pty
' pair (METER) and the SQL Server stand-in on the port of the tests' config, and lets the tests
' act on its forms on that thread.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Kiosk
    Private ReadOnly loaded As New ManualResetEventSlim
    Private ReadOnly fromKiosk As New List(Of Byte)
    Private meterEnd As FileStream
    Private database As Process
    Private Const statsFile As String = "test-stats.db"

    ' What the meter got, which programs were started and where the two browser panes went
    ' while the kiosk started.
    Public SentAtStart, StartedAtStart, PanesAtStart As String

    Public Sub Start()
        SyncLock loaded
            If meterEnd IsNot Nothing Then Return
            Directory.SetCurrentDirectory(Environment.GetEnvironmentVariable("KIOSK_RUN"))
            File.Delete(statsFile)
            StartDatabase()
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(sender, e) StopDatabase()
            meterEnd = New FileStream("METER", FileMode.Open, FileAccess.ReadWrite)
            Dim listen As New Thread(AddressOf ReadMeter) With {.IsBackground = True}
            listen.Start()
            RunKiosk()
            SentAtStart = SentToMeter(4)
            StartedAtStart = Started()
            Dim login As frmLogin = frmLogin.DefInstance
            WaitFor(Function() login.AxWebBrowser2.LocationURL IsNot Nothing)
            PanesAtStart = Ui(Function() login.AxWebBrowser1.LocationURL & " " & login.AxWebBrowser2.LocationURL)
        End SyncLock
    End Sub

    ' Runs frmLogin.Main on a UI thread and returns once the login screen is up.
    Public Sub RunKiosk()
        Dim ui As New Thread(Sub()
                                 AddHandler Application.Idle, AddressOf FirstIdle
                                 frmLogin.Main()
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(loaded.Wait(60000), "the login screen did not come up")
    End Sub

    Public Sub StartDatabase()
        database = Process.Start(New ProcessStartInfo("mono", String.Join(" ", {
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlStandIn.exe"), statsFile, "15252",
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")})) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        database.StandardOutput.ReadLine()
    End Sub

    Public Sub StopDatabase()
        database.Kill()
        database.WaitForExit()
    End Sub

    ' Runs SQL on the stand-in's data file; gives back the first column of each row.
    Public Function Stats(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of String)
        Stats = New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & statsFile), command As New SqliteCommand(sql, connection)
            connection.Open()
            For index As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@" & index, values(index))
            Next
            Using reader As SqliteDataReader = command.ExecuteReader()
                Do While reader.Read()
                    Stats.Add(Convert.ToString(reader.GetValue(0)))
                Loop
            End Using
        End Using
    End Function

    Private Sub FirstIdle(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf FirstIdle
        loaded.Set()
    End Sub

    Public Function Ui(Of T)(ByVal work As Func(Of T)) As T
        Return DirectCast(frmLogin.DefInstance.Invoke(work), T)
    End Function

    Public Sub Ui(ByVal work As Action)
        frmLogin.DefInstance.Invoke(work)
    End Sub

    ' Starts work on the UI thread without waiting for it, for work that opens a message box.
    Public Sub Post(ByVal work As Action)
        frmLogin.DefInstance.BeginInvoke(work)
    End Sub

    ' Raises an event of a control or timer as Windows Forms does, through its On<event> method.
    Public Sub Raise(ByVal source As Object, ByVal eventName As String)
        Ui(Sub() source.GetType().GetMethod("On" & eventName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(source, {EventArgs.Empty}))
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until Ui(condition)
            If Now > deadline Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ' The session window, made where the program makes it, on the UI thread.
    Public Function Timer() As frmTimer
        Return Ui(Function() frmTimer.DefInstance)
    End Function

    Public Function Remaining() As TimeSpan
        Return TimeSpan.Parse(Ui(Function() frmTimer.DefInstance.lblTimeRemaining.Text))
    End Function

    ' The kiosk's default admin PIN: its setting in the tests' config.
    Public Const AdminPin As String = "Test.Admin.Pin"

    ' Label4 double-click opens the PIN box; the PIN is typed and Ok pressed.
    Public Sub EnterPin(ByVal pin As String)
        Dim login As frmLogin = frmLogin.DefInstance
        Raise(login.Label4, "DoubleClick")
        Ui(Sub()
               login.txtAdminPW.Text = pin
               login.cmdAdminPW.PerformClick()
           End Sub)
    End Sub

    ' Ends the session as its expiry does, back to the login screen.
    Public Sub EndSession()
        Dim session As frmTimer = Timer()
        Ui(Sub() session.lblTimeRemaining.Text = "00:00:00")
        Raise(session.tmKioskTimer, "Tick")
    End Sub

    ' Waits for a message box, presses its button and gives back the box's title.
    Public Function Answer(ByVal button As String) As String
        Dim box As Form = Nothing
        Assert.True(SpinWait.SpinUntil(Function()
                                           box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                           Return box IsNot Nothing AndAlso box.Visible
                                       End Function, 10000), "no message box came up")
        Return DirectCast(box.Invoke(Function()
                                         box.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
                                         Return box.Text
                                     End Function), String)
    End Function

    ' The coin meter: what the kiosk sent it since the last look, and coins put in.
    Public Function SentToMeter(Optional ByVal expected As Integer = 1) As String
        SpinWait.SpinUntil(Function()
                               SyncLock fromKiosk
                                   Return fromKiosk.Count >= expected
                               End SyncLock
                           End Function, 5000)
        Thread.Sleep(200)
        SyncLock fromKiosk
            SentToMeter = String.Concat(fromKiosk.Select(Function(b) ChrW(b)))
            fromKiosk.Clear()
        End SyncLock
    End Function

    Public Sub FromMeter(ByVal ParamArray bytes() As Byte)
        meterEnd.Write(bytes, 0, bytes.Length)
        meterEnd.Flush()
    End Sub

    Private Sub ReadMeter()
        Dim buffer(255) As Byte
        Do
            Dim count As Integer = meterEnd.Read(buffer, 0, buffer.Length)
            SyncLock fromKiosk
                fromKiosk.AddRange(buffer.Take(count))
            End SyncLock
        Loop
    End Sub

    ' The programs that the kiosk started since the last look (the program stand-in's record),
    ' once the expected number have written their lines.
    Public Function Started(Optional ByVal expected As Integer = 1) As String
        SpinWait.SpinUntil(Function() expected = 0 OrElse File.Exists("started.log") AndAlso File.ReadAllLines("started.log").Length >= expected, 5000)
        Thread.Sleep(200)
        If Not File.Exists("started.log") Then Return ""
        Started = File.ReadAllText("started.log")
        File.Delete("started.log")
    End Function
End Module

' The base of the test classes: the kiosk started, and its login screen.
Public MustInherit Class KioskTest
    Friend ReadOnly login As frmLogin

    Protected Sub New()
        Kiosk.Start()
        login = frmLogin.DefInstance
    End Sub
End Class
