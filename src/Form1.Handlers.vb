' Bridges a flight simulator's SimConnect session to two serial rotary units and a UDP position
' feed, and handles the form's buttons, tray icon and timers. Each REQUEST_1 data packet is
' formatted into strings, shown in text boxes, and compared with the last values sent, which are
' held in s1Previous. Only changed values are written to the serial units. GPS packets build two
' comma-separated sentences that GPSTimer later sends over UDP. SerialTimer polls both ports for a
' handshake and passes received text to SendCommandstoFSX, and the buttons send simulator key
' events back over the same connection.
Imports System.Net.Sockets
Imports System.IO.Ports
Imports Microsoft.FlightSimulator.SimConnect

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once for each data packet the connection delivers, and branches on the request ID it
    ''' was registered under. Module-level strings are written here and read later by the serial
    ''' writes and by GPSTimer, so this method is where their values come from.
    ''' </summary>
    Private Sub simconnect_OnRecvSimobjectData(sender As SimConnect, data As SIMCONNECT_RECV_SIMOBJECT_DATA)
        ' Only one element is read from dwData, so each request carries one structure per packet.
        Select Case CType(data.dwRequestID, DATA_REQUESTS)
            Case DATA_REQUESTS.REQUEST_1
                Dim loGP As Struct1 = CType(data.dwData(0), Struct1)

                ' The "00.000" pattern forces at least two integer digits and exactly three
                ' decimals, and the NAV pattern below keeps two, so 108.1 becomes "108.10".
                com1a = String.Format("{0:00.000}", loGP.com1a)
                com1s = String.Format("{0:00.000}", loGP.com1s)
                com2a = String.Format("{0:00.000}", loGP.com2a)
                com2s = String.Format("{0:00.000}", loGP.com2s)
                nav1a = String.Format("{0:00.00}", loGP.nav1a)
                nav1s = String.Format("{0:00.00}", loGP.nav1s)
                nav2a = String.Format("{0:00.00}", loGP.nav2a)
                nav2s = String.Format("{0:00.00}", loGP.nav2s)
                ' Negative DME readings become a fixed zero string. Other distances are padded to
                ' three integer digits and cut to five characters: 12.34 gives "012.34" and then
                ' "012.3", while 1234.5 gives "1234.50" and then "1234.".
                If loGP.navdme1dist < 0 Then
                    navdme1dist = "000.0"
                Else
                    navdme1dist = Mid(String.Format("{0:000.00}", loGP.navdme1dist), 1, 5)
                End If
                ' Speed keeps only the first three characters of the padded text, so 145.6 gives
                ' "145.60" and then "145", and any value of 1000 or more loses its final digit.
                If loGP.navdme1speed < 0 Then
                    navdme1speed = "000"
                Else
                    navdme1speed = Mid(String.Format("{0:000.00}", loGP.navdme1speed), 1, 3)
                End If
                If loGP.navdme2dist < 0 Then
                    navdme2dist = "000.0"
                Else
                    navdme2dist = Mid(String.Format("{0:000.00}", loGP.navdme2dist), 1, 5)
                End If
                If loGP.navdme2speed < 0 Then
                    navdme2speed = "000"
                Else
                    navdme2speed = Mid(String.Format("{0:000.00}", loGP.navdme2speed), 1, 3)
                End If
                ' Pads to four digits with no decimals, so 7 becomes "0007" and 1200 stays "1200".
                xponder = String.Format("{0:0000}", loGP.xponderx)
                ' The switch and failure values are shown as whole numbers, and each becomes a
                ' one-character string such as "0" or "1".
                AvionicsMaster = String.Format("{0:0}", loGP.AvionicsMaster)
                ElectricalMaster = String.Format("{0:0}", loGP.ElectricalMaster)
                CircuitAvionicsOn = String.Format("{0:0}", loGP.CircuitAvionicsOn)
                ppCOMMGuageFail = String.Format("{0:0}", loGP.ppCOMMGuageFail)
                ppElectricalGuageFail = String.Format("{0:0}", loGP.ppElectricalGuageFail)
                ppAvionicsGuageFail = String.Format("{0:0}", loGP.ppAvionicsGuageFail)
                ppNAVGuageFail = String.Format("{0:0}", loGP.ppNAVGuageFail)
                TextPPTesting.Text = "CM: " & loGP.ppCOMMGuageFail & ", EL: " & loGP.ppElectricalGuageFail & ", AV: " & loGP.ppAvionicsGuageFail & ", NV: " & loGP.ppNAVGuageFail

                ' The check boxes take these strings through Visual Basic's implicit
                ' string-to-Boolean conversion, which reads "0" as False and any other number as
                ' True.
                chkElecMaster.Checked = ElectricalMaster
                chkAvionicsMaster.Checked = AvionicsMaster
                chkAvionicsCkt.Checked = CircuitAvionicsOn
                ' The display keeps six characters: 118.125 gives "118.125" and then shows
                ' "118.12". The serial send below uses the full string.
                TextCOM1A.Text = Mid(com1a, 1, 6)
                TextCOM1S.Text = Mid(com1s, 1, 6)
                TextCOM2A.Text = Mid(com2a, 1, 6)
                TextCOM2S.Text = Mid(com2s, 1, 6)
                TextNAV1A.Text = nav1a
                TextNAV1S.Text = nav1s
                TextNAV2A.Text = nav2a
                TextNAV2S.Text = nav2s
                TextDME1Dist.Text = navdme1dist
                TextDME1Speed.Text = navdme1speed
                TextDME2Dist.Text = navdme2dist
                TextDME2Speed.Text = navdme2speed
                TextXPonder.Text = xponder
                titleout = loGP.Titlex
                TextBoxInfo.Text = titleout

                ' Each field is sent only when its raw value differs from the last one sent, and
                ' s1Previous is updated right after the write. The comparison uses the unformatted
                ' number, so a tiny change that formats to the same string is still sent again.
                ' Console 1 fields go to the port number held in giCN1map.
                If s1Previous.com1a <> loGP.com1a Then
                    mySerialWriteLine(giCN1map, "=A" + com1a)
                    s1Previous.com1a = loGP.com1a
                End If
                If s1Previous.com1s <> loGP.com1s Then
                    mySerialWriteLine(giCN1map, "=B" + com1s)
                    s1Previous.com1s = loGP.com1s
                End If
                If s1Previous.nav1a <> loGP.nav1a Then
                    mySerialWriteLine(giCN1map, "=E" + nav1a)
                    s1Previous.nav1a = loGP.nav1a
                End If
                If s1Previous.nav1s <> loGP.nav1s Then
                    mySerialWriteLine(giCN1map, "=F" + nav1s)
                    s1Previous.nav1s = loGP.nav1s
                End If
                If s1Previous.navdme1dist <> loGP.navdme1dist Then
                    mySerialWriteLine(giCN1map, "=K" + navdme1dist)
                    s1Previous.navdme1dist = loGP.navdme1dist
                End If
                If s1Previous.navdme1speed <> loGP.navdme1speed Then
                    mySerialWriteLine(giCN1map, "=X" + navdme1speed)
                    s1Previous.navdme1speed = loGP.navdme1speed
                End If
                ' Console 2
                If s1Previous.com2a <> loGP.com2a Then
                    mySerialWriteLine(giCN2map, "=A" + com2a)
                    s1Previous.com2a = loGP.com2a
                End If
                If s1Previous.com2s <> loGP.com2s Then
                    mySerialWriteLine(giCN2map, "=B" + com2s)
                    s1Previous.com2s = loGP.com2s
                End If
                If s1Previous.nav2a <> loGP.nav2a Then
                    mySerialWriteLine(giCN2map, "=E" + nav2a)
                    s1Previous.nav2a = loGP.nav2a
                End If
                If s1Previous.nav2s <> loGP.nav2s Then
                    mySerialWriteLine(giCN2map, "=F" + nav2s)
                    s1Previous.nav2s = loGP.nav2s
                End If
                If s1Previous.navdme2dist <> loGP.navdme2dist Then
                    mySerialWriteLine(giCN2map, "=K" + navdme2dist)
                    s1Previous.navdme2dist = loGP.navdme2dist
                End If
                If s1Previous.navdme2speed <> loGP.navdme2speed Then
                    mySerialWriteLine(giCN2map, "=X" + navdme2speed)
                    s1Previous.navdme2speed = loGP.navdme2speed
                End If
                ' The transponder and the electrical states are common to both units, so they go
                ' to ports 1 and 2 directly and ignore the console maps.
                If s1Previous.xponderx <> loGP.xponderx Then
                    mySerialWriteLine(1, "=J" + xponder)
                    mySerialWriteLine(2, "=J" + xponder)
                    s1Previous.xponderx = loGP.xponderx
                End If
                If s1Previous.ElectricalMaster <> loGP.ElectricalMaster Then
                    ' The raw field is joined to the prefix with &, so a master switch value of 1
                    ' is sent as "<a1".
                    mySerialWriteLine(1, "<a" & loGP.ElectricalMaster)
                    mySerialWriteLine(2, "<a" & loGP.ElectricalMaster)
                    s1Previous.ElectricalMaster = loGP.ElectricalMaster
                End If
                If s1Previous.AvionicsMaster <> loGP.AvionicsMaster Then
                    mySerialWriteLine(1, "<g" & loGP.AvionicsMaster)
                    mySerialWriteLine(2, "<g" & loGP.AvionicsMaster)
                    s1Previous.AvionicsMaster = loGP.AvionicsMaster
                End If
                If s1Previous.CircuitAvionicsOn <> loGP.CircuitAvionicsOn Then
                    mySerialWriteLine(1, "@P" & loGP.CircuitAvionicsOn)
                    mySerialWriteLine(2, "@P" & loGP.CircuitAvionicsOn)
                    s1Previous.CircuitAvionicsOn = loGP.CircuitAvionicsOn
                End If

            ' Formats position and attitude for display and builds the two outgoing sentences from
            ' that display text, so both always match what the form shows.
            Case DATA_REQUESTS.REQUEST_GPS
                Dim loGP As GPSStruct = CType(data.dwData(0), GPSStruct)

                TextPlaneLongitude.Text = String.Format("{0:0.000}", loGP.PlaneLongitude)
                TextPlaneLatitude.Text = String.Format("{0:0.000}", loGP.PlaneLatitude)
                TextPlaneAltitude.Text = String.Format("{0:0.0}", loGP.PlaneAltitude)
                ' Track, heading, pitch and bank arrive in radians, and multiplying by 57.2957795
                ' (180/π) converts them to degrees. For example, 1.5708 rad gives "90.0".
                TextGPSGndTrueTrack.Text = String.Format("{0:0.0}", loGP.GPSGroundTrueTrack * 57.2957795)
                TextGPSGroundSpeed.Text = String.Format("{0:0.0}", loGP.GPSGroundSpeed)
                TextPlaneHeadingTrue.Text = String.Format("{0:0.0}", loGP.PlaneHeadingTrue * 57.2957795)
                ' Pitch and bank are also negated, so their signs in the display and in the
                ' sentence are the reverse of the raw values.
                TextPlanePitch.Text = String.Format("{0:0.0}", loGP.PlanePitch * -57.2957795)
                TextPlaneBank.Text = String.Format("{0:0.0}", loGP.PlaneBank * -57.2957795)

                ' Altitude is the only field reformatted rather than reused from a text box: it is
                ' multiplied by 0.3048 to turn feet into metres, so 1000 becomes "304.8". GPSTimer
                ' resends whatever string is stored here on every tick until the next GPS packet
                ' replaces it.
                gsXGPSData = "XGPSFSXGPS," & TextPlaneLongitude.Text & "," & TextPlaneLatitude.Text & "," & String.Format("{0:0.0}", loGP.PlaneAltitude * 0.3048) & "," & TextGPSGndTrueTrack.Text & "," & TextGPSGroundSpeed.Text

                gsXATTData = "XATTFSXGPS," & TextPlaneHeadingTrue.Text & "," & TextPlanePitch.Text & "," & TextPlaneBank.Text

            ' Any other request ID is only reported on the status line, and its data is ignored.
            Case Else
                TextSCStatus.Text = "Unknown request ID: " +
                    Convert.ToString(data.dwRequestID)
        End Select
    End Sub

    ''' <summary>
    ''' Only a status message is shown; the exception details in data are not read.
    ''' </summary>
    Private Sub simconnect_OnRecvException(sender As SimConnect, data As SIMCONNECT_RECV_EXCEPTION)
        TextSCStatus.Text = "Exception received:"
    End Sub

    ''' <summary>
    ''' The connection is disposed and set to Nothing, so the button handlers below then fail on a
    ''' null object. Their On Error Resume Next swallows that failure.
    ''' </summary>
    Private Sub simconnect_OnRecvQuit(sender As SimConnect, data As SIMCONNECT_RECV)
        TextSCStatus.Text = "Disconnected from FSX"
        btnSCConnect.Text = "Connect"
        fsx_simconnect.Dispose()
        fsx_simconnect = Nothing
        ' "@P0" clears the avionics-circuit state on both units, the same command the
        ' CircuitAvionicsOn change sends with a value.
        mySerialWriteLine(1, "@P0")
        mySerialWriteLine(2, "@P0")
    End Sub

    ''' <summary>
    ''' Fires once the simulator accepts the connection, and turns the connect button into a
    ''' disconnect button.
    ''' </summary>
    Private Sub simconnect_OnRecvOpen(sender As SimConnect, data As SIMCONNECT_RECV_OPEN)
        TextSCStatus.Text = "Connected to FSX"
        btnSCConnect.Text = "Disconnect"
    End Sub

    ''' <summary>
    ''' Only port numbers 1 and 2 write anything; any other value, such as an unset console map, is
    ''' silently ignored. On Error Resume Next also discards write failures, for example a closed
    ''' port, so callers never see an error.
    ''' </summary>
    Private Sub mySerialWriteLine(ByVal iPort As Int32, ByVal sData As String)
        On Error Resume Next
        If iPort = 1 Then
            SerialPortRU1.WriteLine(sData)
        End If
        If iPort = 2 Then
            SerialPortRU2.WriteLine(sData)
        End If
    End Sub
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    ' Common Routines
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    Private Sub Resets1Previous()
        ' Setting s1Previous back to these values makes every comparison in the data handler fail
        ' on the next packet, so all tracked fields are resent. Frequencies reset to zero, and the
        ' DME and transponder fields get negative values.
        s1Previous = New Struct1
        s1Previous.navdme1dist = -1
        s1Previous.navdme1speed = -1
        s1Previous.navdme2dist = -1
        s1Previous.navdme2speed = -1
        s1Previous.xponderx = -1000
        s1Previous.ElectricalMaster = -2  ' 2 to make sure initialized to a value that is not likely to match the start value (if they start at 0, then 1 is selected)
        s1Previous.AvionicsMaster = -2
        s1Previous.CircuitAvionicsOn = -2
    End Sub
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    ' Buttons 
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    Private Sub btncom1swap_Click(sender As Object, e As EventArgs) Handles btnCOM1swap.Click
        ' If no connection exists, the null reference error is swallowed and the click does
        ' nothing.
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btncom2swap_Click(sender As Object, e As EventArgs) Handles btnCOM2swap.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btnNAV1swap_Click(sender As Object, e As EventArgs) Handles btnNAV1swap.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV1_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btnNAV2swap_Click(sender As Object, e As EventArgs) Handles btnNAV2swap.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_NAV2_RADIO_SWAP, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btncom1set_Click(sender As Object, e As EventArgs) Handles btnCOM1set.Click
        On Error Resume Next
        ' The event data is passed as an "&H…" string, which Visual Basic's implicit conversion
        ' parses as hexadecimal for the numeric data parameter, so the standby frequency set by
        ' each button is fixed.
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM1_STBY_RADIO_SET, "&H11875", hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btncom2set_Click(sender As Object, e As EventArgs) Handles btnCOM2set.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_COM2_STBY_RADIO_SET, "&H11950", hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btnTransponder1_Click(sender As Object, e As EventArgs) Handles btnTransponder1.Click
        On Error Resume Next
        ' Each of the three transponder buttons sends KEY_XPNDR_SET with its own fixed "&H"
        ' string, converted to a number the same way as the frequency buttons.
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_SET, "&H1200", hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btnTransponder2_Click(sender As Object, e As EventArgs) Handles btnTransponder2.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_SET, "&H1320", hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btnTransponder3_Click(sender As Object, e As EventArgs) Handles btnTransponder3.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_XPNDR_SET, "&H1450", hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub
    Private Sub btnPauseToggle_Click(sender As Object, e As EventArgs) Handles btnPauseToggle.Click
        On Error Resume Next
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_PAUSE_TOGGLE, 0, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub

    Private Sub btnGPS_Click(sender As Object, e As EventArgs) Handles btnGPS.Click
        On Error Resume Next
        ' Unlike the other buttons, this event sends 1 as its data value instead of 0.
        fsx_simconnect.TransmitClientEvent(0, EVENT_ID.KEY_PANEL_3, 1, hSimconnect.group1, SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
    End Sub

    Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        On Error Resume Next
        mySerialWriteLine(1, "@P0")
        mySerialWriteLine(2, "@P0")
        SerialPortRU1.Close()
        SerialPortRU2.Close()
        If fsx_simconnect IsNot Nothing Then
            fsx_simconnect.Dispose()
            fsx_simconnect = Nothing
        End If


    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            ' Minimizing hides the form and shows the tray icon, so the window can come back only
            ' through the icon's double-click handler.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Visible = False
                Me.NotifyIcon1.Visible = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Visible is set before WindowState so the restored window is shown at normal size.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Try
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub chkOpenMinimized_CheckedChanged(sender As Object, e As EventArgs) Handles chkOpenMinimized.CheckedChanged
        If chkOpenMinimized.Checked Then
            My.Settings.OpenMinimized = True
        Else
            My.Settings.OpenMinimized = False
        End If
    End Sub

    Private Sub FormMinimizeTimer_Tick(sender As Object, e As EventArgs) Handles FormMinimizeTimer.Tick
        ' Turning the timer off before minimizing makes this a one-time action. After the user
        ' restores the window, later ticks will not hide it again.
        If (chkOpenMinimized.Checked And Me.WindowState = FormWindowState.Normal) Then
            FormMinimizeTimer.Enabled = False
            Me.WindowState = FormWindowState.Minimized
            Me.Visible = False
            Me.NotifyIcon1.Visible = True
        End If
    End Sub

    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    ' This routine enabled the ForeFlight interface stuff
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    Private Sub GPSTimer_Tick(sender As Object, e As EventArgs) Handles GPSTimer.Tick
        Try
            ' Connects the UDP client to the saved address on every tick, so a changed address
            ' takes effect on the next tick. Any send error is ignored, and the next tick simply
            ' tries again.
            UDPSender.Connect(My.Settings.ForeFlightAddress, 49002)
            ' The two sentences go out as separate ASCII datagrams, position first and then
            ' attitude.
            Dim DataSend As Byte() = System.Text.Encoding.ASCII.GetBytes(gsXGPSData)
            UDPSender.Send(DataSend, DataSend.Length)
            DataSend = System.Text.Encoding.ASCII.GetBytes(gsXATTData)
            UDPSender.Send(DataSend, DataSend.Length)
        Catch excSend As Exception
        End Try
    End Sub

    Private Sub chkGPSEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkGPSEnabled.CheckedChanged
        ' The checkbox starts and stops the UDP feed directly, and its state is saved at once so
        ' the choice persists.
        If chkGPSEnabled.Checked Then
            GPSTimer.Enabled = True
        Else
            GPSTimer.Enabled = False
        End If
        My.Settings.ForeFlightIntfc = chkGPSEnabled.Checked
        My.Settings.Save()
    End Sub

    Private Sub OldSerialMonitorCode()
    End Sub
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    ' This code is executed by the timer - all it is doing is checking to see if
    ' a read (receive from the serial port) needs to be done.
    ' It calls the command routines when appropriate
    '=========================================================================================================================================================================
    '=========================================================================================================================================================================
    Private Sub SerialTimer_Tick(sender As Object, e As EventArgs) Handles SerialTimer.Tick

        ' ----------------------- first ROTARY UNIT -----------------------------------------------------------------
        If SerialPortRU1.IsOpen Then
            ' ReadExisting returns whatever bytes are buffered, which can be empty, part of a line
            ' or several lines. Each tick's text replaces the previous tick's.
            gsSer1Indata = SerialPortRU1.ReadExisting()
            ' The counter grows on every tick until the unit sends its handshake, and the
            ' handshake sets it back to zero.
            If gbRU1IsReady = False Then
                giRU1WaitforReady = giRU1WaitforReady + 1
            End If
            If Len(gsSer1Indata) > 0 Then
                TextRU1Return.Text = gsSer1Indata
                gsSer1Indata = Trim(gsSer1Indata)
                ' ---------- check for handshake back first in the rotary unit initialized
                If InStr(gsSer1Indata, "SIMRadio") > 0 Then
                    gbRU1IsReady = True
                    giRU1WaitforReady = 0
                    Call mySerialWriteLine(1, "@B" & DomainBrightness.Text)
                    Resets1Previous()
                End If
            End If
            ' This call runs on every tick while the port is open, even when nothing was read, so
            ' SendCommandstoFSX receives empty strings too. Text containing the handshake is
            ' forwarded as well.
            Call SendCommandstoFSX(giRU1map, gsSer1Indata)

        End If
        '------------------------------------------------------- second ROTARY UNIT ---------------------------------------------------------------------------------------------------
        If SerialPortRU2.IsOpen Then
            gsSer2Indata = SerialPortRU2.ReadExisting()
            If gbRU2IsReady = False Then
                giRU2WaitforReady = giRU2WaitforReady + 1
            End If
            If Len(gsSer2Indata) > 0 Then
                TextRU2Return.Text = gsSer2Indata
                gsSer2Indata = Trim(gsSer2Indata)
                ' ---------- check for handshake back first in the rotary unit initialized
                If InStr(gsSer2Indata, "SIMRadio") > 0 Then
                    gbRU2IsReady = True
                    giRU2WaitforReady = 0
                    Call mySerialWriteLine(2, "@B" & DomainBrightness.Text)
                    ' s1Previous is shared by both units, so a handshake from the second unit also
                    ' causes all values to be resent to the first.
                    Resets1Previous()
                End If
            End If


            Call SendCommandstoFSX(giRU2map, gsSer2Indata)

        End If
    End Sub


End Class
