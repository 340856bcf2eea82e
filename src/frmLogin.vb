Option Strict Off
Option Explicit On

Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Kiosk login form that sells browsing time: a serial meter device and admin codes call AddTime,
''' which starts the timer form and logs each grant to a SQL table. The rest of the form handles the
''' admin panel, the password lookup and a rotating web preview.
''' </summary>
Friend Class frmLogin
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Serial port control for the meter. It is opened at load or by the admin Open button, and its
    ''' OnComm handler turns received bytes into minutes.
    ''' </summary>
    Public WithEvents MSComm1 As New AxMSCommLib.AxMSComm
    Public strClientName As String
    Public strRemoteHost As String
    ''' <summary>
    ''' Holds the process ID returned by the most recent Shell launch.
    ''' </summary>
    Public dblHandle As Double
    Private mobjClient As TcpClient
    Private marData(1024) As Byte
    Private mobjText As New StringBuilder
    Public strPassword As String
    ''' <summary>
    ''' Stays False unless set elsewhere, and while it is False the Closing handler cancels every
    ''' close request.
    ''' </summary>
    Public blnCanClose As Boolean
    ''' <summary>
    ''' One connection is shared by UpdateRemoteServer and GetRemotePassword. Each opens it and
    ''' closes it again, so their calls must not overlap, because opening a connection that is
    ''' already open throws.
    ''' </summary>
    Public conODBC As New SqlClient.SqlConnection(Configuration.ConfigurationManager.ConnectionStrings("stats").ConnectionString)
    ''' <summary>
    ''' Default instance in the VB6 style. It is returned by DefInstance, and AddTime and cmdAdminPW
    ''' use it instead of Me.
    ''' </summary>
    Shared m_vb6FormDefInstance As frmLogin
    ''' <summary>
    ''' Set only while DefInstance builds a new form, so that the constructor adopts that form as
    ''' the default instance.
    ''' </summary>
    Shared m_InitializingDefInstance As Boolean

    Private Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Long, ByVal dwReserved As Long) As Long

    Private Enum ExitWindowsFlags As Integer
        Logoff = 0
        Shutdown = 1
        Reboot = 2
        Forceit = 4
    End Enum

    ''' <summary>
    ''' Entry point. The form built here becomes the default instance, because the constructor sees
    ''' that its type declares the entry point.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmLogin)
    End Sub

    Public Sub New()
        MyBase.New()
        ' A form becomes the default instance only if none exists yet, and only when DefInstance
        ' is building it or its type declares the entry point. Any other New frmLogin leaves the
        ' default untouched.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' Errors from the reflection check are ignored, so a failed check just leaves
                    ' the default instance unset.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        strClientName = System.Environment.MachineName
        strRemoteHost = "203.0.113.10"
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds a new form when the cached one is missing or disposed, so callers always get a form
    ''' that has not been disposed.
    ''' </summary>
    Public Shared Property DefInstance() As frmLogin
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmLogin
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmLogin)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Passes -2 (HWND_NOTOPMOST) to SetWindowPos with zero position and size, which takes the
    ''' window out of the topmost band.
    ''' </summary>
    Public Sub MakeNormal(ByRef hwnd As Integer)
        SetWindowPos(hwnd, -2, _
             0, 0, 0, 0, -1)
    End Sub 'MakeNormal
    ''' <summary>
    ''' Passes -1 (HWND_TOPMOST), which keeps the window above windows that are not topmost.
    ''' </summary>
    Public Sub MakeTopMost(ByRef hwnd As Integer)
        SetWindowPos(hwnd, -1, _
             0, 0, 0, 0, -1)
    End Sub 'MakeTopMost
    Private Sub cmdAdd1Min_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        AddTime(1)
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        End
    End Sub
    Public Delegate Sub DisplayInvoker(ByVal t As String)
    ''' <summary>
    ''' Startup puts the form topmost, opens the meter port and sends the same two commands as
    ''' cmdOpenComPort and tmKickMeter. It then hides the shell with StartButton(False) and
    ''' deskicon(False); AddTime and cmdCloseKiosk later reverse this with True.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.MakeTopMost(Me.Handle.ToInt32)
        ' Setting PortOpen throws if the port cannot be opened, and nothing here catches it.
        axMSComm1.PortOpen = True
        axMSComm1.Output = Chr(16) & vbCr
        axMSComm1.Output = Chr(2) & vbCr
        System.Windows.Forms.Application.DoEvents()
        StartButton(False)
        deskicon(False)

        ' A missing executable makes Shell throw, and the empty Catch lets the load carry on.
        Try
            Shell("C:\Program Files\Webroot\Washer\wwDisp.exe", AppWinStyle.Hide)
        Catch e As Exception
        End Try

        Try
            ' Navigate takes its optional arguments ByRef as Object, so local variables are passed
            ' in place of literals.
            Dim Flags As Object
            Dim PostData As Object
            Flags = 0
            PostData = ""
            AxWebBrowser1.Navigate("www.kiosk-home.example", Flags, PostData, PostData, PostData)
            ' Both browsers are disabled after navigating, so they show pages but take no input.
            AxWebBrowser1.Enabled = False
            AxWebBrowser2.Navigate("www.google.co.uk", Flags, PostData, PostData, PostData)
            AxWebBrowser2.Enabled = False
        Catch exError As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Adds lngminutes to the HH:mm:ss countdown on frmTimer, switches to the timer form and logs
    ''' the grant. Example: "00:05:00" plus 15 gives "00:20:00". Only the time of day is kept, so
    ''' "23:50:00" plus 15 gives "00:05:00".
    ''' </summary>
    Public Sub AddTime(ByVal lngminutes As Integer)

        frmLogin.DefInstance.TopMost = False

        Dim blnNeedToLaunchIE As Boolean

        ' A label reading LOGOUT is only reset to zero, so this call adds no time, launches
        ' nothing and logs nothing.
        If frmTimer.DefInstance.lblTimeRemaining.Text = "LOGOUT" Then
            frmTimer.DefInstance.lblTimeRemaining.Text = "00:00:00"
            Exit Sub
        End If

        ' The launch decision is made before the label changes: only a session that starts from
        ' zero opens a browser and restores the shell.
        If VB6.Format(frmTimer.DefInstance.lblTimeRemaining.Text, "hh:nn:ss") = "00:00:00" Then
            blnNeedToLaunchIE = True
        Else
            blnNeedToLaunchIE = False
        End If

        ' CDate parses the label as a time of day, and the invariant HH:mm:ss format keeps the
        ' text parseable on the next call. A label that CDate cannot parse throws here, before the
        ' timer starts.
        frmTimer.DefInstance.lblTimeRemaining.Text = DateAdd(Microsoft.VisualBasic.DateInterval.Minute, lngminutes, CDate(frmTimer.DefInstance.lblTimeRemaining.Text)).ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        Me.fraSystemBusy.Visible = False
        frmTimer.DefInstance.tmKioskTimer.Enabled = True

        ' Z-order is handed over: this form loses topmost and the timer form gains it, before the
        ' timer is shown and this form hidden.
        MakeNormal(Me.Handle.ToInt32)
        MakeTopMost(frmTimer.DefInstance.Handle.ToInt32)
        frmTimer.DefInstance.Show()
        frmLogin.DefInstance.Hide()

        If blnNeedToLaunchIE = True Then
            dblHandle = Shell("C:\Program Files\Internet Explorer\Iexplore.exe", AppWinStyle.MaximizedFocus)
            StartButton(True)
            deskicon(True)
        End If

        strHex = ""

        System.Windows.Forms.Application.DoEvents()

        ' Logging failures are swallowed, so the time is granted even when the database cannot be
        ' reached.
        Try
            UpdateRemoteServer(Me.strClientName, "AddTime", lngminutes)
        Catch e As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Closing is allowed only when blnCanClose is True, and then the keyboard hook is released
    ''' first.
    ''' </summary>
    Private Sub frmLogin_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnCanClose = False Then
            eventArgs.Cancel = True
        Else
            UnhookWindowsHookEx(m_hDllKbdHook)
            eventArgs.Cancel = False
        End If
    End Sub
    Private Sub frmLogin_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        ' The hook is released again on Closed, so it is freed even if it was already unhooked in
        ' Closing.
        UnhookWindowsHookEx(m_hDllKbdHook)

    End Sub

    Private Sub Image1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Me.fraAdminPW.Visible = True
        Me.txtAdminPW.Focus()

    End Sub
    Private Sub Label7_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        fraAdminPW.Visible = True
        txtAdminPW.Focus()

    End Sub
    ''' <summary>
    ''' The typed text and the stored password are both upper-cased, so the match ignores case. An
    ''' empty strPassword, for example before cmdGetPW has run, falls back to the adminPin app
    ''' setting.
    ''' </summary>
    Private Sub cmdAdminPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdminPW.Click
        Dim strText As String
        Dim strPW As String

        strText = UCase(Me.txtAdminPW.Text)
        strPW = UCase(Me.strPassword)

        If strPW = "" Then
            strPW = UCase(Configuration.ConfigurationManager.AppSettings("adminPin"))

        End If
        ' Four fixed codes each grant 15 minutes and keep the admin controls hidden. They are
        ' checked before the password, so a password equal to one of them never opens the panel.
        If strText = "15JB" Then
            Call Me.AddTime(15)
            grpAdminControls.Visible = False
        ElseIf strText = "15PP" Then
            Call Me.AddTime(15)
            grpAdminControls.Visible = False
        ElseIf strText = "15SC" Then
            Call Me.AddTime(15)
            grpAdminControls.Visible = False
        ElseIf strText = "15EA" Then
            Call Me.AddTime(15)
            grpAdminControls.Visible = False
        ElseIf strText = strPW Then
            grpAdminControls.Visible = True
            frmLogin.DefInstance.TopMost = False
        Else
            ' A wrong entry puts the form topmost again and hides both the admin controls and
            ' PictureBox1.
            frmLogin.DefInstance.TopMost = True
            Me.grpAdminControls.Visible = False
            Me.PictureBox1.Visible = False
        End If
        ' Whatever the outcome, the entry box is cleared and hidden, and the Get Password button
        ' is shown again for the next request.
        Me.txtAdminPW.Text = ""
        Me.fraAdminPW.Visible = False
        Me.cmdGetPW.Visible = True

    End Sub


    Private Sub cmdRestoreSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtAdminPW.Text = ""
        Me.fraAdminPW.Visible = False
        Me.cmdCloseKiosk.Visible = False
        Me.cmdRestoreSettings.Visible = False
        Me.grpAdminControls.Visible = False
    End Sub
    Private Sub AxShockwaveFlash1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Image1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Image1.Click
        Me.fraAdminPW.Visible = True
    End Sub
    Sub EmptyCommBuffer()


    End Sub

    ''' <summary>
    ''' Reads the meter's serial input as one string, turns each character into its decimal
    ''' character code padded to at least two digits, then turns that into space-separated hex
    ''' tokens. The fifth token is used as a number of minutes. Example: codes 98, 255 and 20 give
    ''' "9825520", then "62 FF 14 ", which has no fifth token, so no time is added.
    ''' </summary>
    Private Sub axMSComm1_OnComm(ByVal sender As Object, ByVal e As System.EventArgs) Handles axMSComm1.OnComm
        Dim strInputLine, strPortData, strByteCode As String
        Dim X1 As Integer
        Dim strHexLine As String
        strInputLine = ""
        strHexLine = ""
        strPortData = ""
        strByteCode = ""


        strPortData = axMSComm1.Input()
        For X1 = 1 To 1000
        Next
        ' Input of two characters or fewer leaves strInputLine empty, so the parsed line becomes
        ' just the "62 FF " prefix and no time is added.
        If Len(strPortData) > 2 Then
            For X1 = 1 To Len(strPortData)
                strByteCode = Asc(Mid(strPortData, X1, 1))
                strInputLine = strInputLine & strByteCode.PadLeft(2, "0")
            Next
        End If

        If Len(Trim(strInputLine & " ")) = 15 Then
        End If

        strHexLine = getHexString(strInputLine)

        ' The line is normalised to begin with the token 62. A leading FF gets 62 added in front,
        ' and any other start gets "62 FF " added.
        If (Mid(strHexLine, 1, 2) = "FF") Then
            strHexLine = "62 " & strHexLine
        End If
        If Mid(strHexLine, 1, 2) <> "62" Then
            strHexLine = "62 FF " & strHexLine
        End If


        ' Blocks the UI thread for half a second before the minutes are read.
        System.Threading.Thread.Sleep(500)

        ' Each token takes three characters, so position 15 is the fifth token. Val reads its
        ' leading decimal digits, so a token "14" adds 14 minutes and a token that starts with a
        ' letter adds none.
        If Val(Trim(Mid(strHexLine, 15, 3))) > 0 Then
            ' Input made of exactly seven characters with code 19 is never treated as a payment.
            If strInputLine <> "19191919191919" Then
                Call AddTime(Val(Trim(Mid(strHexLine, 15, 3))))
            End If
        End If
        ' Whatever was parsed, any input still buffered is discarded so that it does not trigger
        ' the next event.
        axMSComm1.InBufferCount = 0
    End Sub
    ''' <summary>
    ''' Walks the string of decimal digits in two-character steps and converts each pair with Hex. A
    ''' three-character "255" is taken whole as FF, and the walk jumps past it. Every token is
    ''' padded to two characters and followed by a space.
    ''' </summary>
    Private Function getHexString(ByVal strAscii As String) As String
        Dim i As Integer
        Dim strtemp As String
        Dim strHexString As String
        For i = 1 To Len(strAscii) Step 2
            If Mid(strAscii, i, 3) = "255" Then
                ' Adding 3 here plus the loop's Step 2 moves the next read five characters on. A
                ' "255" that ends the string exits at once.
                i = i + 3
                strtemp = "FF"
                strHexString = strHexString & strtemp.PadLeft(2, "0") & " "
                If i > Len(strAscii) Then Exit For
            End If
            strtemp = Hex(Mid(strAscii, i, 2))
            strHexString = strHexString & strtemp.PadLeft(2, "0") & " "
        Next i
        getHexString = strHexString
    End Function


    ''' <summary>
    ''' Asks the database for this machine's password and falls back to the adminPin setting when
    ''' none comes back. An exception leaves strPassword as it was. The button is then hidden until
    ''' cmdAdminPW shows it again.
    ''' </summary>
    Private Sub cmdGetPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetPW.Click
        Me.cmdGetPW.Text = "Working..."
        System.Windows.Forms.Application.DoEvents()

        Try
            strPassword = GetRemotePassword(Me.strClientName)
            System.Windows.Forms.Application.DoEvents()
            ' GetRemotePassword returns Nothing when no row matches, and VB treats Nothing as
            ' equal to "", so the fallback applies in that case too.
            If strPassword = "" Then
                strPassword = Configuration.ConfigurationManager.AppSettings("adminPin")
            End If
        Catch e1 As Exception

        End Try
        Me.cmdGetPW.Visible = False
        Me.cmdGetPW.Text = "Send Req."

    End Sub


    ''' <summary>
    ''' Only EWX_LOGOFF is passed, which asks Windows to log off the current user.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Const EWX_LOGOFF As Short = 0
        Const EWX_SHUTDOWN As Short = 1
        Const EWX_REBOOT As Short = 2
        Const EWX_FORCE As Short = 4
        ExitWindowsEx(EWX_LOGOFF, 0)

    End Sub

    Private Sub cmdMyComputer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dblHandle = Shell("C:\WINDOWS\explorer.exe", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub cmdCloseKiosk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' Opening the port swaps the Open and Close buttons, so the Close button's visibility tracks
    ''' whether the port is open. The restore handlers rely on this.
    ''' </summary>
    Private Sub cmdOpenComPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenComPort.Click
        axMSComm1.PortOpen = True
        axMSComm1.Output = Chr(16) & vbCr
        axMSComm1.Output = Chr(2) & vbCr
        Me.cmdOpenComPort.Visible = False
        Me.cmdCloseComPort.Visible = True
    End Sub

    Private Sub cmdCloseComPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseComPort.Click
        axMSComm1.PortOpen = False
        Me.cmdOpenComPort.Visible = True
        Me.cmdCloseComPort.Visible = False
    End Sub
    Private Sub cmdRestoreSettings_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The port is reopened only when the Close button is hidden, which means the port was
        ' closed from the admin panel.
        If Me.cmdCloseComPort.Visible = False Then
            axMSComm1.PortOpen = True
            axMSComm1.Output = Chr(16) & vbCr
            axMSComm1.Output = Chr(2) & vbCr
        End If

        Me.txtAdminPW.Text = ""
        Me.fraAdminPW.Visible = False
        Me.grpAdminControls.Visible = False

    End Sub

    Private Sub cmdLaunchIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dblHandle = Shell("C:\Program Files\Internet Explorer\Iexplore.exe", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub cmdAdd1Min_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddTime(1)
    End Sub

    ''' <summary>
    ''' This is the handler wired to Button1; Button1_Click above is not attached to any event.
    ''' </summary>
    Private Sub Button1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dblHandle = Shell("C:\boot.exe", AppWinStyle.Hide)

    End Sub

    ''' <summary>
    ''' Restores the shell before End, because End exits without raising Closing or Closed.
    ''' </summary>
    Private Sub cmdCloseKiosk_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCloseKiosk.Click
        StartButton(True)
        deskicon(True)
        End

    End Sub

    Private Sub cmdRestoreSettings_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreSettings.Click
        If Me.cmdCloseComPort.Visible = False Then
            axMSComm1.PortOpen = True
            axMSComm1.Output = Chr(16) & vbCr
            axMSComm1.Output = Chr(2) & vbCr
        End If

        Me.txtAdminPW.Text = ""
        Me.fraAdminPW.Visible = False
        Me.grpAdminControls.Visible = False

    End Sub

    ''' <summary>
    ''' Despite its name this handler adds two minutes.
    ''' </summary>
    Private Sub cmdAdd1Min_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd1Min.Click
        AddTime(2)
        grpAdminControls.Visible = False

    End Sub

    Private Sub cmdLaunchIE_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLaunchIE.Click
        dblHandle = Shell("C:\Program Files\Internet Explorer\Iexplore.exe", AppWinStyle.NormalFocus)

    End Sub

    Private Sub cmdMyComputer_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMyComputer.Click
        dblHandle = Shell("C:\WINDOWS\explorer.exe", AppWinStyle.NormalFocus)

    End Sub

    ''' <summary>
    ''' Inserts one audit row with the machine, the request type and the minutes, stamped with the
    ''' server's GETDATE(). Errors are swallowed and the connection is closed in Finally, and the
    ''' Boolean result is never assigned.
    ''' </summary>
    Public Function UpdateRemoteServer(ByVal strMachineName As String, ByVal strRequestType As String, ByVal intTimeValue As Integer) As Boolean
        Dim command As New SqlClient.SqlCommand
        command.CommandType = CommandType.Text
        Dim strSQL As String
        Try
            conODBC.Open()
            command.Connection = conODBC
            strSQL = "Insert into surfstats (machinename, requesttype, timevalue, sessiontimestamp) values ("
            strSQL = strSQL & "@machinename, @requesttype, @timevalue, GETDATE())"
            command.CommandText = strSQL
            ' If(x, "") turns a Nothing argument into an empty string, because AddWithValue cannot
            ' send Nothing.
            command.Parameters.AddWithValue("@machinename", If(strMachineName, ""))
            command.Parameters.AddWithValue("@requesttype", If(strRequestType, ""))
            command.Parameters.AddWithValue("@timevalue", intTimeValue)
            command.ExecuteReader()
        Catch ex As Exception
        Finally
            conODBC.Close()
        End Try
    End Function

    ''' <summary>
    ''' First logs a GET PASSWORD request row; an exception there reaches the caller after the
    ''' connection is closed. It then reads surfpasswords for the machine and returns column index 2
    ''' of the last matching row, or Nothing when no row matches or the query fails.
    ''' </summary>
    Public Function GetRemotePassword(ByVal strMachineName As String) As String
        Dim command As New SqlClient.SqlCommand
        command.CommandType = CommandType.Text
        Try
            conODBC.Open()
            command.Connection = conODBC
            Dim strSQL As String

            strSQL = "Insert into surfstats (machinename, requesttype, timevalue, sessiontimestamp) values ("
            strSQL = strSQL & "@machinename,'GET PASSWORD',0,GETDATE())"
            command.CommandText = strSQL
            command.Parameters.AddWithValue("@machinename", If(strMachineName, ""))
            command.ExecuteReader()
        Finally
            conODBC.Close()
        End Try

        Dim strPassword As String
        Try
            conODBC.Open()
            Dim cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand("SELECT * from surfpasswords WHERE MACHINEID = @machineid", conODBC)
            cmd.Parameters.AddWithValue("@machineid", If(strMachineName, ""))
            Dim dr As System.Data.SqlClient.SqlDataReader
            ' CloseConnection ties the connection to the reader, and the explicit Close afterwards
            ' also runs when the query threw.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While dr.Read()
                strPassword = Convert.ToString(dr.GetSqlValue(2))
            Loop
        Catch ex As Exception
        End Try
        conODBC.Close()
        GetRemotePassword = strPassword

    End Function

    ''' <summary>
    ''' Runs once after startup. It hides the shell again, logs a Booted PC row, clears the busy
    ''' panel and then disables its own timer.
    ''' </summary>
    Private Sub tmWaitSplash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmWaitSplash.Tick
        Try
            StartButton(False)
            deskicon(False)
            UpdateRemoteServer(Me.strClientName, "Booted PC", 0)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception

        End Try
        Me.fraSystemBusy.Visible = False
        Me.tmWaitSplash.Enabled = False


    End Sub

    ''' <summary>
    ''' Sends the two start commands to the meter again on each Elapsed event, the same pair that is
    ''' sent at load.
    ''' </summary>
    Private Sub tmKickMeter_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmKickMeter.Elapsed
        axMSComm1.Output = Chr(16) & vbCr
        axMSComm1.Output = Chr(2) & vbCr

    End Sub


    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
    End Sub

    ''' <summary>
    ''' Stops showing the media player and opens the admin password box.
    ''' </summary>
    Private Sub Label4_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.DoubleClick
        mediaPlayer1.Visible = False
        PictureBox1.Visible = True
        fraAdminPW.Visible = True

    End Sub


    Private Sub AxWindowsMediaPlayer1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mediaPlayer1.Enter
    End Sub
    Private Sub mediaPlayer1_EndOfStream(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_EndOfStreamEvent) Handles mediaPlayer1.EndOfStream

    End Sub


    Private Sub tmPlayMovie_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmPlayMovie.Tick
        PictureBox1.Visible = False

        tmPlayMovie.Enabled = False
    End Sub


    ''' <summary>
    ''' When playback stops, the player is hidden and the picture returns in its place.
    ''' </summary>
    Private Sub mediaPlayer1_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles mediaPlayer1.PlayStateChange

        If Me.mediaPlayer1.playState = WMPLib.WMPPlayState.wmppsStopped Then
            mediaPlayer1.Visible = False
            PictureBox1.Visible = True

        End If
    End Sub
    Private Sub grpAdminControls_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpAdminControls.Enter

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub fraSystemBusy_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraSystemBusy.Enter

    End Sub

    Private Sub tmKioskTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmKioskTimer.Tick

    End Sub

    ''' <summary>
    ''' The browser's Enter, Click and navigation events all disable it again and send the overlay
    ''' picture back, so each page shows but takes no input.
    ''' </summary>
    Private Sub AxWebBrowser1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            AxWebBrowser1.Enabled = False
            PictureBox1.SendToBack()
            PictureBox1.Enabled = False
        Catch ex As Exception

        End Try
    End Sub
    Private Sub AxWebBrowser1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            AxWebBrowser1.Enabled = False
            PictureBox1.SendToBack()
            PictureBox1.Enabled = False
        Catch ex As Exception

        End Try

    End Sub
    Public Sub AxWebBrowser1_NavigateComplete(ByVal URL As String)
        Try
            AxWebBrowser1.Enabled = False
            PictureBox1.SendToBack()
            PictureBox1.Enabled = False

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AxWebBrowser1_DocumentComplete(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles AxWebBrowser1.DocumentComplete
        Try
            AxWebBrowser1.Enabled = False
            PictureBox1.SendToBack()
            PictureBox1.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVersion.Click

    End Sub
    ''' <summary>
    ''' Index of the last page in the preview rotation, running from 1 to 19. It is kept between
    ''' ticks of tmChangeURL.
    ''' </summary>
    Dim cntChng As Integer
    ''' <summary>
    ''' The browser is enabled only while navigating; the completion handlers disable it again. An
    ''' index outside 1 to 19 matches no case and navigates nowhere.
    ''' </summary>
    Private Sub ChangeURL(ByVal intRef As Integer)
        Dim Flags As Object
        Dim PostData As Object
        Flags = 0
        PostData = ""

        AxWebBrowser1.Enabled = True
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try

            Select Case (intRef)
                Case 1
                    AxWebBrowser1.Navigate("www.facebook.com", Flags, PostData, PostData, PostData)
                Case 2
                    AxWebBrowser1.Navigate("www.yahoo.com", Flags, PostData, PostData, PostData)
                Case 3
                    AxWebBrowser1.Navigate("www.youtube.com", Flags, PostData, PostData, PostData)
                Case 4
                    AxWebBrowser1.Navigate("www.bbc.co.uk", Flags, PostData, PostData, PostData)
                Case 5
                    AxWebBrowser1.Navigate("www.msn.co.uk", Flags, PostData, PostData, PostData)
                Case 6
                    AxWebBrowser1.Navigate("www.wikipedia.org", Flags, PostData, PostData, PostData)
                Case 7
                    AxWebBrowser1.Navigate("www.ebay.com", Flags, PostData, PostData, PostData)
                Case 8
                    AxWebBrowser1.Navigate("www.amazon.com", Flags, PostData, PostData, PostData)
                Case 9
                    AxWebBrowser1.Navigate("www.myspace.com", Flags, PostData, PostData, PostData)
                Case 10
                    AxWebBrowser1.Navigate("www.blogger.com", Flags, PostData, PostData, PostData)
                Case 11
                    AxWebBrowser1.Navigate("www.imdb.com", Flags, PostData, PostData, PostData)
                Case 12
                    AxWebBrowser1.Navigate("www.flickr.com", Flags, PostData, PostData, PostData)
                Case 13
                    AxWebBrowser1.Navigate("www.gumtree.com", Flags, PostData, PostData, PostData)
                Case 14
                    AxWebBrowser1.Navigate("www.skysports.com", Flags, PostData, PostData, PostData)
                Case 15
                    AxWebBrowser1.Navigate("www.apple.com", Flags, PostData, PostData, PostData)
                Case 16
                    AxWebBrowser1.Navigate("www.itunes.com", Flags, PostData, PostData, PostData)
                Case 17
                    AxWebBrowser1.Navigate2("www.secondlife.com", Flags, PostData, PostData, PostData)
                Case 18
                    AxWebBrowser1.Navigate("www.twitter.com", Flags, PostData, PostData, PostData)
                Case 19
                    AxWebBrowser1.Navigate("www.kiosk-vendor.example", Flags, PostData, PostData, PostData)
            End Select


        Catch ex As Exception
            ' If navigation throws, the browser is sent to a fixed fallback page so that it still
            ' shows something.
            AxWebBrowser1.Navigate("www.ask.co.uk", Flags, PostData, PostData, PostData)
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub
    ''' <summary>
    ''' The overlay picture is brought to the front while the next page loads. The counter wraps
    ''' from 19 back to 1, so 18 is followed by 19 and 19 by 1.
    ''' </summary>
    Private Sub tmChangeURL_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmChangeURL.Tick
        Try

            PictureBox1.Enabled = True
            PictureBox1.BringToFront()
            If cntChng = 19 Then
                cntChng = 0
            End If
            cntChng = cntChng + 1
            Call ChangeURL(cntChng)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AxWebBrowser1_NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles AxWebBrowser1.NavigateComplete2
        Try
            AxWebBrowser1.Enabled = False
            PictureBox1.SendToBack()
            PictureBox1.Enabled = False
        Catch ex As Exception

        End Try

    End Sub


    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click

    End Sub


    ''' <summary>
    ''' Each of these buttons grants a fixed number of minutes through AddTime and then hides the
    ''' admin controls.
    ''' </summary>
    Private Sub cmdAdd12Min_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd12Min.Click
        AddTime(12)
        grpAdminControls.Visible = False

    End Sub

    Private Sub cmdAdd22Min_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd22Min.Click
        AddTime(22)
        grpAdminControls.Visible = False

    End Sub

    Private Sub cmdAdd32Min_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd32Min.Click
        AddTime(32)
        grpAdminControls.Visible = False

    End Sub
End Class
