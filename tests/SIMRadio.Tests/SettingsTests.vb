Public Class SettingsTests

    <Fact>
    Public Sub DefaultsSurviveASaveBeforeTheyAreRead()
        ' A first start: no saved settings (Mono keeps them in <company>/SIMRadio.Tests_<evidence>/), none read yet.
        For Each folder In Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SIMRadio.Tests_*", SearchOption.AllDirectories)
            Directory.Delete(folder, True)
        Next
        Dim settings As New SIMRadio.My.MySettings() With {.ForeFlightAddress = "127.0.0.1"}
        ' Form1_Load saves before it reads the brightness and the ports.
        settings.Save()
        Assert.Equal({"0", "NONE"}, {settings.Brightness, settings.COM1stName})
        settings.Reload()
        Assert.Equal({"0", "NONE"}, {settings.Brightness, settings.COM1stName})
    End Sub
End Class
