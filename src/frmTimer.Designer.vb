<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTimer
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents tmKioskTimer As System.Windows.Forms.Timer
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblTimeRemaining As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents cmdWord As System.Windows.Forms.Button
	Friend WithEvents cmdExcel As System.Windows.Forms.Button
	Friend WithEvents cmdPartyPoker As System.Windows.Forms.Button
	Friend WithEvents lblWarning As System.Windows.Forms.Label
	Friend WithEvents grpLogout As System.Windows.Forms.GroupBox
	Friend WithEvents imgLogout As System.Windows.Forms.PictureBox
	Friend WithEvents lblLogout As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTimer))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.tmKioskTimer = New System.Windows.Forms.Timer(Me.components)
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.lblWarning = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblTimeRemaining = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Button1 = New System.Windows.Forms.Button
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.cmdWord = New System.Windows.Forms.Button
		Me.cmdExcel = New System.Windows.Forms.Button
		Me.cmdPartyPoker = New System.Windows.Forms.Button
		Me.grpLogout = New System.Windows.Forms.GroupBox
		Me.lblLogout = New System.Windows.Forms.Label
		Me.imgLogout = New System.Windows.Forms.PictureBox
		Me.Frame2.SuspendLayout()
		Me.grpLogout.SuspendLayout()
		Me.SuspendLayout()
		'
		'tmKioskTimer
		'
		Me.tmKioskTimer.Interval = 900
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.lblWarning)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Controls.Add(Me.lblTimeRemaining)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(0, 0)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(288, 56)
		Me.Frame2.TabIndex = 0
		Me.Frame2.TabStop = False
		'
		'lblWarning
		'
		Me.lblWarning.BackColor = System.Drawing.Color.Red
		Me.lblWarning.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblWarning.ForeColor = System.Drawing.Color.White
		Me.lblWarning.Location = New System.Drawing.Point(208, 16)
		Me.lblWarning.Name = "lblWarning"
		Me.lblWarning.Size = New System.Drawing.Size(72, 29)
		Me.lblWarning.TabIndex = 5
		Me.lblWarning.Text = "Time Low"
		Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lblWarning.Visible = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(89, 17)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Time remaining:"
		'
		'lblTimeRemaining
		'
		Me.lblTimeRemaining.BackColor = System.Drawing.SystemColors.Control
		Me.lblTimeRemaining.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTimeRemaining.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTimeRemaining.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTimeRemaining.Location = New System.Drawing.Point(96, 16)
		Me.lblTimeRemaining.Name = "lblTimeRemaining"
		Me.lblTimeRemaining.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTimeRemaining.Size = New System.Drawing.Size(89, 25)
		Me.lblTimeRemaining.TabIndex = 3
		Me.lblTimeRemaining.Text = "00:00:00"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(8, 32)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(81, 17)
		Me.Label5.TabIndex = 2
		Me.Label5.Text = "Temps restant:"
		'
		'Button1
		'
		Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
		Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Button1.Location = New System.Drawing.Point(232, 64)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(56, 56)
		Me.Button1.TabIndex = 5
		Me.Button1.Text = "Internet"
		Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Timer1
		'
		Me.Timer1.Enabled = True
		Me.Timer1.Interval = 1000
		'
		'cmdWord
		'
		Me.cmdWord.Image = CType(resources.GetObject("cmdWord.Image"), System.Drawing.Image)
		Me.cmdWord.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdWord.Location = New System.Drawing.Point(8, 64)
		Me.cmdWord.Name = "cmdWord"
		Me.cmdWord.Size = New System.Drawing.Size(56, 56)
		Me.cmdWord.TabIndex = 6
		Me.cmdWord.Text = "Word"
		Me.cmdWord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'cmdExcel
		'
		Me.cmdExcel.Image = CType(resources.GetObject("cmdExcel.Image"), System.Drawing.Image)
		Me.cmdExcel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdExcel.Location = New System.Drawing.Point(64, 64)
		Me.cmdExcel.Name = "cmdExcel"
		Me.cmdExcel.Size = New System.Drawing.Size(80, 56)
		Me.cmdExcel.TabIndex = 7
		Me.cmdExcel.Text = "Spreadsheet"
		Me.cmdExcel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'cmdPartyPoker
		'
		Me.cmdPartyPoker.Image = CType(resources.GetObject("cmdPartyPoker.Image"), System.Drawing.Image)
		Me.cmdPartyPoker.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdPartyPoker.Location = New System.Drawing.Point(144, 64)
		Me.cmdPartyPoker.Name = "cmdPartyPoker"
		Me.cmdPartyPoker.Size = New System.Drawing.Size(72, 56)
		Me.cmdPartyPoker.TabIndex = 9
		Me.cmdPartyPoker.Text = "Scanner"
		Me.cmdPartyPoker.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'grpLogout
		'
		Me.grpLogout.Controls.Add(Me.lblLogout)
		Me.grpLogout.Controls.Add(Me.imgLogout)
		Me.grpLogout.Location = New System.Drawing.Point(8, 128)
		Me.grpLogout.Name = "grpLogout"
		Me.grpLogout.Size = New System.Drawing.Size(280, 96)
		Me.grpLogout.TabIndex = 10
		Me.grpLogout.TabStop = False
		Me.grpLogout.Text = "Log Out"
		'
		'lblLogout
		'
		Me.lblLogout.Location = New System.Drawing.Point(96, 16)
		Me.lblLogout.Name = "lblLogout"
		Me.lblLogout.Size = New System.Drawing.Size(176, 72)
		Me.lblLogout.TabIndex = 1
		Me.lblLogout.Text = "If you have finished your session, you can click the Key and log out.  Note: Any" & _
		" remaining time will be lost and no refunds can be given."
		'
		'imgLogout
		'
		Me.imgLogout.Image = CType(resources.GetObject("imgLogout.Image"), System.Drawing.Image)
		Me.imgLogout.Location = New System.Drawing.Point(10, 18)
		Me.imgLogout.Name = "imgLogout"
		Me.imgLogout.Size = New System.Drawing.Size(72, 64)
		Me.imgLogout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.imgLogout.TabIndex = 0
		Me.imgLogout.TabStop = False
		'
		'frmTimer
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(298, 232)
		Me.Controls.Add(Me.grpLogout)
		Me.Controls.Add(Me.cmdPartyPoker)
		Me.Controls.Add(Me.cmdExcel)
		Me.Controls.Add(Me.cmdWord)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Button1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(738, 685)
		Me.MaximizeBox = False
		Me.Name = "frmTimer"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Session Information"
		Me.TopMost = True
		Me.Frame2.ResumeLayout(False)
		Me.grpLogout.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
