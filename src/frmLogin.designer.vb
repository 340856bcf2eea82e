Option Strict Off
Option Explicit On

Partial Class frmLogin
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmKioskTimer = New System.Windows.Forms.Timer(Me.components)
        Me.fraAdminPW = New System.Windows.Forms.GroupBox
        Me.cmdGetPW = New System.Windows.Forms.Button
        Me.txtAdminPW = New System.Windows.Forms.TextBox
        Me.cmdAdminPW = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.sckTransfer = New AxDartSock.AxTcp
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.axMSComm1 = New AxMSCommLib.AxMSComm
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpAdminControls = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdAdd32Min = New System.Windows.Forms.Button
        Me.cmdAdd22Min = New System.Windows.Forms.Button
        Me.cmdAdd12Min = New System.Windows.Forms.Button
        Me.cmdRestoreSettings = New System.Windows.Forms.Button
        Me.cmdCloseKiosk = New System.Windows.Forms.Button
        Me.cmdMyComputer = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdAdd1Min = New System.Windows.Forms.Button
        Me.cmdLaunchIE = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdOpenComPort = New System.Windows.Forms.Button
        Me.cmdCloseComPort = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.tmKickMeter = New System.Timers.Timer
        Me.fraSystemBusy = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tmWaitSplash = New System.Windows.Forms.Timer(Me.components)
        Me.mediaPlayer1 = New AxWMPLib.AxWindowsMediaPlayer
        Me.tmPlayMovie = New System.Windows.Forms.Timer(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tmChangeURL = New System.Windows.Forms.Timer(Me.components)
        Me.AxWebBrowser2 = New AxSHDocVw.AxWebBrowser
        Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser
        Me.fraAdminPW.SuspendLayout()
        CType(Me.sckTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.axMSComm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAdminControls.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tmKickMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSystemBusy.SuspendLayout()
        CType(Me.mediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxWebBrowser2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmKioskTimer
        '
        Me.tmKioskTimer.Enabled = True
        Me.tmKioskTimer.Interval = 1000
        '
        'fraAdminPW
        '
        Me.fraAdminPW.BackColor = System.Drawing.SystemColors.Control
        Me.fraAdminPW.Controls.Add(Me.cmdGetPW)
        Me.fraAdminPW.Controls.Add(Me.txtAdminPW)
        Me.fraAdminPW.Controls.Add(Me.cmdAdminPW)
        Me.fraAdminPW.Controls.Add(Me.Label8)
        Me.fraAdminPW.Controls.Add(Me.sckTransfer)
        Me.fraAdminPW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAdminPW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAdminPW.Location = New System.Drawing.Point(768, 616)
        Me.fraAdminPW.Name = "fraAdminPW"
        Me.fraAdminPW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAdminPW.Size = New System.Drawing.Size(257, 81)
        Me.fraAdminPW.TabIndex = 36
        Me.fraAdminPW.TabStop = False
        Me.fraAdminPW.Text = "Administrator Override:"
        Me.fraAdminPW.Visible = False
        '
        'cmdGetPW
        '
        Me.cmdGetPW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGetPW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetPW.Location = New System.Drawing.Point(8, 48)
        Me.cmdGetPW.Name = "cmdGetPW"
        Me.cmdGetPW.Size = New System.Drawing.Size(88, 24)
        Me.cmdGetPW.TabIndex = 40
        Me.cmdGetPW.Text = "Send Req."
        '
        'txtAdminPW
        '
        Me.txtAdminPW.AcceptsReturn = True
        Me.txtAdminPW.AutoSize = False
        Me.txtAdminPW.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdminPW.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdminPW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdminPW.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdminPW.Location = New System.Drawing.Point(64, 23)
        Me.txtAdminPW.MaxLength = 100
        Me.txtAdminPW.Name = "txtAdminPW"
        Me.txtAdminPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAdminPW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdminPW.Size = New System.Drawing.Size(177, 19)
        Me.txtAdminPW.TabIndex = 23
        Me.txtAdminPW.Text = ""
        '
        'cmdAdminPW
        '
        Me.cmdAdminPW.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdminPW.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdminPW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdminPW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdminPW.Location = New System.Drawing.Point(160, 48)
        Me.cmdAdminPW.Name = "cmdAdminPW"
        Me.cmdAdminPW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdminPW.Size = New System.Drawing.Size(81, 25)
        Me.cmdAdminPW.TabIndex = 22
        Me.cmdAdminPW.Text = "&Ok"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(49, 17)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Pin:"
        '
        'sckTransfer
        '
        Me.sckTransfer.ContainingControl = Me
        Me.sckTransfer.Enabled = True
        Me.sckTransfer.Location = New System.Drawing.Point(8, -16)
        Me.sckTransfer.Name = "sckTransfer"
        Me.sckTransfer.OcxState = CType(resources.GetObject("sckTransfer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.sckTransfer.Size = New System.Drawing.Size(28, 28)
        Me.sckTransfer.TabIndex = 48
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Enabled = False
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1030, 720)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'Image1
        '
        Me.Image1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Image1.BackColor = System.Drawing.Color.White
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(880, 0)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(152, 112)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 38
        Me.Image1.TabStop = False
        Me.Image1.Visible = False
        '
        'axMSComm1
        '
        Me.axMSComm1.Enabled = True
        Me.axMSComm1.Location = New System.Drawing.Point(24, 248)
        Me.axMSComm1.Name = "axMSComm1"
        Me.axMSComm1.OcxState = CType(resources.GetObject("axMSComm1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axMSComm1.Size = New System.Drawing.Size(38, 38)
        Me.axMSComm1.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Navy
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 96)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "To use this kiosk please insert a coin into the white coin box. Prices are displa" & _
            "yed nearby."
        Me.Label1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(90, 632)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(155, 50)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 43
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(864, 648)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(8, 8)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 44
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(256, 632)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(440, 48)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Proud to be working in partnership to provide this Northgate Web Access kiosk"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Navy
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 24)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Instructions:"
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Navy
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 688)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1032, 32)
        Me.Label4.TabIndex = 47
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'grpAdminControls
        '
        Me.grpAdminControls.BackColor = System.Drawing.SystemColors.Window
        Me.grpAdminControls.Controls.Add(Me.GroupBox3)
        Me.grpAdminControls.Controls.Add(Me.PictureBox4)
        Me.grpAdminControls.Controls.Add(Me.GroupBox1)
        Me.grpAdminControls.Location = New System.Drawing.Point(0, 600)
        Me.grpAdminControls.Name = "grpAdminControls"
        Me.grpAdminControls.Size = New System.Drawing.Size(640, 128)
        Me.grpAdminControls.TabIndex = 49
        Me.grpAdminControls.TabStop = False
        Me.grpAdminControls.Text = "Administrator Controls"
        Me.grpAdminControls.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdAdd32Min)
        Me.GroupBox3.Controls.Add(Me.cmdAdd22Min)
        Me.GroupBox3.Controls.Add(Me.cmdAdd12Min)
        Me.GroupBox3.Controls.Add(Me.cmdRestoreSettings)
        Me.GroupBox3.Controls.Add(Me.cmdCloseKiosk)
        Me.GroupBox3.Controls.Add(Me.cmdMyComputer)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.cmdAdd1Min)
        Me.GroupBox3.Controls.Add(Me.cmdLaunchIE)
        Me.GroupBox3.Location = New System.Drawing.Point(96, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 104)
        Me.GroupBox3.TabIndex = 33
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "System / Testing"
        '
        'cmdAdd32Min
        '
        Me.cmdAdd32Min.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdAdd32Min.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd32Min.Location = New System.Drawing.Point(288, 16)
        Me.cmdAdd32Min.Name = "cmdAdd32Min"
        Me.cmdAdd32Min.Size = New System.Drawing.Size(96, 24)
        Me.cmdAdd32Min.TabIndex = 35
        Me.cmdAdd32Min.Text = "Add 32 Mins"
        '
        'cmdAdd22Min
        '
        Me.cmdAdd22Min.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdAdd22Min.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd22Min.Location = New System.Drawing.Point(192, 16)
        Me.cmdAdd22Min.Name = "cmdAdd22Min"
        Me.cmdAdd22Min.Size = New System.Drawing.Size(96, 24)
        Me.cmdAdd22Min.TabIndex = 34
        Me.cmdAdd22Min.Text = "Add 22 Mins"
        '
        'cmdAdd12Min
        '
        Me.cmdAdd12Min.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdAdd12Min.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd12Min.Location = New System.Drawing.Point(96, 16)
        Me.cmdAdd12Min.Name = "cmdAdd12Min"
        Me.cmdAdd12Min.Size = New System.Drawing.Size(96, 24)
        Me.cmdAdd12Min.TabIndex = 33
        Me.cmdAdd12Min.Text = "Add 12 Mins"
        '
        'cmdRestoreSettings
        '
        Me.cmdRestoreSettings.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdRestoreSettings.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdRestoreSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestoreSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestoreSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRestoreSettings.Location = New System.Drawing.Point(192, 64)
        Me.cmdRestoreSettings.Name = "cmdRestoreSettings"
        Me.cmdRestoreSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestoreSettings.Size = New System.Drawing.Size(96, 33)
        Me.cmdRestoreSettings.TabIndex = 32
        Me.cmdRestoreSettings.Text = "Restore Std. Settings"
        '
        'cmdCloseKiosk
        '
        Me.cmdCloseKiosk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseKiosk.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdCloseKiosk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCloseKiosk.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseKiosk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloseKiosk.Location = New System.Drawing.Point(0, 48)
        Me.cmdCloseKiosk.Name = "cmdCloseKiosk"
        Me.cmdCloseKiosk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseKiosk.Size = New System.Drawing.Size(96, 24)
        Me.cmdCloseKiosk.TabIndex = 31
        Me.cmdCloseKiosk.Text = "Close Kiosk"
        '
        'cmdMyComputer
        '
        Me.cmdMyComputer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdMyComputer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMyComputer.Location = New System.Drawing.Point(0, 72)
        Me.cmdMyComputer.Name = "cmdMyComputer"
        Me.cmdMyComputer.Size = New System.Drawing.Size(96, 24)
        Me.cmdMyComputer.TabIndex = 30
        Me.cmdMyComputer.Text = "My Computer"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(96, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 24)
        Me.Button1.TabIndex = 29
        Me.Button1.Text = "Reboot"
        '
        'cmdAdd1Min
        '
        Me.cmdAdd1Min.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdAdd1Min.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd1Min.Location = New System.Drawing.Point(0, 16)
        Me.cmdAdd1Min.Name = "cmdAdd1Min"
        Me.cmdAdd1Min.Size = New System.Drawing.Size(96, 24)
        Me.cmdAdd1Min.TabIndex = 28
        Me.cmdAdd1Min.Text = "Add 2 Mins"
        '
        'cmdLaunchIE
        '
        Me.cmdLaunchIE.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdLaunchIE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLaunchIE.Location = New System.Drawing.Point(96, 80)
        Me.cmdLaunchIE.Name = "cmdLaunchIE"
        Me.cmdLaunchIE.Size = New System.Drawing.Size(96, 16)
        Me.cmdLaunchIE.TabIndex = 27
        Me.cmdLaunchIE.Text = "Launch IE"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(16, 24)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(72, 72)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 31
        Me.PictureBox4.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdOpenComPort)
        Me.GroupBox1.Controls.Add(Me.cmdCloseComPort)
        Me.GroupBox1.Controls.Add(Me.lblVersion)
        Me.GroupBox1.Location = New System.Drawing.Point(488, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 104)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comm Port (Close to cash up)"
        '
        'cmdOpenComPort
        '
        Me.cmdOpenComPort.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdOpenComPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenComPort.Location = New System.Drawing.Point(88, 32)
        Me.cmdOpenComPort.Name = "cmdOpenComPort"
        Me.cmdOpenComPort.Size = New System.Drawing.Size(48, 40)
        Me.cmdOpenComPort.TabIndex = 24
        Me.cmdOpenComPort.Text = "Open Comm. Port"
        Me.cmdOpenComPort.Visible = False
        '
        'cmdCloseComPort
        '
        Me.cmdCloseComPort.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdCloseComPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloseComPort.Location = New System.Drawing.Point(24, 32)
        Me.cmdCloseComPort.Name = "cmdCloseComPort"
        Me.cmdCloseComPort.Size = New System.Drawing.Size(64, 40)
        Me.cmdCloseComPort.TabIndex = 23
        Me.cmdCloseComPort.Text = "Close Comm. Port"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(24, 80)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(128, 16)
        Me.lblVersion.TabIndex = 32
        Me.lblVersion.Text = "Version 7.2.2.7 Aug 2008"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(288, 176)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 240)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "System / Testing"
        '
        'tmKickMeter
        '
        Me.tmKickMeter.Enabled = True
        Me.tmKickMeter.Interval = 60000
        Me.tmKickMeter.SynchronizingObject = Me
        '
        'fraSystemBusy
        '
        Me.fraSystemBusy.BackColor = System.Drawing.Color.White
        Me.fraSystemBusy.Controls.Add(Me.Label5)
        Me.fraSystemBusy.Location = New System.Drawing.Point(136, 40)
        Me.fraSystemBusy.Name = "fraSystemBusy"
        Me.fraSystemBusy.Size = New System.Drawing.Size(816, 544)
        Me.fraSystemBusy.TabIndex = 50
        Me.fraSystemBusy.TabStop = False
        Me.fraSystemBusy.Text = "System Busy"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(784, 488)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "We are preparing the system for use.  Please do not insert any coins while you ca" & _
            "n see this message."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tmWaitSplash
        '
        Me.tmWaitSplash.Enabled = True
        Me.tmWaitSplash.Interval = 1000
        '
        'mediaPlayer1
        '
        Me.mediaPlayer1.Enabled = True
        Me.mediaPlayer1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.mediaPlayer1.Location = New System.Drawing.Point(0, 0)
        Me.mediaPlayer1.Name = "mediaPlayer1"
        Me.mediaPlayer1.OcxState = CType(resources.GetObject("mediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mediaPlayer1.Size = New System.Drawing.Size(1024, 680)
        Me.mediaPlayer1.TabIndex = 51
        Me.mediaPlayer1.TabStop = False
        Me.mediaPlayer1.Visible = False
        '
        'tmPlayMovie
        '
        Me.tmPlayMovie.Interval = 50000
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 720)
        Me.Splitter1.TabIndex = 53
        Me.Splitter1.TabStop = False
        '
        'tmChangeURL
        '
        Me.tmChangeURL.Enabled = True
        Me.tmChangeURL.Interval = 60000
        '
        'AxWebBrowser2
        '
        Me.AxWebBrowser2.Enabled = True
        Me.AxWebBrowser2.Location = New System.Drawing.Point(0, 128)
        Me.AxWebBrowser2.OcxState = CType(resources.GetObject("AxWebBrowser2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser2.Size = New System.Drawing.Size(1032, 344)
        Me.AxWebBrowser2.TabIndex = 54
        '
        'AxWebBrowser1
        '
        Me.AxWebBrowser1.Enabled = True
        Me.AxWebBrowser1.Location = New System.Drawing.Point(0, 128)
        Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser1.Size = New System.Drawing.Size(1032, 344)
        Me.AxWebBrowser1.TabIndex = 55
        '
        'frmLogin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1030, 720)
        Me.ControlBox = False
        Me.Controls.Add(Me.AxWebBrowser1)
        Me.Controls.Add(Me.AxWebBrowser2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.grpAdminControls)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.axMSComm1)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.fraAdminPW)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.mediaPlayer1)
        Me.Controls.Add(Me.fraSystemBusy)
        Me.Controls.Add(Me.GroupBox2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(9, 26)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.Opacity = 0.75
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KioskControl Login"
        Me.fraAdminPW.ResumeLayout(False)
        CType(Me.sckTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.axMSComm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdminControls.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.tmKickMeter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSystemBusy.ResumeLayout(False)
        CType(Me.mediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxWebBrowser2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents tmKioskTimer As System.Windows.Forms.Timer
    Public WithEvents fraAdminPW As System.Windows.Forms.GroupBox
    Public WithEvents txtAdminPW As System.Windows.Forms.TextBox
    Public WithEvents cmdAdminPW As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents axMSComm1 As AxMSCommLib.AxMSComm
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents sckTransfer As AxDartSock.AxTcp
    Friend WithEvents grpAdminControls As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOpenComPort As System.Windows.Forms.Button
    Friend WithEvents cmdCloseComPort As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdd1Min As System.Windows.Forms.Button
    Friend WithEvents cmdLaunchIE As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdMyComputer As System.Windows.Forms.Button
    Public WithEvents cmdCloseKiosk As System.Windows.Forms.Button
    Public WithEvents cmdRestoreSettings As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cmdGetPW As System.Windows.Forms.Button
    Friend WithEvents fraSystemBusy As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tmWaitSplash As System.Windows.Forms.Timer
    Friend WithEvents tmKickMeter As System.Timers.Timer
    Friend WithEvents mediaPlayer1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents tmPlayMovie As System.Windows.Forms.Timer
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tmChangeURL As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents AxWebBrowser2 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents cmdAdd12Min As System.Windows.Forms.Button
    Friend WithEvents cmdAdd22Min As System.Windows.Forms.Button
    Friend WithEvents cmdAdd32Min As System.Windows.Forms.Button
#End Region
End Class
