Imports System.Drawing

Public Class PanelTests
    Inherits WindowTest

    ''' <summary>
    ''' Two socat pseudo-terminals play the two radio units; they are made anew for each test and
    ''' killed in Dispose.
    ''' </summary>
    Private ReadOnly panel1 As New Panel(), panel2 As New Panel()

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        panel1.Dispose()
        panel2.Dispose()
    End Sub

    ' Types the ports into the boxes and ticks "Auto", then connects the simulator; returns its file.
    Private Function StartWithPanels(Optional ru1map As Integer = 1, Optional ru2map As Integer = 2) As String
        ' Each test gets a fresh copy, since tests append to it or delete it.
        Dim simFile = NewSimFile()
        ResetSettings(simFile)
        ' As the tests show, map 1 puts COM1's values on a unit and map 2 puts COM2's: with ru1map
        ' 2, panel1 hears =A124.350.
        SIMRadio.My.MySettings.Default.RU1map = ru1map
        SIMRadio.My.MySettings.Default.RU2map = ru2map
        form = NewForm()
        form.cmbCOM1st.Text = panel1.Port
        form.cmbCOM2nd.Text = panel2.Port
        form.chkCOMAuto.Checked = True
        Assert.True(WaitFor(Function() form.SerialPortRU1.IsOpen AndAlso form.SerialPortRU2.IsOpen))
        Assert.True(Connected(form))
        Return simFile
    End Function

    ''' <summary>
    ''' Counts whole console lines equal to line; ResetSettings cleared the capture, so only this
    ''' test's events are counted.
    ''' </summary>
    Private Function Printed(line As String) As Integer
        Return Harness.Printed.ToString().Split({Environment.NewLine}, StringSplitOptions.None).Count(Function(l) l = line)
    End Function

    <Fact>
    Public Sub HandshakeMarksThePanelReadyAndRefreshesIt()
        StartWithPanels()
        form.DomainBrightness.SelectedIndex = form.DomainBrightness.Items.IndexOf("7")
        Assert.True(panel1.Hears("=A118.500"))
        panel1.Forget()
        ' This is panel1's handshake: it is expected to turn blue and get the brightness, the
        ' values and @P1, while panel2, which sent none, keeps the default colour.
        panel1.Says("SIMRadio" & vbCr)
        Assert.True(WaitFor(Function() form.lblCN1.ForeColor = Color.Blue))
        Assert.True(panel1.Hears("@P1"))
        Assert.Equal({"@B7", "=A118.500", "=B121.900", "=E110.50", "=F113.90", "=K012.3", "=X085", "=J1200", "<a1", "<g1", "@P1"}, panel1.Heard())
        Assert.Equal(SystemColors.ControlText, form.lblCN2.ForeColor)
    End Sub

    <Fact>
    Public Sub OnlyChangedValuesAreSentByTheMap()
        Dim simFile = StartWithPanels(ru1map:=2, ru2map:=1)
        Assert.True(panel1.Hears("@P1"))
        Assert.True(panel2.Hears("@P1"))
        Assert.Contains("=A124.350", panel1.Heard())
        Assert.Contains("=A118.500", panel2.Heard())
        Assert.Contains("=J1200", panel2.Heard())
        panel1.Forget()
        panel2.Forget()
        ' ReadVariables keeps the last line for a name, so this appended line replaces COM2's
        ' frequency; panel1, on map 2, gets 125.1 as =A125.100.
        File.AppendAllText(simFile, "COM ACTIVE FREQUENCY:2=125.1" & vbLf)
        Assert.True(panel1.Hears("=A125.100"))
        ' After 500 ms only the changed value has gone out, and nothing has reached panel2, which
        ' shows COM1.
        WaitFor(Function() False, 500)
        Assert.Equal({"=A125.100"}, panel1.Heard())
        Assert.Empty(panel2.Heard())
    End Sub

    <Fact>
    Public Sub PanelCommandsBecomeEventsOfItsConsole()
        StartWithPanels()
        ' Two A02 commands and one A04 become two COM_RADIO_WHOLE_INC events and one
        ' COM_RADIO_FRACT_INC; the trailing 0 is the data, printed with Hex.
        panel1.Says("A02" & vbCr & "A02" & vbCr & "A04" & vbCr)
        Assert.True(WaitFor(Function() Printed("COM_RADIO_WHOLE_INC 0") = 2 AndAlso Printed("COM_RADIO_FRACT_INC 0") = 1))
        panel1.Says("P1" & vbCr)
        ' The same A02 sent from panel2 gives the COM2 event, because that unit is on map 2.
        panel2.Says("A02" & vbCr)
        Assert.True(WaitFor(Function() Printed("COM2_RADIO_WHOLE_INC 0") = 1 AndAlso Printed("RADIO_VOR1_IDENT_TOGGLE 0") = 1))
        ' After another 300 ms the counts are unchanged, so no command was sent twice.
        WaitFor(Function() False, 300)
        Assert.Equal(2, Printed("COM_RADIO_WHOLE_INC 0"))
        Assert.Equal(1, Printed("RADIO_VOR1_IDENT_TOGGLE 0"))
    End Sub

    <Fact>
    Public Sub PortChosenFromTheListIsSavedAndOpened()
        ResetSettings()
        form = NewForm()
        ' The first item is a path that cannot be opened: choosing it leaves the port shut and
        ' puts an error in TextRU1Return.
        form.cmbCOM1st.Items.AddRange({"/nonexistent/port", panel1.Port})
        form.cmbCOM1st.SelectedIndex = 0
        Assert.False(form.SerialPortRU1.IsOpen)
        Assert.NotEqual("Closed", form.TextRU1Return.Text)
        Assert.NotEmpty(form.TextRU1Return.Text)
        ' Choosing the pseudo-terminal saves its name and opens the port at once, without Auto
        ' being ticked.
        form.cmbCOM1st.SelectedIndex = 1
        Assert.Equal(panel1.Port, SIMRadio.My.MySettings.Default.COM1stName)
        Assert.True(form.SerialPortRU1.IsOpen)
        form.btnCOMDisc.PerformClick()
        Assert.True(panel1.Hears("@P0"))
        Assert.Equal("Closed", form.TextRU1Return.Text)
        Assert.False(form.SerialPortRU1.IsOpen)
    End Sub

    <Fact>
    Public Sub NewMapIsSavedAndReopensAndReconnects()
        StartWithPanels()
        Assert.True(panel2.Hears("=A124.350"))
        panel2.Forget()
        form.cmbRU2.Items.AddRange({"0", "1", "2"})
        ' The items are added here, so index 1 is the value 1; the port is closed and reopened, so
        ' @P0 is heard before map 1's values.
        form.cmbRU2.SelectedIndex = 1
        Assert.Equal(1, SIMRadio.My.MySettings.Default.RU2map)
        Assert.True(form.SerialPortRU2.IsOpen)
        Assert.True(panel2.Hears("=A118.500"))
        Assert.Equal("@P0", panel2.Heard().First())
    End Sub

    <Fact>
    Public Sub DisconnectTellsBothPanelsAndPutsTheFieldsBack()
        StartWithPanels()
        Assert.True(panel2.Hears("@P1"))
        ' While connected, the button disconnects, and the fields go back to ?.
        form.btnSCConnect.PerformClick()
        Assert.Equal("?", form.TextCOM1A.Text)
        Assert.Equal("?", form.TextNAV2S.Text)
        Assert.Equal("Try Connect...", form.btnSCConnect.Text)
        Assert.True(panel1.Hears("@P0"))
        Assert.True(panel2.Hears("@P0"))
    End Sub

    <Fact>
    Public Sub SimulatorQuittingDisconnectsAndTellsBothPanels()
        Dim simFile = StartWithPanels()
        Assert.True(panel2.Hears("@P1"))
        ' With the file gone, ReceiveMessage raises OnRecvQuit; the button then reads Connect, not
        ' the Try Connect... that a manual disconnect leaves.
        File.Delete(simFile)
        Assert.True(WaitFor(Function() form.TextSCStatus.Text = "Disconnected from FSX"))
        Assert.Equal("Connect", form.btnSCConnect.Text)
        Assert.True(panel1.Hears("@P0"))
        Assert.True(panel2.Hears("@P0"))
    End Sub

    <Fact>
    Public Sub ClosingTellsBothPanels()
        StartWithPanels()
        Assert.True(panel2.Hears("@P1"))
        form.Close()
        Assert.True(panel1.Hears("@P0"))
        Assert.True(panel2.Hears("@P0"))
    End Sub
End Class
