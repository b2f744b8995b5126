Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class ForeFlightTests
    Inherits WindowTest

    Private ReadOnly listener As New UdpClient(New IPEndPoint(IPAddress.Loopback, 49002))

    ''' <summary>
    ''' The socket is closed after the window, which frees the port for the next test's listener.
    ''' </summary>
    Public Overrides Sub Dispose()
        MyBase.Dispose()
        listener.Close()
    End Sub

    Private Function Received() As String
        Dim from As IPEndPoint = Nothing
        Return Encoding.ASCII.GetString(listener.Receive(from))
    End Function

    <Fact>
    Public Sub EnabledSendsPositionAndAttitude()
        ResetSettings(NewSimFile())
        form = NewForm()
        Assert.True(Connected(form))
        form.chkGPSEnabled.Checked = True
        Assert.True(SIMRadio.My.MySettings.Default.ForeFlightIntfc)
        Assert.True(WaitFor(Function() listener.Available > 0))
        Assert.Equal("-122.309", form.TextPlaneLongitude.Text)
        Assert.Equal("XGPSFSXGPS,-122.309,47.449,1524.0,28.6,55.0", Received())
        Assert.Equal("XATTFSXGPS,28.6,2.9,-5.7", Received())
        ' After unticking, the 600 ms wait lets datagrams already sent arrive so they can be
        ' drained; the last wait then counts only sends made after the change.
        form.chkGPSEnabled.Checked = False
        WaitFor(Function() False, 600)
        While listener.Available > 0
            Received()
        End While
        Assert.False(WaitFor(Function() listener.Available > 0, 1200))
    End Sub
End Class
