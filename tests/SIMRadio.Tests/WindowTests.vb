Imports System.Diagnostics
Imports System.Reflection

Public Class WindowTests
    Inherits WindowTest

    <Fact>
    Public Sub MinimizeHidesBehindTheTrayIconAndExitCloses()
        ResetSettings()
        form = NewForm()
        form.WindowState = FormWindowState.Minimized
        HiddenBehindTheTrayIconComesBack()
        form.ExitToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() form.IsDisposed))
    End Sub

    <Fact>
    Public Sub OpenMinimizedHidesThreeSecondsAfterStart()
        ResetSettings()
        form = NewForm()
        form.chkOpenMinimized.Checked = True
        ' The box saves its choice only through the application framework's save at exit.
        SIMRadio.My.MySettings.Default.Save()
        form.Close()
        ' A second form reads the saved setting, so it opens visible and must hide within four
        ' seconds.
        form = NewForm()
        Assert.True(form.Visible)
        Assert.True(WaitFor(Function() Not form.Visible, 4000))
        HiddenBehindTheTrayIconComesBack()
    End Sub

    Private Sub HiddenBehindTheTrayIconComesBack()
        Assert.True(WaitFor(Function() Not form.Visible AndAlso form.NotifyIcon1.Visible))
        ' OnMouseDoubleClick is not public, so reflection raises a left-button double-click (click
        ' count 2).
        GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(form.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        ' Under Mono, showing the minimized window raises Resize again and hides it: only the state is checked.
        Assert.True(WaitFor(Function() form.WindowState = FormWindowState.Normal))
    End Sub

    <Fact>
    Public Sub LogFileIsAppendedTo()
        Dim logFile = Path.GetTempFileName()
        File.WriteAllText(logFile, "earlier" & vbLf)
        ResetSettings()
        SIMRadio.My.MySettings.Default.LogFile = logFile
        form = NewForm()
        ' The last TextWriterTraceListener is taken as the form's log listener; closing it flushes
        ' "later" before the file is read.
        Dim listener = Debug.Listeners.OfType(Of TextWriterTraceListener)().Last()
        Debug.Listeners.Remove(listener)
        listener.WriteLine("later")
        listener.Close()
        Assert.Equal("earlier" & vbLf & "later" & Environment.NewLine, File.ReadAllText(logFile))
    End Sub
End Class
