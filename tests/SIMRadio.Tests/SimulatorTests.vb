''' <summary>
''' Drives Form1 against the SimConnect class, which reads the file named by SIMCONNECT_STANDIN and
''' prints each event it is sent to the console that ResetSettings captures. Each test resets the
''' saved settings, names a fresh copy of sim.txt or no file at all, opens a new window, and checks
''' its text boxes or the printed lines. When the variable is unset or its file is missing, the
''' SimConnect constructor throws COMException, which the form shows as SIMCONNECT not found. Saved
''' settings are checked by closing one window and opening another.
''' </summary>
Public Class SimulatorTests
    Inherits WindowTest

    <Fact>
    Public Sub StartShowsEveryFieldUnknown()
        ' No file is named, so the variable is cleared and nothing can connect.
        ResetSettings()
        form = NewForm()
        Assert.Equal("Press button, or Auto", form.TextSCStatus.Text)
        Assert.All({form.TextCOM1A, form.TextCOM1S, form.TextCOM2A, form.TextCOM2S, form.TextNAV1A, form.TextNAV2S, form.TextDME1Dist, form.TextXPonder},
                   Sub(box) Assert.Equal("?", box.Text))
    End Sub

    <Fact>
    Public Sub ConnectWithoutSimulatorSaysNotFound()
        ResetSettings()
        form = NewForm()
        form.btnSCConnect.PerformClick()
        Assert.Equal("SIMCONNECT not found", form.TextSCStatus.Text)
    End Sub

    <Fact>
    Public Sub AutoConnectRetriesEverySecondAndAgainAtStart()
        ' This path has no file yet, so each retry throws until the copy appears; WaitFor's five
        ' seconds leave room for the next one-second retry.
        Dim simFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        ResetSettings(simFile)
        form = NewForm()
        form.chkSCConnectAuto.Checked = True
        Assert.Equal("SIMCONNECT not found", form.TextSCStatus.Text)
        Assert.True(SIMRadio.My.MySettings.Default.AutoConnect)
        File.Copy(NewSimFile(), simFile)
        Assert.True(WaitFor(Function() form.TextSCStatus.Text = "Connected to FSX"))
        form.Close()
        ' AutoConnect was saved, so the new window connects as it starts.
        form = NewForm()
        Assert.True(WaitFor(Function() form.TextSCStatus.Text = "Connected to FSX" AndAlso form.TextCOM1A.Text = "118.50"))
    End Sub

    <Fact>
    Public Sub ConnectShowsTheRadios()
        ResetSettings(NewSimFile())
        form = NewForm()
        Assert.True(Connected(form))
        Assert.True(WaitFor(Function() form.TextSCStatus.Text = "Connected to FSX"))
        Assert.Equal("Disconnect", form.btnSCConnect.Text)
        Assert.Equal("118.50", form.TextCOM1A.Text)
        Assert.Equal("124.35", form.TextCOM2A.Text)
        Assert.Equal("110.50", form.TextNAV1A.Text)
        Assert.Equal("012.3", form.TextDME1Dist.Text)
        Assert.Equal("085", form.TextDME1Speed.Text)
        Assert.Equal("000.0", form.TextDME2Dist.Text)
        Assert.Equal("1200", form.TextXPonder.Text)
        Assert.Equal("Cessna Skyhawk", form.TextBoxInfo.Text)
        Assert.True(form.chkElecMaster.Checked)
        Assert.Equal("CM: 0, EL: 0, AV: 0, NV: 0", form.TextPPTesting.Text)
    End Sub

    <Fact>
    Public Sub VariableTheSimulatorLacksGivesAnException()
        ' The form defines NAV DME:2 but the file lacks it, so ReceiveMessage raises
        ' OnRecvException once for that name.
        ResetSettings(NewSimFile("NAV DME:2"))
        form = NewForm()
        Assert.True(Connected(form))
        Assert.True(WaitFor(Function() form.TextSCStatus.Text = "Exception received:"))
    End Sub

    <Fact>
    Public Sub ButtonsSendTheirEvents()
        ResetSettings(NewSimFile())
        form = NewForm()
        Assert.True(Connected(form))
        For Each button In {form.btnCOM1swap, form.btnCOM2swap, form.btnNAV1swap, form.btnNAV2swap, form.btnCOM1set, form.btnCOM2set,
                            form.btnTransponder1, form.btnTransponder2, form.btnTransponder3, form.btnPauseToggle, form.btnGPS}
            button.PerformClick()
        Next
        ' TransmitClientEvent prints the data with Hex, so these numbers are hexadecimal digits.
        Assert.Equal({"COM_STBY_RADIO_SWAP 0", "COM2_RADIO_SWAP 0", "NAV1_RADIO_SWAP 0", "NAV2_RADIO_SWAP 0", "COM_STBY_RADIO_SET 11875",
                      "COM2_STBY_RADIO_SET 11950", "XPNDR_SET 1200", "XPNDR_SET 1320", "XPNDR_SET 1450", "PAUSE_TOGGLE 0", "PANEL_3 1"},
                     Printed.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub UpdateTypeComesBackInANewWindow()
        Dim simFile = NewSimFile()
        ResetSettings(simFile)
        form = NewForm()
        Assert.Equal("SIM_FRAME", form.cmbUpdateType.Text)
        form.cmbUpdateType.SelectedIndex = 2
        form.Close()
        ' These are set after the first window closed, so the second window reads them. With
        ' PER_SECOND and 100, Request.Due sends once and then skips the next 100 periods, one per
        ' second, so 119.1 does not appear within 1.5 s.
        SIMRadio.My.MySettings.Default.SIMPeriodDivider = 100
        SIMRadio.My.MySettings.Default.AutoConnect = True
        form = NewForm()
        Assert.Equal("PER_SECOND", form.cmbUpdateType.Text)
        ' The connect at start asks for the saved period and interval: no second send comes soon.
        Assert.True(WaitFor(Function() form.TextCOM1A.Text = "118.50"))
        File.AppendAllText(simFile, "COM ACTIVE FREQUENCY:1=119.1" & vbLf)
        Assert.False(WaitFor(Function() form.TextCOM1A.Text <> "118.50", 1500))
    End Sub

    <Fact>
    Public Sub SerialAutoBrightnessAndIntervalComeBackInANewWindow()
        ResetSettings()
        form = NewForm()
        ' Auto is ticked with no ports named; all three choices are then expected back from the
        ' saved settings.
        form.chkCOMAuto.Checked = True
        ' Under Mono only a change of the selected item raises SelectedItemChanged, as the user's arrows do.
        form.DomainBrightness.SelectedIndex = form.DomainBrightness.Items.IndexOf("9")
        form.DomainPeriodDivider.SelectedIndex = form.DomainPeriodDivider.Items.IndexOf("5")
        form.Close()
        form = NewForm()
        Assert.True(form.chkCOMAuto.Checked)
        Assert.Equal("9", form.DomainBrightness.Text)
        Assert.Equal("5", form.DomainPeriodDivider.Text)
    End Sub
End Class
