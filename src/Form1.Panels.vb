' Connects two serial-attached units to the flight simulator through SimConnect. It declares the
' marshalled data layouts and the client event IDs, and turns CR-terminated command strings into
' simulator key events for connection 1 or 2. It also opens and closes the two serial ports from
' combo boxes, an auto-connect checkbox and a retry timer. These handlers share the gbRUnIsReady
' and gbCOMnError flags, giConnectCOMTimer_count and My.Settings. Before a port is closed, "@P0"
' is written to it, and a port is always closed before its name is changed.
Imports Microsoft.FlightSimulator.SimConnect
Imports System.Runtime.InteropServices
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "SimConnect Declarations and Structures"
    ''' <summary>
    ''' group1 has the value 0 and is the group argument of every TransmitClientEvent call below.
    ''' Because those calls pass GROUPID_IS_PRIORITY, SimConnect reads this value as a priority
    ''' rather than as a notification group ID.
    ''' </summary>
    Public Enum hSimconnect
        group1
    End Enum

    ''' <summary>
    ''' Request IDs are numbered from 0 in declaration order, so REQUEST_1 is 0 and REQUEST_GPS is
    ''' 1; inserting a member renumbers the ones after it.
    ''' </summary>
    Private Enum DATA_REQUESTS
        REQUEST_1
        REQUEST_GPS
    End Enum

    ''' <summary>
    ''' Definition IDs 0 and 1 carry the same names as the two structures below but are separate
    ''' enum values; the names do not link them.
    ''' </summary>
    Private Enum DEFINITIONS
        Struct1
        GPSStruct
    End Enum

    ''' <summary>
    ''' Sequential layout with Pack 1 puts the eight Singles back to back in declaration order, 4
    ''' bytes each, giving a 32-byte block in which field order alone decides which incoming value
    ''' lands in which field.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure GPSStruct
        Public PlaneLongitude As Single
        Public PlaneLatitude As Single
        Public PlaneAltitude As Single
        Public GPSGroundTrueTrack As Single
        Public GPSGroundSpeed As Single
        Public PlaneHeadingTrue As Single
        Public PlanePitch As Single
        Public PlaneBank As Single
    End Structure

    ''' <summary>
    ''' Sequential layout with Pack 1 places the 24 Singles at offsets 0 to 92, so Titlex starts at
    ''' byte 96; moving or adding a Single shifts every later field, including the string.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure Struct1
        Public iscom1 As Single
        Public com1a As Single
        Public com1s As Single
        Public com2a As Single
        Public com2s As Single
        Public nav1avail As Single
        Public nav2avail As Single
        Public nav1a As Single
        Public nav1s As Single
        Public nav2a As Single
        Public nav2s As Single
        Public navdme1dist As Single
        Public navdme1speed As Single
        Public navdme2dist As Single
        Public navdme2speed As Single
        Public xponderx As Single
        Public AvionicsMaster As Single
        Public ElectricalMaster As Single
        Public AlternatorMaster As Single
        Public CircuitAvionicsOn As Single
        Public ppCOMMGuageFail As Single
        Public ppElectricalGuageFail As Single
        Public ppAvionicsGuageFail As Single
        Public ppNAVGuageFail As Single
        ''' <summary>
        ''' ByValTStr stores the title inline as a fixed 256-character buffer rather than as a
        ''' pointer, so it is read straight out of the block and cut off at that size.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)>
        Public Titlex As String
    End Structure

#Region "FSX Events"
    ''' <summary>
    ''' Members are numbered from 0 in declaration order (KEY_COM1_RADIO_SWAP is 0), and
    ''' TransmitClientEvent receives that number, so inserting or reordering members changes the ID
    ''' each key name sends.
    ''' </summary>
    Private Enum EVENT_ID
        'https://www.prepar3d.com/SDKv2/LearningCenter/key_events_reference.html?highlight=transponder
        KEY_COM1_RADIO_SWAP
        KEY_COM2_RADIO_SWAP
        KEY_NAV1_RADIO_SWAP
        KEY_NAV2_RADIO_SWAP

        KEY_COM1_STBY_RADIO_SET
        KEY_COM2_STBY_RADIO_SET
        KEY_NAV1_STBY_RADIO_SET
        KEY_NAV2_STBY_RADIO_SET

        KEY_COM1_RADIO_WHOLE_DEC
        KEY_COM1_RADIO_WHOLE_INC
        KEY_COM1_RADIO_FRACT_DEC
        KEY_COM1_RADIO_FRACT_INC
        KEY_COM2_RADIO_WHOLE_DEC
        KEY_COM2_RADIO_WHOLE_INC
        KEY_COM2_RADIO_FRACT_DEC
        KEY_COM2_RADIO_FRACT_INC
        KEY_NAV1_RADIO_WHOLE_DEC
        KEY_NAV1_RADIO_WHOLE_INC
        KEY_NAV1_RADIO_FRACT_DEC
        KEY_NAV1_RADIO_FRACT_INC
        KEY_NAV2_RADIO_WHOLE_DEC
        KEY_NAV2_RADIO_WHOLE_INC
        KEY_NAV2_RADIO_FRACT_DEC
        KEY_NAV2_RADIO_FRACT_INC

        KEY_XPNDR_SET
        KEY_XPNDR_1000_INC
        KEY_XPNDR_100_INC
        KEY_XPNDR_10_INC
        KEY_XPNDR_1_INC
        KEY_XPNDR_1000_DEC
        KEY_XPNDR_100_DEC
        KEY_XPNDR_10_DEC
        KEY_XPNDR_1_DEC

        KEY_PAUSE_TOGGLE
        KEY_PAUSE_ON     ' Pauses the simulation
        KEY_PAUSE_OFF    ' Continues the simulation
        KEY_PAUSE_SET    ' Takes a parameter: 1 to pause, 0 to continue

        KEY_PANEL_3

        KEY_RADIO_VOR1_IDENT_TOGGLE
        KEY_RADIO_VOR2_IDENT_TOGGLE
    End Enum
#End Region

    ''' <summary>
    ''' sIn holds commands, each ended by a CR; iWhichFSXCN picks the unit 1 or unit 2 variant of
    ''' each event, and any other value returns at once. Text after the last CR has no terminator
    ''' and is never sent.
    ''' </summary>
    Private Sub SendCommandstoFSX(ByVal iWhichFSXCN As Int32, ByVal sIn As String)
        If iWhichFSXCN <> 1 And iWhichFSXCN <> 2 Then Exit Sub

        Dim i, iRightmostCMD, iCurCMD As Int32
        iRightmostCMD = 0
        iCurCMD = 0
        ' iCurCMD counts the first command and its repeats right after it, iRightmostCMD keeps the
        ' position of the first CR. For example, "A02" CR "A02" CR "A02" CR gives iCurCMD = 3 and
        ' iRightmostCMD = 4; a different command ends the count.
        For i = 1 To Len(sIn)
            ' Asc 13 is the carriage return that ends each command.
            If Asc(Mid(sIn, i, 1)) = 13 Then 'counts how many CMD are in sIn and also location of 1st
                If iRightmostCMD = 0 Then iRightmostCMD = i
                ' The block compared here is the iRightmostCMD characters ending at this CR,
                ' matched against the first command plus its CR. For "A02" CR "A04" CR, the second
                ' CR is at 8, Mid(sIn, 5, 4) is "A04" CR, which differs, so the count stays 1.
                If Mid(sIn, i - iRightmostCMD + 1, iRightmostCMD) <> Mid(sIn, 1, iRightmostCMD) Then Exit For
                iCurCMD += 1
            End If
        Next
        ' With no CR, nothing is sent. With a Nothing connection, nothing is sent either, the
        ' recursion below is skipped, and the whole string is dropped.
        If iRightmostCMD > 0 And Not fsx_simconnect Is Nothing Then
            ' The commands after the first one and its repeats are sent by the call at the end.
            Dim sRest As String = Mid(sIn, iCurCMD * iRightmostCMD + 1)
            ' Only the text before the first CR is matched. It is repeated once per count, so the
            ' example above sends three COM whole-MHz increments in one call.
            sIn = Mid(sIn, 1, iRightmostCMD - 1) 'Trim off the last CMD as otherwise multiples will duplicate
            ' A command matching no case sends nothing, but the remainder is still handed to the
            ' recursive call.
            Select Case sIn
                ' The ident toggles fire once per call whatever iCurCMD is, so a repeated P1 in
                ' a row does not flip the ident back.
                Case "P1"
                    If iWhichFSXCN = 1 Then
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_RADIO_VOR1_IDENT_TOGGLE, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Else
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_RADIO_VOR2_IDENT_TOGGLE, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    End If
                ' "P01" does the same as "P1": one ident toggle for VOR1 on unit 1 or VOR2 on unit
                ' 2.
                Case "P01"
                    If iWhichFSXCN = 1 Then
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_RADIO_VOR1_IDENT_TOGGLE, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Else
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_RADIO_VOR2_IDENT_TOGGLE, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    End If
                ' The A01 to A06 codes act on COM1 for unit 1 and on COM2 for unit 2, each sent
                ' iCurCMD times.
                Case "A01"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_RADIO_WHOLE_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_RADIO_WHOLE_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A02"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_RADIO_WHOLE_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_RADIO_WHOLE_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A03"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_RADIO_FRACT_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_RADIO_FRACT_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A04"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_RADIO_FRACT_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_RADIO_FRACT_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A06"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                ' The A13 to A18 codes act on NAV1 for unit 1 and on NAV2 for unit 2, each sent
                ' iCurCMD times.
                Case "A13"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV1_RADIO_WHOLE_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV2_RADIO_WHOLE_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A14"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV1_RADIO_WHOLE_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV2_RADIO_WHOLE_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A15"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV1_RADIO_FRACT_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV2_RADIO_FRACT_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A16"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV1_RADIO_FRACT_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV2_RADIO_FRACT_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                Case "A18"
                    For i = 1 To iCurCMD
                        If iWhichFSXCN = 1 Then
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV1_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        Else
                            fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV2_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        End If
                    Next
                ' The transponder codes A34 to A41 ignore iWhichFSXCN, so both units step the same
                ' transponder digit.
                Case "A34"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_1000_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A35"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_100_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A36"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_10_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A37"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_1_INC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A38"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_1000_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A39"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_100_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A40"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_10_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
                Case "A41"
                    For i = 1 To iCurCMD
                        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_1_DEC, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Next
            End Select
            ' Each call consumes at least the first command, so the recursion ends. Its depth
            ' equals the number of runs of differing commands in the string.
            SendCommandstoFSX(iWhichFSXCN, sRest)

        End If
    End Sub

    ''' <summary>
    ''' SerialPort raises ErrorReceived on a worker thread. This handler only shows a message box
    ''' and leaves the port open and the ready flag unchanged.
    ''' </summary>
    Private Sub SerialPortRU1_ErrorReceived(sender As Object, e As SerialErrorReceivedEventArgs) Handles SerialPortRU1.ErrorReceived
        MessageBox.Show("Unhandled Serial port error")
    End Sub

    ''' <summary>
    ''' Unlike the GotFocus handlers, this list has no "NONE" entry. Blanking the texts stops a port
    ''' name that is no longer present from staying in either box.
    ''' </summary>
    Private Sub GetAvailableCOMPorts()
        Dim sPort As String
        cmbCOM1st.Items.Clear()
        cmbCOM2nd.Items.Clear()
        cmbCOM1st.Text = ""
        cmbCOM2nd.Text = ""
        For Each sPort In My.Computer.Ports.SerialPortNames
            cmbCOM1st.Items.Add(sPort)
            cmbCOM2nd.Items.Add(sPort)
        Next


    End Sub

#End Region

    Private Sub chkCOMAuto_CheckedChanged(sender As Object, e As EventArgs) Handles chkCOMAuto.CheckedChanged
        ' The checkbox state is saved at once, so the auto-connect choice persists across runs.
        My.Settings.COMAuto = chkCOMAuto.Checked
        My.Settings.Save()
        If chkCOMAuto.Checked Then
            ' A count of 0 makes the next tick attempt a connection on both ports and restarts the
            ' 20-tick window.
            giConnectCOMTimer_count = 0
            ConnectCOMTimer.Enabled = True
        Else
            ConnectCOMTimer.Enabled = False
        End If
    End Sub

    Private Sub btnCOMDisc_Click(sender As Object, e As EventArgs) Handles btnCOMDisc.Click
        DisconnectCOMPort()
    End Sub

    Private Sub ConnectCN1()

    End Sub
    Private Sub ConnectCN2()

    End Sub

    Private Sub ConnectCOMTimer_Tick(sender As Object, e As EventArgs) Handles ConnectCOMTimer.Tick
        'Try to reconnect to the COMs
        lblCN1.ForeColor = SystemColors.ControlText
        lblCN2.ForeColor = SystemColors.ControlText
        ' A connection is attempted only on the tick that sees a count of 0. Later ticks only
        ' refresh the label colours.
        If giConnectCOMTimer_count = 0 Then
            ConnectCOMPort1(cmbCOM1st.Text)
            ConnectCOMPort2(cmbCOM2nd.Text)
        End If
        ' The labels are reset to ControlText each tick and turn blue while a ready flag is set,
        ' so they show when a unit becomes ready during the window.
        If gbRU1IsReady Then
            lblCN1.ForeColor = Color.Blue
        End If
        If gbRU2IsReady Then
            lblCN2.ForeColor = Color.Blue
        End If

        giConnectCOMTimer_count += 1
        ' Starting from 0, the count reaches 21 on the 21st tick, which disables the timer. That
        ' makes 21 ticks in all, with one connection attempt on the first.
        If giConnectCOMTimer_count > 20 Then 'after 20 ticks stop trying to reconnect.
            ConnectCOMTimer.Enabled = False
            giConnectCOMTimer_count = 0
        End If

    End Sub

    ''' <summary>
    ''' Clears the ready flag, the wait counter and the error flag first, so a port left closed by
    ''' any exit below is never reported as ready.
    ''' </summary>
    Private Sub ConnectCOMPort1(ByVal sPort As String)
        gbRU1IsReady = False
        giRU1WaitforReady = 0
        gbCOM1Error = False

        ' SerialPort does not allow PortName to be changed while the port is open, so it is closed
        ' before the new name is set.
        If SerialPortRU1.IsOpen = True Then SerialPortRU1.Close()
        ' A mapping of 0 leaves the port closed without setting gbCOM1Error. A closed port is not
        ' treated as an error in that case.
        If giRU1map = 0 Then Exit Sub
        ' "NONE" comes from the combo list and is not a port name, so it is flagged as an error
        ' instead of being opened.
        If sPort = "NONE" Then
            gbCOM1Error = True
            Exit Sub
        End If

        ' DtrEnable is set before Open, and any failure is ignored, so the open below is still
        ' attempted.
        Try
            SerialPortRU1.DtrEnable = True
        Catch
        End Try

        ' A port name that the port refuses fails as Open does: its message is shown in
        ' TextRU1Return and nothing is opened.
        Try
            Resets1Previous()
            SerialPortRU1.PortName = sPort
            SerialPortRU1.Open()
            ' DTR is set again after Open, so it is on for the opened port whether or not the
            ' first assignment succeeded.
            SerialPortRU1.DtrEnable = True
            btnCOMDisc.Visible = True
            btnCOMDisc.Text = "Disconnect"
        Catch ex As Exception
            TextRU1Return.Text = ex.Message
            gbCOM1Error = True
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors ConnectCOMPort1 for the second port, using giRU2map, gbCOM2Error and TextRU2Return.
    ''' </summary>
    Private Sub ConnectCOMPort2(ByVal sPort As String)
        gbRU2IsReady = False
        giRU2WaitforReady = 0
        gbCOM2Error = False

        If SerialPortRU2.IsOpen = True Then SerialPortRU2.Close()
        If giRU2map = 0 Then Exit Sub
        If sPort = "NONE" Then
            gbCOM2Error = True
            Exit Sub
        End If

        Try
            SerialPortRU2.DtrEnable = True
        Catch
        End Try

        Try
            Resets1Previous()
            SerialPortRU2.PortName = sPort
            SerialPortRU2.Open()
            SerialPortRU2.DtrEnable = True
            btnCOMDisc.Visible = True
            btnCOMDisc.Text = "Disconnect"
        Catch ex As Exception
            TextRU2Return.Text = ex.Message
            gbCOM2Error = True

        End Try
    End Sub

    ''' <summary>
    ''' The ready flags are cleared before any port work, so they read False even if a write or
    ''' close below fails.
    ''' </summary>
    Private Sub DisconnectCOMPort()
        gbRU1IsReady = False
        gbRU2IsReady = False
        ' Resume Next lets a failed write or close on one port continue to the other port and to
        ' the status texts.
        On Error Resume Next
        ' "@P0" is written while the port may still be open; after Close the same write would
        ' fail.
        mySerialWriteLine(1, "@P0")
        SerialPortRU1.Close()
        mySerialWriteLine(2, "@P0")
        SerialPortRU2.Close()

        TextRU1Return.Text = "Closed"
        TextRU2Return.Text = "Closed"
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' The list is rebuilt on every focus, with "NONE" first, so ports attached since the last
    ''' focus appear.
    ''' </summary>
    Private Sub cmbcom1st_GotFocus(sender As Object, e As EventArgs) Handles cmbCOM1st.GotFocus
        Dim sPort As String
        cmbCOM1st.Items.Clear()
        cmbCOM1st.Items.Add("NONE")
        For Each sPort In My.Computer.Ports.SerialPortNames
            cmbCOM1st.Items.Add(sPort)
        Next
    End Sub

    Private Sub cmbCOM1st_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCOM1st.SelectedIndexChanged
        On Error Resume Next
        mySerialWriteLine(1, "@P0")
        SerialPortRU1.Close()
        TextRU1Return.Text = "Closed"
        gbRU1IsReady = False
        My.Settings.COM1stName = cmbCOM1st.Text
        My.Settings.Save()
        On Error GoTo 0
        ConnectCOMPort1(cmbCOM1st.Text)
    End Sub

    ''' <summary>
    ''' Same rebuild as for the first port combo: "NONE" first, then the current port names.
    ''' </summary>
    Private Sub cmbCOM2nd_GotFocus(sender As Object, e As EventArgs) Handles cmbCOM2nd.GotFocus
        Dim sPort As String
        cmbCOM2nd.Items.Clear()
        cmbCOM2nd.Items.Add("NONE")
        For Each sPort In My.Computer.Ports.SerialPortNames
            cmbCOM2nd.Items.Add(sPort)
        Next
    End Sub

    ''' <summary>
    ''' Mirrors the first port handler for port 2, saving COM2ndName.
    ''' </summary>
    Private Sub cmbCOM2nd_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCOM2nd.SelectedIndexChanged
        On Error Resume Next
        mySerialWriteLine(2, "@P0")
        SerialPortRU2.Close()
        TextRU2Return.Text = "Closed"
        gbRU2IsReady = False
        My.Settings.COM2ndName = cmbCOM2nd.Text
        My.Settings.Save()
        On Error GoTo 0
        ConnectCOMPort2(cmbCOM2nd.Text)
    End Sub

    ''' <summary>
    ''' Only "0", "1" and "2" are offered, so CInt in the SelectedIndexChanged handler always
    ''' receives one of these.
    ''' </summary>
    Private Sub cmbRU1_GotFocus(sender As Object, e As EventArgs) Handles cmbRU1.GotFocus
        cmbRU1.Items.Clear()
        cmbRU1.Items.Add("0")
        cmbRU1.Items.Add("1")
        cmbRU1.Items.Add("2")
    End Sub

    Private Sub cmbRU2_GotFocus(sender As Object, e As EventArgs) Handles cmbRU2.GotFocus
        cmbRU2.Items.Clear()
        cmbRU2.Items.Add("0")
        cmbRU2.Items.Add("1")
        cmbRU2.Items.Add("2")
    End Sub

    ''' <summary>
    ''' The mapping is saved before MapRUtoCN runs. ConnectCOMPort1 below then checks giRU1map and
    ''' leaves the port closed when it is 0.
    ''' </summary>
    Private Sub cmbRU1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRU1.SelectedIndexChanged
        My.Settings.RU1map = CInt(cmbRU1.Text)
        My.Settings.Save()

        MapRUtoCN()
        Resets1Previous()

        On Error Resume Next
        mySerialWriteLine(1, "@P0")
        SerialPortRU1.Close()
        TextRU1Return.Text = "Closed"
        gbRU1IsReady = False
        On Error GoTo 0
        ConnectCOMPort1(cmbCOM1st.Text)
        ' Disabling and re-enabling the timer restarts its interval, so its next tick comes a full
        ' interval later. It is left enabled even if it was off before. The SimConnect reconnect
        ' runs only when a connection object already exists.
        ConnectFSXTimer.Enabled = False
        If Not fsx_simconnect Is Nothing Then
            ConnectSimConnect()
        End If
        ConnectFSXTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirrors the RU1 handler for unit 2: it saves RU2map, remaps, reconnects port 2 and restarts
    ''' ConnectFSXTimer.
    ''' </summary>
    Private Sub cmbRU2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRU2.SelectedIndexChanged
        My.Settings.RU2map = CInt(cmbRU2.Text)
        My.Settings.Save()

        MapRUtoCN()
        Resets1Previous()

        On Error Resume Next
        mySerialWriteLine(2, "@P0")
        SerialPortRU2.Close()
        TextRU2Return.Text = "Closed"
        gbRU2IsReady = False
        On Error GoTo 0
        ConnectCOMPort2(cmbCOM2nd.Text)
        ConnectFSXTimer.Enabled = False
        If Not fsx_simconnect Is Nothing Then
            ConnectSimConnect()
        End If
        ConnectFSXTimer.Enabled = True
    End Sub

    Private Sub RefreshTimer_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick

    End Sub


End Class
