' Startup and connection handling for the main form. Form1_Load copies saved settings into module
' state and controls, sets timer intervals, and starts the timers for simulator connection, serial
' polling, GPS output and delayed minimizing. SimConnect traffic arrives as a custom window
' message, which DefWndProc hands to ReceiveMessage. Each settings control handler writes its
' value back to My.Settings and saves at once. While auto-connect is on, the connect timer calls
' ConnectSimConnect once per second until fsx_simconnect is set.
Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.IO.Ports
Imports System.Math
Imports System.Net.Sockets
Imports Microsoft.FlightSimulator.SimConnect
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WM_USER (&amp;H400) plus 2; DefWndProc treats this message id as SimConnect traffic.
    ''' </summary>
    Private Const WM_USER_SIMCONNECT As Integer = &H402
    ''' <summary>
    ''' Port 0 lets the OS pick a free local port for outgoing datagrams.
    ''' </summary>
    Private UDPSender As UdpClient = New UdpClient(0)
    ''' <summary>
    ''' Unix epoch, used to turn the current UTC time into milliseconds since 1970.
    ''' </summary>
    Private Shared time19700101 = New DateTime(1970, 1, 1)
    ''' <summary>
    ''' Defaults only; Form1_Load replaces both with the saved settings.
    ''' </summary>
    Dim SIMPeriodType = SIMCONNECT_PERIOD.SIM_FRAME
    Dim SIMPeriodDivider = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub DefWndProc(ByRef m As Message)

        If m.Msg = WM_USER_SIMCONNECT Then
            If fsx_simconnect IsNot Nothing Then

                ' Any error raised while dispatching the simulator message is ignored, so it does
                ' not escape the window procedure; GoTo 0 restores normal error handling.
                On Error Resume Next
                fsx_simconnect.ReceiveMessage()
                On Error GoTo 0

            End If
        Else
            ' Only other messages reach the base handler. The SimConnect message is consumed even
            ' when no connection exists.
            MyBase.DefWndProc(m)
        End If

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' For example, 1.5 seconds after the epoch this stores 1500.
        gStartMillis = DateTime.UtcNow.Subtract(time19700101).TotalMilliseconds                     ' Initialize start time
        If My.Settings.LogFile <> "" Then
            ' Append mode creates the log file if it is missing, and AutoFlush pushes each Debug
            ' line to disk straight away.
            Dim fs = New FileStream(My.Settings.LogFile, FileMode.Append)
            Dim sw = New StreamWriter(fs) With {.AutoFlush = True}
            Dim tr = New TextWriterTraceListener(sw)
            Debug.Listeners.Add(tr)
        End If
        gbRU1IsReady = False
        gbRU2IsReady = False

        NotifyIcon1.Text = "SIMRadio"

        ' Read before the box below connects, so that a connect at start uses the saved choice.
        SIMPeriodType = My.Settings.SIMPeriodType
        SIMPeriodDivider = My.Settings.SIMPeriodDivider
        chkSCConnectAuto.Checked = My.Settings.AutoConnect
        ' Setting Checked may already raise chkSCConnectAuto_CheckedChanged, which saves as well.
        My.Settings.Save()
        GPSTimer.Interval = 500
        ConnectFSXTimer.Interval = 1000
        ' Try once right away, unless the box's handler has connected already; the timer then
        ' retries every second until connected.
        If chkSCConnectAuto.Checked Then        ' See if we were auto connecting to FSX
            ' The Nothing check avoids a second connect when the checkbox handler has already
            ' connected.
            If (fsx_simconnect Is Nothing) Then ConnectSimConnect()
            ConnectFSXTimer.Enabled = True
        Else
            ConnectFSXTimer.Enabled = False
        End If

        InitDisplayStuff()

        btnCOMDisc.Visible = False

        TextRU1Return.Text = ""
        TextRU2Return.Text = ""

        DomainPeriodDivider.Text = SIMPeriodDivider
        DomainBrightness.Text = My.Settings.Brightness
        chkCOMAuto.Checked = My.Settings.COMAuto
        My.Settings.Save()
        ' SIMCONNECT_PERIOD numbers VISUAL_FRAME, SIM_FRAME and SECOND consecutively, so SIM_FRAME
        ' gives index 1. Setting the index raises cmbUpdateType_SelectedIndexChanged, which maps
        ' the text back and saves it.
        cmbUpdateType.SelectedIndex = SIMPeriodType - SIMCONNECT_PERIOD.VISUAL_FRAME

        MapRUtoCN()
        cmbCOM1st.Text = My.Settings.COM1stName
        cmbCOM2nd.Text = My.Settings.COM2ndName

        SerialPortRU1.BaudRate = 115200                               'Init serial port settings
        SerialPortRU2.BaudRate = 115200
        SerialTimer.Interval = 100
        SerialTimer.Enabled = True

        If My.Settings.COMAuto Then
            ' The counter restarts at zero before the COM connect timer runs.
            giConnectCOMTimer_count = 0
            ConnectCOMTimer.Enabled = True
        End If

        chkGPSEnabled.Checked = My.Settings.ForeFlightIntfc
        If (chkGPSEnabled.Checked) Then
            GPSTimer.Enabled = True
        End If

        chkOpenMinimized.Checked = My.Settings.OpenMinimized
        If (chkOpenMinimized.Checked) Then
            ' Minimizing waits 3 seconds after load.
            FormMinimizeTimer.Interval = 3000
            FormMinimizeTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the reverse map: giCN1map and giCN2map hold which unit (1 or 2) maps to that slot, or
    ''' 0 if none does. With RU1map=2 and RU2map=1 the result is CN1map=2 and CN2map=1. If both
    ''' units map to the same slot, RU2 wins because its lines run last.
    ''' </summary>
    Private Sub MapRUtoCN()
        giRU1map = My.Settings.RU1map
        giRU2map = My.Settings.RU2map

        cmbRU1.Text = giRU1map
        cmbRU2.Text = giRU2map
        giCN1map = 0
        giCN2map = 0
        If giRU1map = 1 Then giCN1map = 1
        If giRU1map = 2 Then giCN2map = 1
        If giRU2map = 1 Then giCN1map = 2
        If giRU2map = 2 Then giCN2map = 2

    End Sub

    Private Sub cmbUpdateType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUpdateType.SelectedIndexChanged
        ' If the text matches no case, the previous period type is kept but still saved.
        Select Case cmbUpdateType.Text
            Case "PER_SECOND"
                SIMPeriodType = SIMCONNECT_PERIOD.SECOND
            Case "SIM_FRAME"
                SIMPeriodType = SIMCONNECT_PERIOD.SIM_FRAME
            Case "VISUAL_FRAME"
                SIMPeriodType = SIMCONNECT_PERIOD.VISUAL_FRAME
        End Select
        My.Settings.SIMPeriodType = SIMPeriodType
        My.Settings.Save()
    End Sub

    Private Sub DomainPeriodDivider_SelectedItemChanged(sender As Object, e As EventArgs) Handles DomainPeriodDivider.SelectedItemChanged
        ' CInt raises an error if the text is not numeric.
        SIMPeriodDivider = CInt(DomainPeriodDivider.Text)
        My.Settings.SIMPeriodDivider = SIMPeriodDivider
        My.Settings.Save()
    End Sub

    Private Sub DomainBrightness_SelectedItemChanged(sender As Object, e As EventArgs) Handles DomainBrightness.SelectedItemChanged
        My.Settings.Brightness = DomainBrightness.Text
        My.Settings.Save()
    End Sub

    Private Sub InitDisplayStuff()
        ' Resets every readout to "?" until data arrives, and sets the connect button text to
        ' match the auto-connect choice.
        If Not (chkSCConnectAuto.Checked) Then
            btnSCConnect.Text = "Try Connect..."
            TextSCStatus.Text = "Press button, or Auto"
        Else
            btnSCConnect.Text = "Automatic"
            TextSCStatus.Text = "Looking..."
        End If

        TextCOM1A.Text = "?"                                    'Set Display defaults
        TextCOM1S.Text = "?"
        TextCOM2A.Text = "?"                                    'Set Display defaults
        TextCOM2S.Text = "?"
        TextNAV1A.Text = "?"
        TextNAV1S.Text = "?"
        TextNAV2A.Text = "?"
        TextNAV2S.Text = "?"
        TextDME1Dist.Text = "?"
        TextDME1Speed.Text = "?"
        TextDME2Dist.Text = "?"
        TextDME2Speed.Text = "?"
        TextXPonder.Text = "?"
        TextBoxInfo.Text = "Waiting for connection..."
        Resets1Previous()
    End Sub

    Private Sub ConnectFSXTimer_Tick(sender As Object, e As EventArgs) Handles ConnectFSXTimer.Tick
        ' The timer stops while the attempt runs and restarts afterward, so the next try comes a
        ' full interval after this one ends.
        ConnectFSXTimer.Enabled = False
        If (fsx_simconnect Is Nothing) Then
            ConnectSimConnect()
        End If
        ConnectFSXTimer.Enabled = True
    End Sub

    Private Sub btnSCConnect_Click(sender As Object, e As EventArgs) Handles btnSCConnect.Click
        ConnectSimConnect()
    End Sub

    Private Sub chkSCConnectAuto_CheckedChanged(sender As Object, e As EventArgs) Handles chkSCConnectAuto.CheckedChanged
        My.Settings.AutoConnect = chkSCConnectAuto.Checked
        My.Settings.Save()
        ' In auto mode the manual button is disabled, and a connect is tried at once instead of
        ' waiting for the first tick.
        If chkSCConnectAuto.Checked Then
            ConnectFSXTimer.Enabled = True
            btnSCConnect.Text = "Automatic"
            btnSCConnect.Enabled = False
            If (fsx_simconnect Is Nothing) Then
                ConnectSimConnect()
            End If
        Else
            ConnectFSXTimer.Enabled = False
            btnSCConnect.Enabled = True
        End If
    End Sub
End Class
