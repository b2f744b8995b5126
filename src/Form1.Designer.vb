Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TextSCStatus = New System.Windows.Forms.TextBox()
        Me.btnSCConnect = New System.Windows.Forms.Button()
        Me.btnCOM1swap = New System.Windows.Forms.Button()
        Me.btnCOM1set = New System.Windows.Forms.Button()
        Me.TextCOM1S = New System.Windows.Forms.TextBox()
        Me.btnTransponder1 = New System.Windows.Forms.Button()
        Me.btnGPS = New System.Windows.Forms.Button()
        Me.TextRU1Return = New System.Windows.Forms.TextBox()
        Me.btnCOMDisc = New System.Windows.Forms.Button()
        Me.SerialTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPortRU1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TextBoxInfo = New System.Windows.Forms.TextBox()
        Me.PanelCOM1NAV1 = New System.Windows.Forms.Panel()
        Me.btnNAV1swap = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextDME1Speed = New System.Windows.Forms.TextBox()
        Me.TextDME1Dist = New System.Windows.Forms.TextBox()
        Me.LabelNAV1 = New System.Windows.Forms.Label()
        Me.TextCOM1A = New System.Windows.Forms.TextBox()
        Me.TextNAV1S = New System.Windows.Forms.TextBox()
        Me.LabelCOM1 = New System.Windows.Forms.Label()
        Me.TextNAV1A = New System.Windows.Forms.TextBox()
        Me.btnPauseToggle = New System.Windows.Forms.Button()
        Me.PanelTransponder = New System.Windows.Forms.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnTransponder3 = New System.Windows.Forms.Button()
        Me.btnTransponder2 = New System.Windows.Forms.Button()
        Me.TextXPonder = New System.Windows.Forms.TextBox()
        Me.ConnectFSXTimer = New System.Windows.Forms.Timer(Me.components)
        Me.chkSCConnectAuto = New System.Windows.Forms.CheckBox()
        Me.chkCOMAuto = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkOpenMinimized = New System.Windows.Forms.CheckBox()
        Me.FormMinimizeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TextPlaneLongitude = New System.Windows.Forms.TextBox()
        Me.TextPlaneLatitude = New System.Windows.Forms.TextBox()
        Me.TextPlaneAltitude = New System.Windows.Forms.TextBox()
        Me.TextGPSGndTrueTrack = New System.Windows.Forms.TextBox()
        Me.TextGPSGroundSpeed = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextPlaneHeadingTrue = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextPlanePitch = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextPlaneBank = New System.Windows.Forms.TextBox()
        Me.GPSTimer = New System.Windows.Forms.Timer(Me.components)
        Me.chkGPSEnabled = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnNAV2swap = New System.Windows.Forms.Button()
        Me.TextDME2Speed = New System.Windows.Forms.TextBox()
        Me.TextDME2Dist = New System.Windows.Forms.TextBox()
        Me.LabelNAV2 = New System.Windows.Forms.Label()
        Me.TextCOM2A = New System.Windows.Forms.TextBox()
        Me.TextNAV2S = New System.Windows.Forms.TextBox()
        Me.LabelCOM2 = New System.Windows.Forms.Label()
        Me.TextNAV2A = New System.Windows.Forms.TextBox()
        Me.btnCOM2swap = New System.Windows.Forms.Button()
        Me.btnCOM2set = New System.Windows.Forms.Button()
        Me.TextCOM2S = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RefreshDataTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cmbUpdateType = New System.Windows.Forms.ComboBox()
        Me.DomainPeriodDivider = New System.Windows.Forms.DomainUpDown()
        Me.DomainBrightness = New System.Windows.Forms.DomainUpDown()
        Me.cmbCOM1st = New System.Windows.Forms.ComboBox()
        Me.cmbCOM2nd = New System.Windows.Forms.ComboBox()
        Me.ConnectCOMTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblCN1 = New System.Windows.Forms.Label()
        Me.lblCN2 = New System.Windows.Forms.Label()
        Me.SerialPortRU2 = New System.IO.Ports.SerialPort(Me.components)
        Me.TextRU2Return = New System.Windows.Forms.TextBox()
        Me.chkElecMaster = New System.Windows.Forms.CheckBox()
        Me.chkAvionicsMaster = New System.Windows.Forms.CheckBox()
        Me.chkAvionicsCkt = New System.Windows.Forms.CheckBox()
        Me.cmbRU1 = New System.Windows.Forms.ComboBox()
        Me.cmbRU2 = New System.Windows.Forms.ComboBox()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TextPPTesting = New System.Windows.Forms.TextBox()
        Me.PanelCOM1NAV1.SuspendLayout()
        Me.PanelTransponder.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextSCStatus
        '
        Me.TextSCStatus.Location = New System.Drawing.Point(12, 30)
        Me.TextSCStatus.Name = "TextSCStatus"
        Me.TextSCStatus.Size = New System.Drawing.Size(240, 20)
        Me.TextSCStatus.TabIndex = 0
        Me.TextSCStatus.Text = "TextSCStatus"
        '
        'btnSCConnect
        '
        Me.btnSCConnect.Location = New System.Drawing.Point(252, 30)
        Me.btnSCConnect.Name = "btnSCConnect"
        Me.btnSCConnect.Size = New System.Drawing.Size(120, 25)
        Me.btnSCConnect.TabIndex = 1
        Me.btnSCConnect.Text = "Simconnect ON/OFF"
        Me.btnSCConnect.UseVisualStyleBackColor = True
        '
        'btnCOM1swap
        '
        Me.btnCOM1swap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCOM1swap.Location = New System.Drawing.Point(66, 36)
        Me.btnCOM1swap.Name = "btnCOM1swap"
        Me.btnCOM1swap.Size = New System.Drawing.Size(36, 24)
        Me.btnCOM1swap.TabIndex = 9
        Me.btnCOM1swap.Text = "<-->"
        Me.btnCOM1swap.UseVisualStyleBackColor = False
        '
        'btnCOM1set
        '
        Me.btnCOM1set.Location = New System.Drawing.Point(114, 36)
        Me.btnCOM1set.Name = "btnCOM1set"
        Me.btnCOM1set.Size = New System.Drawing.Size(48, 25)
        Me.btnCOM1set.TabIndex = 11
        Me.btnCOM1set.Text = "118.75"
        Me.btnCOM1set.UseVisualStyleBackColor = False
        '
        'TextCOM1S
        '
        Me.TextCOM1S.BackColor = System.Drawing.Color.Black
        Me.TextCOM1S.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCOM1S.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCOM1S.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextCOM1S.Location = New System.Drawing.Point(84, 6)
        Me.TextCOM1S.Name = "TextCOM1S"
        Me.TextCOM1S.ReadOnly = True
        Me.TextCOM1S.Size = New System.Drawing.Size(78, 29)
        Me.TextCOM1S.TabIndex = 10
        Me.TextCOM1S.Text = "0.000"
        Me.TextCOM1S.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnTransponder1
        '
        Me.btnTransponder1.Location = New System.Drawing.Point(174, 6)
        Me.btnTransponder1.Name = "btnTransponder1"
        Me.btnTransponder1.Size = New System.Drawing.Size(24, 24)
        Me.btnTransponder1.TabIndex = 13
        Me.btnTransponder1.Text = "1"
        Me.btnTransponder1.UseVisualStyleBackColor = True
        '
        'btnGPS
        '
        Me.btnGPS.Location = New System.Drawing.Point(486, 354)
        Me.btnGPS.Name = "btnGPS"
        Me.btnGPS.Size = New System.Drawing.Size(72, 23)
        Me.btnGPS.TabIndex = 26
        Me.btnGPS.Text = "GPS"
        Me.btnGPS.UseVisualStyleBackColor = True
        '
        'TextRU1Return
        '
        Me.TextRU1Return.Location = New System.Drawing.Point(444, 60)
        Me.TextRU1Return.Name = "TextRU1Return"
        Me.TextRU1Return.Size = New System.Drawing.Size(144, 20)
        Me.TextRU1Return.TabIndex = 30
        Me.TextRU1Return.Text = "TextRU1Return"
        '
        'btnCOMDisc
        '
        Me.btnCOMDisc.Location = New System.Drawing.Point(264, 66)
        Me.btnCOMDisc.Name = "btnCOMDisc"
        Me.btnCOMDisc.Size = New System.Drawing.Size(30, 24)
        Me.btnCOMDisc.TabIndex = 31
        Me.btnCOMDisc.Text = "btnCOMaDisc"
        Me.btnCOMDisc.UseVisualStyleBackColor = True
        '
        'SerialPortRU1
        '
        Me.SerialPortRU1.BaudRate = 115200
        '
        'TextBoxInfo
        '
        Me.TextBoxInfo.Location = New System.Drawing.Point(12, 54)
        Me.TextBoxInfo.Name = "TextBoxInfo"
        Me.TextBoxInfo.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxInfo.TabIndex = 32
        Me.TextBoxInfo.Text = "TextBoxInfo"
        '
        'PanelCOM1NAV1
        '
        Me.PanelCOM1NAV1.BackColor = System.Drawing.Color.Gray
        Me.PanelCOM1NAV1.Controls.Add(Me.btnNAV1swap)
        Me.PanelCOM1NAV1.Controls.Add(Me.Button3)
        Me.PanelCOM1NAV1.Controls.Add(Me.TextDME1Speed)
        Me.PanelCOM1NAV1.Controls.Add(Me.TextDME1Dist)
        Me.PanelCOM1NAV1.Controls.Add(Me.LabelNAV1)
        Me.PanelCOM1NAV1.Controls.Add(Me.TextCOM1A)
        Me.PanelCOM1NAV1.Controls.Add(Me.TextNAV1S)
        Me.PanelCOM1NAV1.Controls.Add(Me.LabelCOM1)
        Me.PanelCOM1NAV1.Controls.Add(Me.TextNAV1A)
        Me.PanelCOM1NAV1.Controls.Add(Me.btnCOM1swap)
        Me.PanelCOM1NAV1.Controls.Add(Me.btnCOM1set)
        Me.PanelCOM1NAV1.Controls.Add(Me.TextCOM1S)
        Me.PanelCOM1NAV1.Location = New System.Drawing.Point(12, 114)
        Me.PanelCOM1NAV1.Name = "PanelCOM1NAV1"
        Me.PanelCOM1NAV1.Size = New System.Drawing.Size(336, 84)
        Me.PanelCOM1NAV1.TabIndex = 33
        '
        'btnNAV1swap
        '
        Me.btnNAV1swap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnNAV1swap.Location = New System.Drawing.Point(234, 36)
        Me.btnNAV1swap.Name = "btnNAV1swap"
        Me.btnNAV1swap.Size = New System.Drawing.Size(36, 24)
        Me.btnNAV1swap.TabIndex = 91
        Me.btnNAV1swap.Text = "<-->"
        Me.btnNAV1swap.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(234, 36)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(36, 24)
        Me.Button3.TabIndex = 92
        Me.Button3.Text = "<-->"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'TextDME1Speed
        '
        Me.TextDME1Speed.Location = New System.Drawing.Point(276, 60)
        Me.TextDME1Speed.Name = "TextDME1Speed"
        Me.TextDME1Speed.Size = New System.Drawing.Size(54, 20)
        Me.TextDME1Speed.TabIndex = 90
        '
        'TextDME1Dist
        '
        Me.TextDME1Dist.Location = New System.Drawing.Point(276, 42)
        Me.TextDME1Dist.Name = "TextDME1Dist"
        Me.TextDME1Dist.Size = New System.Drawing.Size(54, 20)
        Me.TextDME1Dist.TabIndex = 89
        Me.TextDME1Dist.Text = "---"
        '
        'LabelNAV1
        '
        Me.LabelNAV1.AutoSize = True
        Me.LabelNAV1.ForeColor = System.Drawing.Color.White
        Me.LabelNAV1.Location = New System.Drawing.Point(174, 36)
        Me.LabelNAV1.Name = "LabelNAV1"
        Me.LabelNAV1.Size = New System.Drawing.Size(35, 13)
        Me.LabelNAV1.TabIndex = 88
        Me.LabelNAV1.Text = "NAV1"
        '
        'TextCOM1A
        '
        Me.TextCOM1A.BackColor = System.Drawing.Color.Black
        Me.TextCOM1A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCOM1A.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCOM1A.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextCOM1A.Location = New System.Drawing.Point(6, 6)
        Me.TextCOM1A.Name = "TextCOM1A"
        Me.TextCOM1A.ReadOnly = True
        Me.TextCOM1A.Size = New System.Drawing.Size(78, 29)
        Me.TextCOM1A.TabIndex = 87
        Me.TextCOM1A.Text = "0.000"
        Me.TextCOM1A.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextNAV1S
        '
        Me.TextNAV1S.BackColor = System.Drawing.Color.Black
        Me.TextNAV1S.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextNAV1S.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNAV1S.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextNAV1S.Location = New System.Drawing.Point(252, 6)
        Me.TextNAV1S.Name = "TextNAV1S"
        Me.TextNAV1S.ReadOnly = True
        Me.TextNAV1S.Size = New System.Drawing.Size(78, 29)
        Me.TextNAV1S.TabIndex = 86
        Me.TextNAV1S.Text = "0.000"
        Me.TextNAV1S.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelCOM1
        '
        Me.LabelCOM1.AutoSize = True
        Me.LabelCOM1.ForeColor = System.Drawing.Color.White
        Me.LabelCOM1.Location = New System.Drawing.Point(6, 36)
        Me.LabelCOM1.Name = "LabelCOM1"
        Me.LabelCOM1.Size = New System.Drawing.Size(37, 13)
        Me.LabelCOM1.TabIndex = 34
        Me.LabelCOM1.Text = "COM1"
        '
        'TextNAV1A
        '
        Me.TextNAV1A.BackColor = System.Drawing.Color.Black
        Me.TextNAV1A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextNAV1A.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNAV1A.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextNAV1A.Location = New System.Drawing.Point(174, 6)
        Me.TextNAV1A.Name = "TextNAV1A"
        Me.TextNAV1A.ReadOnly = True
        Me.TextNAV1A.Size = New System.Drawing.Size(78, 29)
        Me.TextNAV1A.TabIndex = 85
        Me.TextNAV1A.Text = "0.000"
        Me.TextNAV1A.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnPauseToggle
        '
        Me.btnPauseToggle.Location = New System.Drawing.Point(372, 354)
        Me.btnPauseToggle.Name = "btnPauseToggle"
        Me.btnPauseToggle.Size = New System.Drawing.Size(72, 24)
        Me.btnPauseToggle.TabIndex = 34
        Me.btnPauseToggle.Text = "Pause"
        Me.btnPauseToggle.UseVisualStyleBackColor = True
        '
        'PanelTransponder
        '
        Me.PanelTransponder.BackColor = System.Drawing.Color.Gray
        Me.PanelTransponder.Controls.Add(Me.Button10)
        Me.PanelTransponder.Controls.Add(Me.Button11)
        Me.PanelTransponder.Controls.Add(Me.Button8)
        Me.PanelTransponder.Controls.Add(Me.Button9)
        Me.PanelTransponder.Controls.Add(Me.Button6)
        Me.PanelTransponder.Controls.Add(Me.Button7)
        Me.PanelTransponder.Controls.Add(Me.Button5)
        Me.PanelTransponder.Controls.Add(Me.Button4)
        Me.PanelTransponder.Controls.Add(Me.btnTransponder3)
        Me.PanelTransponder.Controls.Add(Me.btnTransponder2)
        Me.PanelTransponder.Controls.Add(Me.TextXPonder)
        Me.PanelTransponder.Controls.Add(Me.btnTransponder1)
        Me.PanelTransponder.Location = New System.Drawing.Point(12, 294)
        Me.PanelTransponder.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTransponder.Name = "PanelTransponder"
        Me.PanelTransponder.Size = New System.Drawing.Size(336, 78)
        Me.PanelTransponder.TabIndex = 35
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(90, 60)
        Me.Button10.Margin = New System.Windows.Forms.Padding(0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(18, 18)
        Me.Button10.TabIndex = 46
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(90, 42)
        Me.Button11.Margin = New System.Windows.Forms.Padding(0)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(18, 18)
        Me.Button11.TabIndex = 45
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(72, 60)
        Me.Button8.Margin = New System.Windows.Forms.Padding(0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(18, 18)
        Me.Button8.TabIndex = 44
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(72, 42)
        Me.Button9.Margin = New System.Windows.Forms.Padding(0)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(18, 18)
        Me.Button9.TabIndex = 43
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(54, 60)
        Me.Button6.Margin = New System.Windows.Forms.Padding(0)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(18, 18)
        Me.Button6.TabIndex = 42
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(54, 42)
        Me.Button7.Margin = New System.Windows.Forms.Padding(0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(18, 18)
        Me.Button7.TabIndex = 41
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(36, 60)
        Me.Button5.Margin = New System.Windows.Forms.Padding(0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(18, 18)
        Me.Button5.TabIndex = 40
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(36, 42)
        Me.Button4.Margin = New System.Windows.Forms.Padding(0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(18, 18)
        Me.Button4.TabIndex = 39
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnTransponder3
        '
        Me.btnTransponder3.Location = New System.Drawing.Point(222, 6)
        Me.btnTransponder3.Name = "btnTransponder3"
        Me.btnTransponder3.Size = New System.Drawing.Size(24, 24)
        Me.btnTransponder3.TabIndex = 38
        Me.btnTransponder3.Text = "3"
        Me.btnTransponder3.UseVisualStyleBackColor = True
        '
        'btnTransponder2
        '
        Me.btnTransponder2.Location = New System.Drawing.Point(198, 6)
        Me.btnTransponder2.Name = "btnTransponder2"
        Me.btnTransponder2.Size = New System.Drawing.Size(24, 24)
        Me.btnTransponder2.TabIndex = 37
        Me.btnTransponder2.Text = "2"
        Me.btnTransponder2.UseVisualStyleBackColor = True
        '
        'TextXPonder
        '
        Me.TextXPonder.BackColor = System.Drawing.Color.Black
        Me.TextXPonder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextXPonder.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextXPonder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextXPonder.Location = New System.Drawing.Point(6, 6)
        Me.TextXPonder.Margin = New System.Windows.Forms.Padding(0)
        Me.TextXPonder.Name = "TextXPonder"
        Me.TextXPonder.Size = New System.Drawing.Size(126, 40)
        Me.TextXPonder.TabIndex = 36
        Me.TextXPonder.Text = "1200"
        Me.TextXPonder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ConnectFSXTimer
        '
        Me.ConnectFSXTimer.Interval = 2000
        '
        'chkSCConnectAuto
        '
        Me.chkSCConnectAuto.AutoSize = True
        Me.chkSCConnectAuto.Location = New System.Drawing.Point(204, 12)
        Me.chkSCConnectAuto.Name = "chkSCConnectAuto"
        Me.chkSCConnectAuto.Size = New System.Drawing.Size(71, 17)
        Me.chkSCConnectAuto.TabIndex = 48
        Me.chkSCConnectAuto.Text = "Auto FSX"
        Me.chkSCConnectAuto.UseVisualStyleBackColor = True
        '
        'chkCOMAuto
        '
        Me.chkCOMAuto.AutoSize = True
        Me.chkCOMAuto.Location = New System.Drawing.Point(486, 12)
        Me.chkCOMAuto.Name = "chkCOMAuto"
        Me.chkCOMAuto.Size = New System.Drawing.Size(48, 17)
        Me.chkCOMAuto.TabIndex = 49
        Me.chkCOMAuto.Text = "Auto"
        Me.chkCOMAuto.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(396, 6)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(84, 19)
        Me.TextBox1.TabIndex = 50
        Me.TextBox1.Text = "COM Port"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(12, 6)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(138, 19)
        Me.TextBox3.TabIndex = 51
        Me.TextBox3.Text = "SIMRadio"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipText = "Balloon"
        Me.NotifyIcon1.BalloonTipTitle = "Balloon Title"
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "SIMRadio"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(93, 26)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'chkOpenMinimized
        '
        Me.chkOpenMinimized.AutoSize = True
        Me.chkOpenMinimized.Location = New System.Drawing.Point(288, 12)
        Me.chkOpenMinimized.Name = "chkOpenMinimized"
        Me.chkOpenMinimized.Size = New System.Drawing.Size(72, 17)
        Me.chkOpenMinimized.TabIndex = 53
        Me.chkOpenMinimized.Text = "Open Min"
        Me.chkOpenMinimized.UseVisualStyleBackColor = True
        '
        'TextPlaneLongitude
        '
        Me.TextPlaneLongitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPlaneLongitude.Location = New System.Drawing.Point(96, 36)
        Me.TextPlaneLongitude.Name = "TextPlaneLongitude"
        Me.TextPlaneLongitude.ReadOnly = True
        Me.TextPlaneLongitude.Size = New System.Drawing.Size(78, 20)
        Me.TextPlaneLongitude.TabIndex = 60
        Me.TextPlaneLongitude.Tag = ""
        '
        'TextPlaneLatitude
        '
        Me.TextPlaneLatitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPlaneLatitude.Location = New System.Drawing.Point(96, 60)
        Me.TextPlaneLatitude.Name = "TextPlaneLatitude"
        Me.TextPlaneLatitude.ReadOnly = True
        Me.TextPlaneLatitude.Size = New System.Drawing.Size(78, 20)
        Me.TextPlaneLatitude.TabIndex = 61
        Me.TextPlaneLatitude.Tag = ""
        '
        'TextPlaneAltitude
        '
        Me.TextPlaneAltitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPlaneAltitude.Location = New System.Drawing.Point(96, 84)
        Me.TextPlaneAltitude.Name = "TextPlaneAltitude"
        Me.TextPlaneAltitude.ReadOnly = True
        Me.TextPlaneAltitude.Size = New System.Drawing.Size(78, 20)
        Me.TextPlaneAltitude.TabIndex = 62
        Me.TextPlaneAltitude.Tag = ""
        '
        'TextGPSGndTrueTrack
        '
        Me.TextGPSGndTrueTrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextGPSGndTrueTrack.Location = New System.Drawing.Point(96, 108)
        Me.TextGPSGndTrueTrack.Name = "TextGPSGndTrueTrack"
        Me.TextGPSGndTrueTrack.ReadOnly = True
        Me.TextGPSGndTrueTrack.Size = New System.Drawing.Size(78, 20)
        Me.TextGPSGndTrueTrack.TabIndex = 63
        Me.TextGPSGndTrueTrack.Tag = ""
        '
        'TextGPSGroundSpeed
        '
        Me.TextGPSGroundSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextGPSGroundSpeed.Location = New System.Drawing.Point(96, 132)
        Me.TextGPSGroundSpeed.Name = "TextGPSGroundSpeed"
        Me.TextGPSGroundSpeed.ReadOnly = True
        Me.TextGPSGroundSpeed.Size = New System.Drawing.Size(78, 20)
        Me.TextGPSGroundSpeed.TabIndex = 64
        Me.TextGPSGroundSpeed.Tag = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Longitude"
        '
        'lblLatitude
        '
        Me.lblLatitude.AutoSize = True
        Me.lblLatitude.Location = New System.Drawing.Point(12, 60)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(45, 13)
        Me.lblLatitude.TabIndex = 66
        Me.lblLatitude.Text = "Latitude"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Altitude"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "GPSGndTrack"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "GPSGndSpeed"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 156)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 13)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "PlaneHeading"
        '
        'TextPlaneHeadingTrue
        '
        Me.TextPlaneHeadingTrue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPlaneHeadingTrue.Location = New System.Drawing.Point(96, 156)
        Me.TextPlaneHeadingTrue.Name = "TextPlaneHeadingTrue"
        Me.TextPlaneHeadingTrue.ReadOnly = True
        Me.TextPlaneHeadingTrue.Size = New System.Drawing.Size(78, 20)
        Me.TextPlaneHeadingTrue.TabIndex = 70
        Me.TextPlaneHeadingTrue.Tag = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 180)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 13)
        Me.Label13.TabIndex = 73
        Me.Label13.Text = "PlanePitch"
        '
        'TextPlanePitch
        '
        Me.TextPlanePitch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPlanePitch.Location = New System.Drawing.Point(96, 180)
        Me.TextPlanePitch.Name = "TextPlanePitch"
        Me.TextPlanePitch.ReadOnly = True
        Me.TextPlanePitch.Size = New System.Drawing.Size(78, 20)
        Me.TextPlanePitch.TabIndex = 72
        Me.TextPlanePitch.Tag = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 204)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 13)
        Me.Label14.TabIndex = 75
        Me.Label14.Text = "PlaneBank"
        '
        'TextPlaneBank
        '
        Me.TextPlaneBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPlaneBank.Location = New System.Drawing.Point(96, 204)
        Me.TextPlaneBank.Name = "TextPlaneBank"
        Me.TextPlaneBank.ReadOnly = True
        Me.TextPlaneBank.Size = New System.Drawing.Size(78, 20)
        Me.TextPlaneBank.TabIndex = 74
        Me.TextPlaneBank.Tag = ""
        '
        'GPSTimer
        '
        Me.GPSTimer.Enabled = True
        Me.GPSTimer.Interval = 900
        '
        'chkGPSEnabled
        '
        Me.chkGPSEnabled.AutoSize = True
        Me.chkGPSEnabled.Location = New System.Drawing.Point(114, 12)
        Me.chkGPSEnabled.Name = "chkGPSEnabled"
        Me.chkGPSEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chkGPSEnabled.TabIndex = 76
        Me.chkGPSEnabled.Text = "Enabled"
        Me.chkGPSEnabled.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(12, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 13)
        Me.Label16.TabIndex = 81
        Me.Label16.Text = "ForeFlight Intfc"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Controls.Add(Me.btnNAV2swap)
        Me.Panel1.Controls.Add(Me.TextDME2Speed)
        Me.Panel1.Controls.Add(Me.TextDME2Dist)
        Me.Panel1.Controls.Add(Me.LabelNAV2)
        Me.Panel1.Controls.Add(Me.TextCOM2A)
        Me.Panel1.Controls.Add(Me.TextNAV2S)
        Me.Panel1.Controls.Add(Me.LabelCOM2)
        Me.Panel1.Controls.Add(Me.TextNAV2A)
        Me.Panel1.Controls.Add(Me.btnCOM2swap)
        Me.Panel1.Controls.Add(Me.btnCOM2set)
        Me.Panel1.Controls.Add(Me.TextCOM2S)
        Me.Panel1.Location = New System.Drawing.Point(12, 204)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(336, 84)
        Me.Panel1.TabIndex = 82
        '
        'btnNAV2swap
        '
        Me.btnNAV2swap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnNAV2swap.Location = New System.Drawing.Point(234, 36)
        Me.btnNAV2swap.Name = "btnNAV2swap"
        Me.btnNAV2swap.Size = New System.Drawing.Size(36, 24)
        Me.btnNAV2swap.TabIndex = 93
        Me.btnNAV2swap.Text = "<-->"
        Me.btnNAV2swap.UseVisualStyleBackColor = False
        '
        'TextDME2Speed
        '
        Me.TextDME2Speed.Location = New System.Drawing.Point(276, 60)
        Me.TextDME2Speed.Name = "TextDME2Speed"
        Me.TextDME2Speed.Size = New System.Drawing.Size(54, 20)
        Me.TextDME2Speed.TabIndex = 92
        '
        'TextDME2Dist
        '
        Me.TextDME2Dist.Location = New System.Drawing.Point(276, 42)
        Me.TextDME2Dist.Name = "TextDME2Dist"
        Me.TextDME2Dist.Size = New System.Drawing.Size(54, 20)
        Me.TextDME2Dist.TabIndex = 91
        '
        'LabelNAV2
        '
        Me.LabelNAV2.AutoSize = True
        Me.LabelNAV2.ForeColor = System.Drawing.Color.White
        Me.LabelNAV2.Location = New System.Drawing.Point(174, 36)
        Me.LabelNAV2.Name = "LabelNAV2"
        Me.LabelNAV2.Size = New System.Drawing.Size(35, 13)
        Me.LabelNAV2.TabIndex = 88
        Me.LabelNAV2.Text = "NAV2"
        '
        'TextCOM2A
        '
        Me.TextCOM2A.BackColor = System.Drawing.Color.Black
        Me.TextCOM2A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCOM2A.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCOM2A.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextCOM2A.Location = New System.Drawing.Point(6, 6)
        Me.TextCOM2A.Name = "TextCOM2A"
        Me.TextCOM2A.ReadOnly = True
        Me.TextCOM2A.Size = New System.Drawing.Size(78, 29)
        Me.TextCOM2A.TabIndex = 87
        Me.TextCOM2A.Text = "0.000"
        Me.TextCOM2A.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextNAV2S
        '
        Me.TextNAV2S.BackColor = System.Drawing.Color.Black
        Me.TextNAV2S.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextNAV2S.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNAV2S.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextNAV2S.Location = New System.Drawing.Point(252, 6)
        Me.TextNAV2S.Name = "TextNAV2S"
        Me.TextNAV2S.ReadOnly = True
        Me.TextNAV2S.Size = New System.Drawing.Size(78, 29)
        Me.TextNAV2S.TabIndex = 86
        Me.TextNAV2S.Text = "0.000"
        Me.TextNAV2S.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelCOM2
        '
        Me.LabelCOM2.AutoSize = True
        Me.LabelCOM2.ForeColor = System.Drawing.Color.White
        Me.LabelCOM2.Location = New System.Drawing.Point(6, 36)
        Me.LabelCOM2.Name = "LabelCOM2"
        Me.LabelCOM2.Size = New System.Drawing.Size(37, 13)
        Me.LabelCOM2.TabIndex = 34
        Me.LabelCOM2.Text = "COM2"
        '
        'TextNAV2A
        '
        Me.TextNAV2A.BackColor = System.Drawing.Color.Black
        Me.TextNAV2A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextNAV2A.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNAV2A.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextNAV2A.Location = New System.Drawing.Point(174, 6)
        Me.TextNAV2A.Name = "TextNAV2A"
        Me.TextNAV2A.ReadOnly = True
        Me.TextNAV2A.Size = New System.Drawing.Size(78, 29)
        Me.TextNAV2A.TabIndex = 85
        Me.TextNAV2A.Text = "0.000"
        Me.TextNAV2A.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCOM2swap
        '
        Me.btnCOM2swap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCOM2swap.Location = New System.Drawing.Point(66, 36)
        Me.btnCOM2swap.Name = "btnCOM2swap"
        Me.btnCOM2swap.Size = New System.Drawing.Size(36, 24)
        Me.btnCOM2swap.TabIndex = 9
        Me.btnCOM2swap.Text = "<-->"
        Me.btnCOM2swap.UseVisualStyleBackColor = False
        '
        'btnCOM2set
        '
        Me.btnCOM2set.Location = New System.Drawing.Point(114, 36)
        Me.btnCOM2set.Name = "btnCOM2set"
        Me.btnCOM2set.Size = New System.Drawing.Size(48, 25)
        Me.btnCOM2set.TabIndex = 11
        Me.btnCOM2set.Text = "119.50"
        Me.btnCOM2set.UseVisualStyleBackColor = False
        '
        'TextCOM2S
        '
        Me.TextCOM2S.BackColor = System.Drawing.Color.Black
        Me.TextCOM2S.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCOM2S.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCOM2S.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextCOM2S.Location = New System.Drawing.Point(84, 6)
        Me.TextCOM2S.Name = "TextCOM2S"
        Me.TextCOM2S.ReadOnly = True
        Me.TextCOM2S.Size = New System.Drawing.Size(78, 29)
        Me.TextCOM2S.TabIndex = 10
        Me.TextCOM2S.Text = "0.000"
        Me.TextCOM2S.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.TextPlaneLongitude)
        Me.Panel2.Controls.Add(Me.TextPlaneLatitude)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.TextPlaneAltitude)
        Me.Panel2.Controls.Add(Me.chkGPSEnabled)
        Me.Panel2.Controls.Add(Me.TextGPSGndTrueTrack)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.TextGPSGroundSpeed)
        Me.Panel2.Controls.Add(Me.TextPlaneBank)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.lblLatitude)
        Me.Panel2.Controls.Add(Me.TextPlanePitch)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.TextPlaneHeadingTrue)
        Me.Panel2.Location = New System.Drawing.Point(372, 120)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(186, 228)
        Me.Panel2.TabIndex = 83
        '
        'RefreshDataTimer
        '
        Me.RefreshDataTimer.Interval = 5000
        '
        'cmbUpdateType
        '
        Me.cmbUpdateType.FormattingEnabled = True
        Me.cmbUpdateType.Items.AddRange(New Object() {"VISUAL_FRAME", "SIM_FRAME", "PER_SECOND"})
        Me.cmbUpdateType.Location = New System.Drawing.Point(12, 78)
        Me.cmbUpdateType.Name = "cmbUpdateType"
        Me.cmbUpdateType.Size = New System.Drawing.Size(102, 21)
        Me.cmbUpdateType.TabIndex = 87
        '
        'DomainPeriodDivider
        '
        Me.DomainPeriodDivider.Items.Add("100")
        Me.DomainPeriodDivider.Items.Add("90")
        Me.DomainPeriodDivider.Items.Add("80")
        Me.DomainPeriodDivider.Items.Add("70")
        Me.DomainPeriodDivider.Items.Add("60")
        Me.DomainPeriodDivider.Items.Add("50")
        Me.DomainPeriodDivider.Items.Add("40")
        Me.DomainPeriodDivider.Items.Add("30")
        Me.DomainPeriodDivider.Items.Add("20")
        Me.DomainPeriodDivider.Items.Add("15")
        Me.DomainPeriodDivider.Items.Add("10")
        Me.DomainPeriodDivider.Items.Add("9")
        Me.DomainPeriodDivider.Items.Add("8")
        Me.DomainPeriodDivider.Items.Add("7")
        Me.DomainPeriodDivider.Items.Add("6")
        Me.DomainPeriodDivider.Items.Add("5")
        Me.DomainPeriodDivider.Items.Add("4")
        Me.DomainPeriodDivider.Items.Add("3")
        Me.DomainPeriodDivider.Items.Add("2")
        Me.DomainPeriodDivider.Items.Add("1")
        Me.DomainPeriodDivider.Items.Add("0")
        Me.DomainPeriodDivider.Location = New System.Drawing.Point(114, 78)
        Me.DomainPeriodDivider.Name = "DomainPeriodDivider"
        Me.DomainPeriodDivider.Size = New System.Drawing.Size(48, 20)
        Me.DomainPeriodDivider.TabIndex = 88
        Me.DomainPeriodDivider.Text = "0"
        '
        'DomainBrightness
        '
        Me.DomainBrightness.Items.Add("15")
        Me.DomainBrightness.Items.Add("14")
        Me.DomainBrightness.Items.Add("13")
        Me.DomainBrightness.Items.Add("12")
        Me.DomainBrightness.Items.Add("11")
        Me.DomainBrightness.Items.Add("10")
        Me.DomainBrightness.Items.Add("9")
        Me.DomainBrightness.Items.Add("8")
        Me.DomainBrightness.Items.Add("7")
        Me.DomainBrightness.Items.Add("6")
        Me.DomainBrightness.Items.Add("5")
        Me.DomainBrightness.Items.Add("4")
        Me.DomainBrightness.Items.Add("3")
        Me.DomainBrightness.Items.Add("2")
        Me.DomainBrightness.Items.Add("1")
        Me.DomainBrightness.Items.Add("0")
        Me.DomainBrightness.Location = New System.Drawing.Point(192, 78)
        Me.DomainBrightness.Name = "DomainBrightness"
        Me.DomainBrightness.Size = New System.Drawing.Size(48, 20)
        Me.DomainBrightness.TabIndex = 89
        Me.DomainBrightness.Text = "0"
        '
        'cmbCOM1st
        '
        Me.cmbCOM1st.FormattingEnabled = True
        Me.cmbCOM1st.Location = New System.Drawing.Point(336, 60)
        Me.cmbCOM1st.Name = "cmbCOM1st"
        Me.cmbCOM1st.Size = New System.Drawing.Size(60, 21)
        Me.cmbCOM1st.TabIndex = 95
        '
        'cmbCOM2nd
        '
        Me.cmbCOM2nd.FormattingEnabled = True
        Me.cmbCOM2nd.Location = New System.Drawing.Point(336, 84)
        Me.cmbCOM2nd.Name = "cmbCOM2nd"
        Me.cmbCOM2nd.Size = New System.Drawing.Size(60, 21)
        Me.cmbCOM2nd.TabIndex = 96
        '
        'ConnectCOMTimer
        '
        Me.ConnectCOMTimer.Interval = 200
        '
        'lblCN1
        '
        Me.lblCN1.AutoSize = True
        Me.lblCN1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCN1.Location = New System.Drawing.Point(300, 63)
        Me.lblCN1.Name = "lblCN1"
        Me.lblCN1.Size = New System.Drawing.Size(29, 13)
        Me.lblCN1.TabIndex = 97
        Me.lblCN1.Text = "RU1"
        '
        'lblCN2
        '
        Me.lblCN2.AutoSize = True
        Me.lblCN2.Location = New System.Drawing.Point(300, 87)
        Me.lblCN2.Name = "lblCN2"
        Me.lblCN2.Size = New System.Drawing.Size(29, 13)
        Me.lblCN2.TabIndex = 98
        Me.lblCN2.Text = "RU2"
        '
        'SerialPortRU2
        '
        Me.SerialPortRU2.BaudRate = 115200
        '
        'TextRU2Return
        '
        Me.TextRU2Return.Location = New System.Drawing.Point(444, 84)
        Me.TextRU2Return.Name = "TextRU2Return"
        Me.TextRU2Return.Size = New System.Drawing.Size(144, 20)
        Me.TextRU2Return.TabIndex = 99
        Me.TextRU2Return.Text = "TextRU2Return"
        '
        'chkElecMaster
        '
        Me.chkElecMaster.AutoSize = True
        Me.chkElecMaster.Location = New System.Drawing.Point(18, 378)
        Me.chkElecMaster.Name = "chkElecMaster"
        Me.chkElecMaster.Size = New System.Drawing.Size(82, 17)
        Me.chkElecMaster.TabIndex = 47
        Me.chkElecMaster.Text = "Elec Master"
        Me.chkElecMaster.UseVisualStyleBackColor = True
        '
        'chkAvionicsMaster
        '
        Me.chkAvionicsMaster.AutoSize = True
        Me.chkAvionicsMaster.Location = New System.Drawing.Point(120, 378)
        Me.chkAvionicsMaster.Name = "chkAvionicsMaster"
        Me.chkAvionicsMaster.Size = New System.Drawing.Size(101, 17)
        Me.chkAvionicsMaster.TabIndex = 100
        Me.chkAvionicsMaster.Text = "Avionics Master"
        Me.chkAvionicsMaster.UseVisualStyleBackColor = True
        '
        'chkAvionicsCkt
        '
        Me.chkAvionicsCkt.AutoSize = True
        Me.chkAvionicsCkt.Location = New System.Drawing.Point(222, 378)
        Me.chkAvionicsCkt.Name = "chkAvionicsCkt"
        Me.chkAvionicsCkt.Size = New System.Drawing.Size(99, 17)
        Me.chkAvionicsCkt.TabIndex = 101
        Me.chkAvionicsCkt.Text = "Avionics Power"
        Me.chkAvionicsCkt.UseVisualStyleBackColor = True
        '
        'cmbRU1
        '
        Me.cmbRU1.FormattingEnabled = True
        Me.cmbRU1.Location = New System.Drawing.Point(402, 60)
        Me.cmbRU1.Name = "cmbRU1"
        Me.cmbRU1.Size = New System.Drawing.Size(36, 21)
        Me.cmbRU1.TabIndex = 102
        '
        'cmbRU2
        '
        Me.cmbRU2.FormattingEnabled = True
        Me.cmbRU2.Location = New System.Drawing.Point(402, 84)
        Me.cmbRU2.Name = "cmbRU2"
        Me.cmbRU2.Size = New System.Drawing.Size(36, 21)
        Me.cmbRU2.TabIndex = 103
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 2000
        '
        'TextPPTesting
        '
        Me.TextPPTesting.Location = New System.Drawing.Point(342, 384)
        Me.TextPPTesting.Name = "TextPPTesting"
        Me.TextPPTesting.Size = New System.Drawing.Size(162, 20)
        Me.TextPPTesting.TabIndex = 104
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 411)
        Me.Controls.Add(Me.TextPPTesting)
        Me.Controls.Add(Me.cmbRU2)
        Me.Controls.Add(Me.cmbRU1)
        Me.Controls.Add(Me.chkAvionicsCkt)
        Me.Controls.Add(Me.chkAvionicsMaster)
        Me.Controls.Add(Me.chkElecMaster)
        Me.Controls.Add(Me.TextRU2Return)
        Me.Controls.Add(Me.lblCN2)
        Me.Controls.Add(Me.lblCN1)
        Me.Controls.Add(Me.cmbCOM2nd)
        Me.Controls.Add(Me.cmbCOM1st)
        Me.Controls.Add(Me.DomainBrightness)
        Me.Controls.Add(Me.DomainPeriodDivider)
        Me.Controls.Add(Me.cmbUpdateType)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkOpenMinimized)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.chkCOMAuto)
        Me.Controls.Add(Me.chkSCConnectAuto)
        Me.Controls.Add(Me.PanelTransponder)
        Me.Controls.Add(Me.btnPauseToggle)
        Me.Controls.Add(Me.TextBoxInfo)
        Me.Controls.Add(Me.btnCOMDisc)
        Me.Controls.Add(Me.TextRU1Return)
        Me.Controls.Add(Me.btnGPS)
        Me.Controls.Add(Me.btnSCConnect)
        Me.Controls.Add(Me.TextSCStatus)
        Me.Controls.Add(Me.PanelCOM1NAV1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "SIMRadio"
        Me.PanelCOM1NAV1.ResumeLayout(False)
        Me.PanelCOM1NAV1.PerformLayout()
        Me.PanelTransponder.ResumeLayout(False)
        Me.PanelTransponder.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
