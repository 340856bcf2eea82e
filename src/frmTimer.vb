' Runs a session countdown window that shows the remaining time as an HH:mm:ss label and ends the
' session when it reaches zero. Each tick of tmKioskTimer subtracts one second from the label text
' and shows a warning once under two minutes remain. At "00:00:00" the tick closes or kills
' processes from a fixed list, stops the timer, hides this window and shows the login form again.
' The logout controls go through DoLogout, which sets the time to a few seconds so the normal
' expiry path does the cleanup. Several handlers use the serial control on frmLogin.DefInstance,
' so that shared login instance must exist.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Friend Class frmTimer
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared default instance handed out by DefInstance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmTimer
    ''' <summary>
    ''' True only while the DefInstance getter is constructing a form, so the constructor registers
    ''' that new form as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Ticks since the last expiry; after more than five, each tick sets the interval to 999 ms,
    ''' and expiry resets it to 0.
    ''' </summary>
    Dim cnt As Integer

	Public Sub New()
		MyBase.New()
		' A form becomes the default instance only if none exists yet and either DefInstance is
		' creating it or this form type declares the program entry point; any reflection failure
		' is ignored.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub

	Public Shared Property DefInstance() As frmTimer
		Get
			' A new form is built when none exists or the old one was disposed, so callers never
			' receive a disposed form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmTimer()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmTimer)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	''' <summary>
	''' Has no Handles clause, so nothing in this class calls it.
	''' </summary>
	Private Sub Command1_Click()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
    Private Sub frmTimer_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is always cancelled, so the user cannot close this window; at expiry it is hidden
        ' instead.
		eventArgs.Cancel = True
	End Sub
	
	Private Sub Label5_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.DoubleClick
	End Sub
	
	Private Sub lblTimeRemaining_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblTimeRemaining.Click
		
		Dim Result As MsgBoxResult
        ' Choosing Yes sends a string to the serial control and sets the label to "00:00:01". The
        ' next tick counts down to "00:00:00", and the tick after that runs the expiry cleanup.
        Result = MsgBox("You are about to log out of your session. " & vbCrLf & "If you logout, your remaining time" & vbCrLf & "will be lost." & vbCrLf & vbCrLf & "Are you sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "End Session - Warning")
		
		If Result = MsgBoxResult.Yes Then
			
            frmLogin.DefInstance.axMSComm1.Output = vbCrLf & Chr(82)
			lblTimeRemaining.Text = "00:00:01"
		End If
		
	End Sub
	
	Private Sub lblWarning_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub
	
	Private Sub tmKioskTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmKioskTimer.Tick
		
		Dim pr() As System.Diagnostics.Process
		Dim Keepgoing As Boolean
		Dim p As System.Diagnostics.Process
		Keepgoing = True
		
		' The interval stays at 999 from here on, because nothing in this class sets it back.
		If cnt > 5 Then
			tmKioskTimer.Interval = 999
		End If
		
		' The label is compared as a string, which matches time order only because the format is
		' zero-padded and fixed-width; for example "00:01:59" < "00:02:00".
		If lblTimeRemaining.Text = "00:00:00" Then
			
			lblWarning.Visible = False
			' Any exception while shutting down processes is swallowed, and the cleanup after End
			' Try still runs.
			Try
                frmLogin.DefInstance.TopMost = True
                
				' The loop exits only on a pass that finds no iexplore process, so it waits until
				' every browser has exited, killing one that has not closed within five seconds;
				' notepad processes do not keep it going.
				While Keepgoing = True
                    pr = System.Diagnostics.Process.GetProcessesByName("iexplore")
					If pr.Length > 0 Then
						Keepgoing = True
					Else
						Keepgoing = False
					End If
                    ' The first lookup only decides whether to repeat the loop; this second lookup
                    ' supplies the processes that are actually closed.
                    pr = System.Diagnostics.Process.GetProcessesByName("iexplore")
                    For Each p In pr
                        p.CloseMainWindow()
                        If Not p.WaitForExit(5000) Then p.Kill()
                    Next

                    pr = System.Diagnostics.Process.GetProcessesByName("notepad")
                    Dim pPrcs As System.Diagnostics.Process
                    For Each pPrcs In pr
					    pPrcs.CloseMainWindow()
				    Next pPrcs
				End While
                pr = Nothing
                ' After the loop, each remaining name is handled once, with no waiting: it is
                ' either killed outright or asked to close its main window.
                pr = System.Diagnostics.Process.GetProcessesByName("msmsgs")
                For Each p In pr
                    p.Kill()
                Next

                pr = System.Diagnostics.Process.GetProcessesByName("msnmsgr")
                For Each p In pr
                    p.CloseMainWindow()
                Next

                pr = System.Diagnostics.Process.GetProcessesByName("soffice")
                For Each p In pr
                    p.Kill()
                Next

                pr = System.Diagnostics.Process.GetProcessesByName("PartyPoker")
                For Each p In pr
                    p.Kill()
                Next

                pr = System.Diagnostics.Process.GetProcessesByName("winword")
                For Each p In pr
                    p.Kill()
                Next

                pr = System.Diagnostics.Process.GetProcessesByName("Excel")
                For Each p In pr
                    p.Kill()
                Next

                pr = System.Diagnostics.Process.GetProcessesByName("Explorer")
                For Each p In pr
                    p.Kill()
                Next
			Catch
			End Try
			
			' The timer is disabled before the login form is shown, so later ticks cannot re-enter
			' the expiry branch.
			tmKioskTimer.Enabled = False
			frmLogin.DefInstance.EmptyCommBuffer()
			moddesk.StartButton(False)
			moddesk.deskicon(False)
			Me.Visible = False
            ' Resetting cnt restarts the more-than-five count but leaves the interval at whatever
            ' it already is.
            cnt = 0
			frmLogin.DefInstance.Show()
		ElseIf lblTimeRemaining.Text < "00:02:00" Then
			lblWarning.Visible = True
			' CDate parses the label, DateAdd subtracts one second, and the result is formatted
			' with the invariant culture; for example "00:01:00" becomes "00:00:59".
			lblTimeRemaining.Text = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, CDate(lblTimeRemaining.Text)).ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
			
		Else
			lblWarning.Visible = False
			lblTimeRemaining.Text = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, CDate(lblTimeRemaining.Text)).ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
			
		End If
		
		' The window title mirrors the label, for example "00:00:59 left.".
		Me.Text = lblTimeRemaining.Text & " left."
		cnt = cnt + 1
	End Sub
	
	''' <summary>
	''' Has no Handles clause, so nothing in this class calls it.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim Result As MsgBoxResult
        Result = MsgBox("Are you sure you want to logout?  If you do log out, you will lose any remaining time.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Log Out")
		
		If Result = MsgBoxResult.Yes Then
			
            frmLogin.DefInstance.axMSComm1.Output = vbCrLf & Chr(18)
			lblTimeRemaining.Text = "LOGOUT"
		End If
		
	End Sub
	
	Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Shell starts the program at a fixed path, maximized and focused, and does not wait for
        ' it.
        Shell("C:\Program Files\Internet Explorer\Iexplore.exe", AppWinStyle.MaximizedFocus)
		
	End Sub
	
	Private Sub cmdWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWord.Click
		
        ' Dir returns an empty string when the file is missing, so the first path wins when
        ' present and the second is the fallback; if neither exists, nothing happens here.
        If Dir("C:\Program Files\OpenOffice.org1.1.5\program\soffice.exe") <> "" Then
            Shell("C:\Program Files\OpenOffice.org1.1.5\program\soffice.exe -writer", AppWinStyle.NormalFocus)
        Else
            If Dir("C:\Program Files\Microsoft Office\OFFICE\winword.exe") <> "" Then
                Shell("C:\Program Files\Microsoft Office\OFFICE\winword.exe", AppWinStyle.NormalFocus)
            End If
        End If
    End Sub
	
	Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If Dir("C:\Program Files\OpenOffice.org1.1.5\program\soffice.exe") <> "" Then
            Shell("C:\Program Files\OpenOffice.org1.1.5\program\soffice.exe -calc", AppWinStyle.NormalFocus)
        Else
            ' When neither program is found, both office buttons are disabled, so the missing
            ' programs are reported only once.
            If Dir("c:\program files\Microsoft Office\Office\Excel.exe") <> "" Then
                Shell("C:\Program Files\Microsoft Office\OFFICE\excel.exe", AppWinStyle.NormalFocus)
            Else

                MsgBox("No Office Applications cound be found on this Workstation.", MsgBoxStyle.Exclamation, "No Office")
                cmdWord.Enabled = False
                cmdExcel.Enabled = False
            End If
        End If
    End Sub
	
	Private Sub cmdPartyPoker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPartyPoker.Click
		
        ' Starts a fixed system32 executable with a -SelectDevice argument.
        Shell("C:\WINDOWS\system32\wiaacmgr.exe -SelectDevice", AppWinStyle.NormalFocus)
        
    End Sub
	
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		
    End Sub
	
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub
	
	Private Sub grpLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpLogout.Click
		DoLogout()
	End Sub
	
	''' <summary>
	''' Choosing Yes sets the label to "00:00:02", which reaches expiry on the third tick (02, 01,
	''' 00, cleanup). Choosing No sends a string to the serial control after the cancel message.
	''' </summary>
	Private Sub DoLogout()
		Dim Result As MsgBoxResult
        Result = MsgBox("If you logout you will lose any remaining time you have. Unfortunately, no refunds can be given for lost time / part credits. Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Logout Warning")
		If Result = MsgBoxResult.Yes Then
			lblTimeRemaining.Text = "00:00:02"
		Else
            MsgBox("Logout has been cancelled", MsgBoxStyle.Information, "Logout Cancelled")
            frmLogin.DefInstance.axMSComm1.Output = Chr(16) & "R" & vbCr
		End If
	End Sub
	
	Private Sub imgLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLogout.Click
		DoLogout()
	End Sub
	
	Private Sub lblLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLogout.Click
		DoLogout()
	End Sub
	
	''' <summary>
	''' Has no Handles clause, so nothing in this class calls it.
	''' </summary>
	Private Sub lblLogoutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DoLogout()
    End Sub

    Private Sub frmTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


End Class
