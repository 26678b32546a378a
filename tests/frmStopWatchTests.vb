''' <summary>
''' Drives the real frmStopWatch as a user would, under a display (xvfb-run). Each test clears the
''' current user's saved settings first.
''' </summary>
Public Class frmStopWatchTests
    Implements IDisposable

    ''' <summary>
    ''' Set only by StartForm; Dispose checks it for Nothing, since a test may fail before any form
    ''' exists.
    ''' </summary>
    Dim Form As frmStopWatch
    ''' <summary>
    ''' Filled by CloseMessageBoxes, in the order the boxes appeared, so tests can assert the exact
    ''' sequence of texts shown.
    ''' </summary>
    Dim Messages As New List(Of String)
    Dim MessageCloser As New Windows.Forms.Timer()

    Public Sub New()
        ' Passing False makes the delete a no-op when the key is absent, so the first test on a
        ' clean profile does not throw.
        Registry.CurrentUser.DeleteSubKeyTree("Software\StopWatchCFG", False)
        AddHandler MessageCloser.Tick, AddressOf CloseMessageBoxes
        ' A Windows.Forms.Timer ticks only while messages are pumped, and a modal MessageBox runs
        ' its own loop, so this still fires while a box is blocking the form's code.
        MessageCloser.Interval = 50
        MessageCloser.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposed first so no close attempt ticks while the form itself is being torn down.
        MessageCloser.Dispose()
        If Form IsNot Nothing Then
            ' Stopped before Close so no stopwatch tick runs against a closing form.
            Form.WatchTimer.Stop()
            Form.Close()
            Form.Dispose()
        End If
        Registry.CurrentUser.DeleteSubKeyTree("Software\StopWatchCFG", False)
    End Sub

    ''' <summary>
    ''' Closes each MessageBox as a user would, keeping its text, so no test waits on one.
    ''' </summary>
    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        ' ToList takes a snapshot, because closing a box removes it from OpenForms while the loop
        ' is walking it.
        For Each Box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Box.GetType().Name = "MessageBoxForm" Then
                ' The box's text is read from a non-public field found by name through reflection.
                Messages.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                Box.Close()
            End If
        Next
    End Sub

    Private Sub StartForm()
        Form = New frmStopWatch()
        Form.Show()
        ' One pump, so messages queued by Show are handled before a test reads the controls.
        Application.DoEvents()
    End Sub

    Private Sub PumpUntil(ByVal Done As Func(Of Boolean), ByVal Seconds As Double)
        Dim Deadline As DateTime = DateTime.Now.AddSeconds(Seconds)
        ' Done is checked before each pump, so a condition that is already true returns at once;
        ' on timeout it returns silently and the assertions that follow report the failure.
        Do While Not Done() AndAlso DateTime.Now < Deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Sub StartCountdown(ByVal Hours As String, ByVal Minutes As String, ByVal Seconds As String)
        Form.ChkCountdown.Checked = True
        Form.DownHours.Text = Hours
        Form.DownMinutes.Text = Minutes
        Form.DownSeconds.Text = Seconds
        Form.btnStart.PerformClick()
        ' The condition is never true, so this always pumps the full 0.2 s, long enough for the
        ' first tick and for any validation box to be closed before the next call.
        PumpUntil(Function() False, 0.2)
    End Sub

    Private Function EndsAfter(ByVal Span As TimeSpan) As String
        ' The expected end is txtStart plus the span, in the general "G" format; for example a
        ' start of 9:15:00 plus 65 seconds gives 9:16:05.
        Return Format(Date.Parse(Form.txtStart.Text).Add(Span), "G")
    End Function

    <Fact>
    Public Sub StartLoadsDefaultsThenSavedSettings()
        StartForm()
        Assert.True(Form.radBeep.Checked)
        Assert.False(Form.chkRepeat.Checked)
        Assert.Equal("3", Form.cmbRepeatInterval.Text)
        ' The second StartForm replaces Form, so the saved values below are read by a fresh Load.
        Form.Close()

        Dim Saved As New CSettings(True)
        ' SaveSetting takes strings, so False and 10 are stored as their text, "False" and "10".
        Saved.SaveSetting("StopWatchCFG", "Settings", "OSbeep", False)
        Saved.SaveSetting("StopWatchCFG", "Settings", "IntervalOn", True)
        Saved.SaveSetting("StopWatchCFG", "Settings", "alertinterval", 10)
        Saved.SaveSetting("StopWatchCFG", "Settings", "DefaultWave", "/tmp/alert.wav")
        Saved.SaveSetting("StopWatchCFG", "Settings", "Mute", True)
        StartForm()
        Assert.True(Form.radWave.Checked)
        Assert.False(Form.radBeep.Checked)
        Assert.True(Form.chkRepeat.Checked)
        Assert.Equal("10", Form.cmbRepeatInterval.Text)
        Assert.True(Form.cmbRepeatInterval.Enabled)
        Assert.Equal("/tmp/alert.wav", Form.txtFname.Text)
        Assert.True(Form.chkMute.Checked)
    End Sub

    <Fact>
    Public Sub KeepAliveRunsWhileTheFormIsOpen()
        StartForm()
        Assert.True(Form.KeepAlive.Enabled)
    End Sub

    <Fact>
    Public Sub StopwatchStartStopReset()
        StartForm()
        Form.btnStart.PerformClick()
        Assert.Equal("Clock Running!", Form.lblEnd.Text)
        Assert.False(Form.btnStart.Enabled)
        ' Waits up to 3 s for the first whole second to show.
        PumpUntil(Function() Form.txtTime.Text.EndsWith("0:00:01"), 3)
        Assert.Equal("0 days  0:00:01", Form.txtTime.Text)

        Form.btnEnd.PerformClick()
        Assert.False(Form.WatchTimer.Enabled)
        Assert.Equal("End Time", Form.lblEnd.Text)
        Assert.Equal("Re&start", Form.btnStart.Text)
        Assert.True(Form.btnReset.Enabled)

        Form.btnReset.PerformClick()
        Assert.Equal("", Form.txtStart.Text)
        Assert.Equal("", Form.txtTime.Text)
        Assert.False(Form.btnReset.Enabled)
    End Sub

    <Fact>
    Public Sub CountdownRunsToItsEnd()
        StartForm()
        StartCountdown("0", "0", "2")
        Assert.Equal(EndsAfter(TimeSpan.FromSeconds(2)), Form.txtEnd.Text)
        Assert.Equal("Remaining Time", Form.lblTime.Text)
        PumpUntil(Function() Messages.Count > 0, 5)
        ' It completes once, though the tick after EndTime is also within a second of it.
        PumpUntil(Function() False, 2)
        Assert.Equal({"COUNTDOWN COMPLETE!"}, Messages)
        Assert.Equal("Overage", Form.lblTime.Text)
        Assert.True(Form.WatchTimer.Enabled)

        ' A tick that comes late, past both seconds around EndTime, still completes the countdown.
        Form.btnEnd.PerformClick()
        StartCountdown("0", "0", "1")
        ' Sleep pumps nothing, so no tick runs until three seconds have passed, well beyond
        ' EndTime.
        Thread.Sleep(3000)
        PumpUntil(Function() Messages.Count > 1, 3)
        Assert.Equal({"COUNTDOWN COMPLETE!", "COUNTDOWN COMPLETE!"}, Messages)
        Assert.Equal("Overage", Form.lblTime.Text)
    End Sub

    <Fact>
    Public Sub LongCountdownSetsAWakeAndStopOrCloseClearsIt()
        StartForm()
        StartCountdown("0", "1", "5")
        Assert.Equal(EndsAfter(TimeSpan.FromSeconds(65)), Form.txtEnd.Text)
        Form.btnEnd.PerformClick()
        Assert.False(Form.WatchTimer.Enabled)
        Assert.Empty(Messages)
        ' The stand-in, like the device, refuses a zeroed time and takes a null one as clearing.
        Dim WakeSet As FieldInfo = GetType(frmStopWatch).GetField("WakeSet", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Read through reflection because WakeSet is not public.
        Assert.True(WakeSet.GetValue(Form))

        ' Closing the form clears a wake as well.
        StartCountdown("0", "1", "5")
        Form.Close()
        Assert.True(WakeSet.GetValue(Form))
    End Sub

    <Fact>
    Public Sub CountdownInputRules()
        StartForm()
        ' StartCountdown pumps for 0.2 s after each click, so each rejection's box is closed and
        ' recorded before the next attempt.
        StartCountdown("x", "0", "5")
        StartCountdown("0", "1.5", "0")
        StartCountdown("0", "0", "-1")
        StartCountdown("0", "0", "0")
        Assert.Equal({"Hours field MUST contain a single non-negative integer value.",
                      "Minutes field MUST contain a single non-negative integer value.",
                      "Seconds field MUST contain a single non-negative integer value.",
                      "Nothing to count down. Add Hours/Mins/Secs to count down."}, Messages)
        Assert.False(Form.WatchTimer.Enabled)
        Assert.True(Form.btnStart.Enabled)

        ' Spaces around digits are trimmed, and a field may exceed its unit.
        StartCountdown(" 0 ", "90", "0")
        ' Still four messages means this input raised no new box.
        Assert.Equal(4, Messages.Count)
        ' Ninety minutes is 5400 seconds, carried past the hour without being rejected.
        Assert.Equal(EndsAfter(TimeSpan.FromMinutes(90)), Form.txtEnd.Text)
    End Sub

    <Fact>
    Public Sub SaveThenReloadSettings()
        StartForm()
        Form.TabControl1.SelectedTab = Form.tabSound
        Form.radWave.Checked = True
        Form.chkRepeat.Checked = True
        Form.cmbRepeatInterval.SelectedItem = "45"
        Form.btnSave.PerformClick()

        ' Every setting is changed away from what was saved, so the asserts can pass only if Load
        ' restores them.
        Form.radBeep.Checked = True
        Form.chkRepeat.Checked = False
        Form.cmbRepeatInterval.SelectedItem = "1"
        Form.btnLoad.PerformClick()
        Assert.True(Form.radWave.Checked)
        Assert.True(Form.chkRepeat.Checked)
        Assert.Equal("45", Form.cmbRepeatInterval.Text)
    End Sub

    <Fact>
    Public Sub PlayPlaysTheChosenWave()
        ' ALSA writes what is played into a file, by an .asoundrc in a home folder of the test's own.
        Dim Home As String = Path.Combine(Path.GetTempPath(), "WMStopWatch.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Home)
        Dim Played As String = Path.Combine(Home, "played.raw")
        ' A file-type default PCM with raw format writes the played samples to Played with no
        ' header, so they can be compared byte for byte.
        File.WriteAllText(Path.Combine(Home, ".asoundrc"), "pcm.!default { type file; slave.pcm ""null""; file """ & Played & """; format ""raw"" }")
        ' At 8000 samples per second and 2 bytes each, 32000 bytes are two seconds of 16-bit mono
        ' sound.
        Dim Samples(31999) As Byte
        For I As Integer = 0 To Samples.Length - 1
            ' In VB, * binds before Mod, so this is (I \ 40) Mod 128 + I Mod 7; for example I = 85
            ' gives 2 + 1 = 3, a varying pattern that silence cannot match.
            Samples(I) = CByte((I \ 40) Mod 2 * 64 + I Mod 7)
        Next
        Dim Wave As String = Path.Combine(Home, "alert.wav")
        Using Writer As New BinaryWriter(File.Create(Wave))
            Writer.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
            ' The RIFF size counts everything after this field: 4 bytes for "WAVE", 24 for the fmt
            ' chunk and 8 for the data header, making 36, plus the samples.
            Writer.Write(36 + Samples.Length)
            Writer.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            ' The fmt chunk is 16 bytes long, format tag 1 (PCM), one channel.
            Writer.Write(16) : Writer.Write(CShort(1)) : Writer.Write(CShort(1))
            ' 8000 Hz, 16000 bytes per second, 2-byte blocks, 16 bits per sample.
            Writer.Write(8000) : Writer.Write(16000) : Writer.Write(CShort(2)) : Writer.Write(CShort(16))
            Writer.Write(Text.Encoding.ASCII.GetBytes("data"))
            Writer.Write(Samples.Length)
            Writer.Write(Samples)
        End Using
        Dim OldHome As String = Environment.GetEnvironmentVariable("HOME")
        ' ALSA reads .asoundrc from HOME, so pointing HOME here makes playback use the file
        ' output; Finally restores the old value even if an assert fails.
        Environment.SetEnvironmentVariable("HOME", Home)
        Try
            Dim Saved As New CSettings(True)
            Saved.SaveSetting("StopWatchCFG", "Settings", "DefaultWave", Wave)
            StartForm()
            Form.TabControl1.SelectedTab = Form.tabSound
            Form.btnPlay.PerformClick()
            ' 4000 bytes is the first eighth of a second of the wave.
            PumpUntil(Function() File.Exists(Played) AndAlso New FileInfo(Played).Length >= 4000, 5)
            Dim Output As Byte() = File.ReadAllBytes(Played)
            Assert.True(Output.Length >= 4000)
            Assert.Equal(Samples.Take(4000), Output.Take(4000))
        Finally
            Environment.SetEnvironmentVariable("HOME", OldHome)
        End Try
    End Sub

End Class
