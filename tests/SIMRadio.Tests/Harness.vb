Imports System.Diagnostics
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts each test's window from the default settings, with ForeFlight on loopback and the
' simulator's stand-in reading the test's own copy of stubs/sim.txt.
Friend Module Harness

    Friend ReadOnly Printed As New StringWriter()

    ' A copy of stubs/sim.txt, less the variable leftOut if one is named.
    Friend Function NewSimFile(Optional leftOut As String = Nothing) As String
        Dim lines = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sim.txt"))
        Dim simFile = Path.GetTempFileName()
        File.WriteAllLines(simFile, lines.Where(Function(l) Not l.StartsWith(leftOut & "=")))
        Return simFile
    End Function

    Friend Sub ResetSettings(Optional simFile As String = Nothing)
        SIMRadio.My.MySettings.Default.Reset()
        SIMRadio.My.MySettings.Default.ForeFlightAddress = "127.0.0.1"
        SIMRadio.My.MySettings.Default.Save()
        Environment.SetEnvironmentVariable("SIMCONNECT_STANDIN", simFile)
        Console.SetOut(Printed)
        Printed.GetStringBuilder().Clear()
    End Sub

    Friend Function NewForm() As SIMRadio.Form1
        Dim form As New SIMRadio.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' Runs the window's messages until the condition holds or five seconds pass.
    Friend Function WaitFor(condition As Func(Of Boolean), Optional milliseconds As Integer = 5000) As Boolean
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While DateTime.Now < until
        Return False
    End Function

    Friend Function Connected(form As SIMRadio.Form1) As Boolean
        form.btnSCConnect.PerformClick()
        Return WaitFor(Function() form.TextCOM1A.Text <> "?")
    End Function
End Module

' A test of the window: whatever window it left open is closed after it.
Public MustInherit Class WindowTest
    Implements IDisposable

    Protected form As SIMRadio.Form1

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Close()
    End Sub
End Class

' A panel played through socat: the program opens Port, a pseudo-terminal; the player is socat's
' standard input and output, and what the program writes arrives here line by line.
Friend Class Panel
    Implements IDisposable

    Friend ReadOnly Port As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly player As Process
    Private ReadOnly lines As New List(Of String)

    Friend Sub New()
        player = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Port & " STDIO") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        AddHandler player.OutputDataReceived, Sub(sender, e)
                                                  If e.Data Is Nothing Then Return
                                                  SyncLock lines
                                                      lines.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        player.BeginOutputReadLine()
        WaitFor(Function() File.Exists(Port))
    End Sub

    Friend Sub Says(text As String)
        player.StandardInput.Write(text)
        player.StandardInput.Flush()
    End Sub

    Friend Function Heard() As String()
        SyncLock lines
            Return lines.ToArray()
        End SyncLock
    End Function

    Friend Function Hears(line As String) As Boolean
        Return WaitFor(Function() Heard().Contains(line))
    End Function

    Friend Sub Forget()
        SyncLock lines
            lines.Clear()
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        player.Kill()
        player.WaitForExit()
        File.Delete(Port)
    End Sub
End Class
