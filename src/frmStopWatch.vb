' A stopwatch and countdown timer form for a device whose coredll exports idle-timer, power and
' scheduling calls. Start records StartTime. In countdown mode it also builds EndTime from three
' digit fields and, for countdowns of at least a minute, asks CeRunAppAtTime to relaunch the app
' WakeLeadTime seconds before the end. Each WatchTimer tick refreshes the display. Near the end of
' a countdown the tick forces the device awake, sounds the alert once at completion and can keep
' repeating it. End and closing the form both cancel the scheduled relaunch. Preferences persist
' through CSettings under fixed keys, and LoadSettings runs on form load.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Text.RegularExpressions

Public Class frmStopWatch
    ''' <summary>
    ''' The CodeBase string is the application name handed to CeRunAppAtTime, both when scheduling
    ''' and when cancelling, so both calls name the same program.
    ''' </summary>
    Dim FullAppName As String = Assembly.GetExecutingAssembly().GetName().CodeBase
    Dim AppPath As String = Path.GetDirectoryName(FullAppName)
    ''' <summary>
    ''' StartTime is set by Start. EndTime is the countdown target while running and is overwritten
    ''' with the actual stop moment by End.
    ''' </summary>
    Dim StartTime As DateTime, EndTime As DateTime
    Dim TimeTotal As TimeSpan
    ''' <summary>
    ''' WakeTime is the relaunch moment. SystemWakeTime holds the same value split into fields for
    ''' the native call.
    ''' </summary>
    Dim WakeTime As DateTime, SystemWakeTime As SYSTEMTIME
    Dim cntdwnHours As Integer, cntdwnSeconds As Integer, cntdwnMinutes As Integer, AlertInterval As Integer
    ''' <summary>
    ''' WakeLeadTime sets how many seconds before EndTime the relaunch is scheduled. It also sets
    ''' how wide the window is in which the tick handler forces power on.
    ''' </summary>
    Dim WakeLeadTime As Integer = 30, DefaultWave As String
    Dim alert As New Sound("")    ' Default wav file, may be null,
    ' but needs to create an instantiated instance of the sound class so that method
    ' does not complain about using the object when it hasn't been "Dim'd as New"
    Dim WakeSet As Boolean, mySettings As New CSettings(True)

    Private Const AppTitle As String = "StopWatchCFG"
    Private Const Settings As String = "Settings"
    Private Const keyOSbeep As String = "OSbeep"
    Private Const keyIntervalOn As String = "IntervalOn"
    Private Const keyAlertInterval As String = "alertinterval"
    Private Const keyDefaultWave As String = "DefaultWave"
    Private Const keyMute As String = "Mute"

    ''' <summary>
    ''' Eight 16-bit fields in the order the native SYSTEMTIME layout expects. The struct is filled
    ''' from WakeTime in btnStart_Click.
    ''' </summary>
    Public Structure SYSTEMTIME
        Dim wYear As Int16
        Dim wMonth As Int16
        Dim wDayOfWeek As Int16
        Dim wDay As Int16
        Dim wHour As Int16
        Dim wMinute As Int16
        Dim wSecond As Int16
        Dim wMilliseconds As Int16
    End Structure

    ''' <summary>
    ''' SetSystemPowerState is called with POWER_STATE_ON together with POWER_FORCE from the
    ''' countdown tick.
    ''' </summary>
    Private Const POWER_STATE_ON As Integer = &H10000
    Private Const POWER_STATE_OFF As Integer = &H20000
    Private Const POWER_STATE_SUSPEND As Integer = &H200000
    Const POWER_FORCE As Integer = 4096
    Declare Function SetSystemPowerState Lib "Coredll" _
            (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef psState As String, _
            ByVal StateFlags As Integer, _
            ByVal Options As Integer) As Integer

    ''' <summary>
    ''' This overload passes a filled SYSTEMTIME by reference to schedule a run of AppName at that
    ''' moment.
    ''' </summary>
    Declare Function CeRunAppAtTime Lib "coredll" ( _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef _
        AppName As String, ByRef ExecTime As SYSTEMTIME) As Boolean
    ' IntPtr.Zero passes a null time, which cancels the scheduled run.
    Declare Function CeRunAppAtTime Lib "coredll" ( _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef _
        AppName As String, ByVal ExecTime As IntPtr) As Boolean

    'Overcoming idle timer CF
    Declare Sub SystemTimerReset Lib "coredll.dll" Alias "SystemIdleTimerReset" ()

    ''' <summary>
    ''' Cancelling on close stops a previously scheduled relaunch from starting the app after the
    ''' form is gone.
    ''' </summary>
    Public Sub cleanup(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Me.Closed

        WakeSet = CeRunAppAtTime(FullAppName, IntPtr.Zero)

    End Sub


    Public Shared Sub Main()
        Application.Run(frmStopWatch)
    End Sub


    Private Sub frmStopWatch_Load(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Load
        LoadSettings()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        With mySettings
            .SaveSetting(AppTitle, Settings, keyOSbeep, Me.radBeep.Checked)
            .SaveSetting(AppTitle, Settings, keyIntervalOn, Me.chkRepeat.Checked)
            .SaveSetting(AppTitle, Settings, keyAlertInterval, AlertInterval)
            .SaveSetting(AppTitle, Settings, keyDefaultWave, DefaultWave)
            .SaveSetting(AppTitle, Settings, keyMute, Me.chkMute.Checked)
        End With
    End Sub

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Each GetSetting carries the default used when the key is absent: beep on, repeat off,
    ''' interval 3, no wave file and mute off. alert is rebuilt at the end so that Play uses the
    ''' wave file that was loaded.
    ''' </summary>
    Private Sub LoadSettings()
        With mySettings
            Me.radBeep.Checked = .GetSetting(AppTitle, Settings, keyOSbeep, True)
            Me.chkRepeat.Checked = .GetSetting(AppTitle, Settings, keyIntervalOn, False)
            AlertInterval = .GetSetting(AppTitle, Settings, keyAlertInterval, 3)
            DefaultWave = .GetSetting(AppTitle, Settings, keyDefaultWave, "")
            Me.chkMute.Checked = .GetSetting(AppTitle, Settings, keyMute, False)
        End With

        ' The two radio buttons are kept opposite here, so either a beep or the wave is always
        ' selected.
        Me.radWave.Checked = Not Me.radBeep.Checked
        Me.cmbRepeatInterval.Text = AlertInterval ' Only do at beginning and then 

        ' on cmb list change event 
        Me.txtFname.Text = DefaultWave
        alert = New Sound(DefaultWave)
 
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        ' The stopwatch branch has no end time, and the tick shows elapsed time. The countdown
        ' branch validates input first and changes no button state until every check passes.
        Select Case ChkCountdown.Checked

            Case Is = False
                lblEnd.Text = "Clock Running!"
                StartTime = DateAndTime.Now
                txtStart.Text = Format(StartTime, "G")
                BtnStartedState()
                WatchTimer.Enabled = True

            Case Is = True
                ' IsNumeric resolves to the form's own regex version, so a negative number, a
                ' decimal or a blank field is rejected, with a beep unless muted.
                If IsNumeric(DownHours.Text) = False Then
                    If Not Me.chkMute.Checked Then
                        Beep()
                    End If
                    MessageBox.Show("Hours field MUST contain a single non-negative integer value.")
                    Exit Sub
                End If

                If IsNumeric(DownMinutes.Text) = False Then
                    If Not Me.chkMute.Checked Then
                        Beep()
                    End If
                    MessageBox.Show("Minutes field MUST contain a single non-negative integer value.")
                    Exit Sub
                End If
                If IsNumeric(DownSeconds.Text) = False Then
                    If Not Me.chkMute.Checked Then
                        Beep()
                    End If
                    MessageBox.Show("Seconds field MUST contain a single non-negative integer value.")
                    Exit Sub
                End If
                StartTime = DateAndTime.Now
                cntdwnHours = CType(DownHours.Text, Integer)
                cntdwnMinutes = CType(DownMinutes.Text, Integer)
                cntdwnSeconds = CType(DownSeconds.Text, Integer)
                EndTime = StartTime
                ' Example: starting at 10:00:00 with 0 hours, 2 minutes and 5 seconds gives an
                ' EndTime of 10:02:05.
                EndTime = DateAdd(DateInterval.Hour, cntdwnHours, EndTime)
                EndTime = DateAdd(DateInterval.Minute, cntdwnMinutes, EndTime)
                EndTime = DateAdd(DateInterval.Second, cntdwnSeconds, EndTime)

                ' All-zero fields leave EndTime equal to StartTime, so the start is refused.
                If StartTime = EndTime Then
                    MessageBox.Show("Nothing to count down. Add Hours/Mins/Secs to count down.")
                    Exit Sub
                End If

                BtnStartedState()
                txtStart.Text = Format(StartTime, "G")
                txtEnd.Text = Format(EndTime, "G")


                ' Continuing the example, the countdown spans 125 seconds, so with a lead of 30
                ' the wake is set for 10:01:35. A countdown shorter than 60 seconds schedules
                ' nothing and only sets WakeTime to StartTime.
                If DateDiff(DateInterval.Second, StartTime, EndTime) >= 60 Then
                    WakeTime = DateAdd(DateInterval.Second, WakeLeadTime * -1, EndTime)
                    SystemWakeTime.wYear = CType(WakeTime.Year, Int16)
                    SystemWakeTime.wMonth = CType(WakeTime.Month, Int16)
                    SystemWakeTime.wDay = CType(WakeTime.Day, Int16)
                    ' The DayOfWeek enum counts from Sunday as 0, and it converts directly to the
                    ' numeric day field.
                    SystemWakeTime.wDayOfWeek = CType(WakeTime.DayOfWeek, Int16)
                    SystemWakeTime.wHour = CType(WakeTime.Hour, Int16)
                    SystemWakeTime.wMinute = CType(WakeTime.Minute, Int16)
                    SystemWakeTime.wSecond = CType(WakeTime.Second, Int16)
                    SystemWakeTime.wMilliseconds = CType(WakeTime.Millisecond, Int16)
                    WakeSet = CeRunAppAtTime(FullAppName, SystemWakeTime)
                Else
                    WakeTime = StartTime
                End If
                WatchTimer.Enabled = True
        End Select


    End Sub

    ''' <summary>
    ''' BtnEndedState stops the timer before the final times are taken. In countdown mode, EndTime
    ''' is replaced by the real stop time, so TimeTotal is the full elapsed time.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnd.Click
        BtnEndedState()
        EndTime = DateAndTime.Now
        TimeTotal = EndTime.Subtract(StartTime)
        txtEnd.Text = Format(EndTime, "G")
        ' Example: an elapsed time of 1 day, 2 h, 3 min and 4 s displays as "1 days  2:03:04".
        txtTime.Text = Format(TimeTotal.Days, "###0") & " days  " & Format(TimeTotal.Hours, "###0") & ":" & Format(TimeTotal.Minutes, "00") & ":" & Format(TimeTotal.Seconds, "00")
        WakeSet = CeRunAppAtTime(FullAppName, IntPtr.Zero)

    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        BtnResetState()
    End Sub

    Private Sub WatchTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles WatchTimer.Tick
        Dim TimeTo As Integer
        Select Case ChkCountdown.Checked
            Case Is = False
                txtEnd.Text = Format(DateAndTime.Now, "G")
                TimeTotal = DateAndTime.Now.Subtract(StartTime)
                txtTime.Text = Format(TimeTotal.Days, "###0") & " days  " & Format(TimeTotal.Hours, "###0") & ":" & Format(TimeTotal.Minutes, "00") & ":" & Format(TimeTotal.Seconds, "00")
            Case Is = True
                ' Once EndTime has passed, this span is negative, so its components and the
                ' displayed parts turn negative during overage.
                TimeTotal = EndTime.Subtract(DateAndTime.Now)
                txtTime.Text = Format(TimeTotal.Days, "###0") & " days  " & Format(TimeTotal.Hours, "###0") & ":" & Format(TimeTotal.Minutes, "00") & ":" & Format(TimeTotal.Seconds, "00")
                ' TimeTo is the absolute whole-second distance to EndTime, so it counts up again
                ' after the end. The keep-awake step therefore also fires in the first
                ' WakeLeadTime seconds of overage. DateDiff truncates, so TimeTo is 0 for a second
                ' on each side of EndTime, and the completion branch runs on the first such tick,
                ' or on the first tick after EndTime when a late tick skips both.
                TimeTo = CType(Math.Abs(DateDiff(DateInterval.Second, Now, EndTime)), Integer)

                ' Timing kludge to keep the hardware awake during the last WakeLeadTime seconds
                If (TimeTo <= WakeLeadTime) And (TimeTo Mod 5 = 0) Then
                    ' Mono's VBByRefStr marshalling throws on a Nothing name, so no name is passed as "".
                    SetSystemPowerState("", POWER_STATE_ON, POWER_FORCE)
                    ' The idle timer is reset after the forced power-on, so the device also does
                    ' not fall back into idle during the final seconds.
                    SystemTimerReset()
                End If

                ' The "Overage" caption doubles as a flag that the completion alert has already
                ' fired. Start, Reset and the mode checkbox put the caption back, which re-arms
                ' the alert.
                If (TimeTo = 0 Or EndTime < Now) And lblTime.Text <> "Overage" Then
                    lblTime.Text = "Overage"
                    makenoise()
                    MessageBox.Show("COUNTDOWN COMPLETE!")
                Else
                    ' Repeat alerts play only during overage, on ticks where the negative seconds
                    ' component is a multiple of AlertInterval. With an interval of 3 that is at
                    ' seconds 0, -3, -6 and so on of each minute.
                    If EndTime < Now And chkRepeat.Checked And TimeTotal.Seconds Mod AlertInterval = 0 Then
                        makenoise()
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Only countdown mode shows the hour, minute and second inputs and the mute box. Leaving
    ''' countdown mode resets the inputs to 0.
    ''' </summary>
    Private Sub ChkCountdown_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkCountdown.CheckStateChanged
        DownHours.Visible = ChkCountdown.Checked
        lblhour.Visible = ChkCountdown.Checked
        DownMinutes.Visible = ChkCountdown.Checked
        lblmin.Visible = ChkCountdown.Checked
        DownSeconds.Visible = ChkCountdown.Checked
        lblsec.Visible = ChkCountdown.Checked
        chkMute.Visible = ChkCountdown.Checked
        If ChkCountdown.Checked = True Then
            lblTime.Text = "Remaining Time"
        Else
            lblTime.Text = "Elapsed Time"
            DownHours.Text = "0"
            DownMinutes.Text = "0"
            DownSeconds.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Trims the text, then requires one or more ASCII digits. For example, " 12 " passes, while
    ''' "-1", "1.5" and "" fail.
    ''' </summary>
    Public Function IsNumeric(ByVal strNumeric As String) As Boolean
        Dim r As New Regex("^[0-9]+$")

        Return r.IsMatch(strNumeric.Trim())
    End Function

    ''' <summary>
    ''' Disabling ChkCountdown while running keeps the tick handler on the same branch for the whole
    ''' run.
    ''' </summary>
    Private Sub BtnStartedState()
        If ChkCountdown.Checked = True Then
            lblTime.Text = "Remaining Time"
        Else
            lblTime.Text = "Elapsed Time"
        End If
        txtTime.Text = ""
        txtEnd.Text = ""
        btnStart.Enabled = False

        btnEnd.Enabled = True
        btnReset.Enabled = False
        btnStart.Text = "&Start"
        btnStart.BackColor = Color.Gainsboro
        btnEnd.BackColor = Color.Red
        btnReset.BackColor = Color.Gainsboro
        ChkCountdown.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-enables the mode checkbox and offers Restart and Reset, with End disabled.
    ''' </summary>
    Private Sub BtnEndedState()
        WatchTimer.Enabled = False
        btnEnd.Enabled = False
        btnReset.Enabled = True
        btnStart.Enabled = True
        btnStart.Text = "Re&start"
        lblEnd.Text = "End Time"
        lblTime.Text = "Elapsed Time"
        btnEnd.BackColor = Color.Gainsboro
        btnStart.BackColor = Color.Lime
        btnReset.BackColor = Color.Orange
        ChkCountdown.Enabled = True
    End Sub

    ''' <summary>
    ''' Stops the timer and clears every time field and input, returning the buttons to their idle
    ''' colours.
    ''' </summary>
    Private Sub BtnResetState()
        If ChkCountdown.Checked = True Then
            lblTime.Text = "Remaining Time"
        Else
            lblTime.Text = "Elapsed Time"
        End If
        WatchTimer.Enabled = False
        txtStart.Text = ""
        txtEnd.Text = ""
        txtTime.Text = ""
        DownHours.Text = "0"
        DownMinutes.Text = "0"
        DownSeconds.Text = "0"
        btnReset.Enabled = False
        btnStart.Enabled = True
        btnStart.Text = "&Start"
        btnStart.BackColor = Color.Lime
        btnEnd.BackColor = Color.Gainsboro
        btnReset.BackColor = Color.Gainsboro
    End Sub

    ''' <summary>
    ''' Mute takes precedence. Otherwise the radio choice picks the system beep or the loaded wave
    ''' file.
    ''' </summary>
    Private Sub makenoise()
        If Not Me.chkMute.Checked Then
            If radBeep.Checked = True Then
                Beep()
            ElseIf radWave.Checked = True Then
                alert.Play()
            End If
        End If
    End Sub

    ' CheckedChanged, since Mono raises no CheckStateChanged when LoadSettings sets Checked.
    Private Sub chkRepeat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRepeat.CheckedChanged
        lblInterval.Enabled = chkRepeat.Checked
        cmbRepeatInterval.Enabled = chkRepeat.Checked
    End Sub

    ''' <summary>
    ''' The chosen file replaces DefaultWave and alert at once. It is written to storage only when
    ''' Save is pressed.
    ''' </summary>
    Private Sub btnFilebrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilebrowse.Click
        Dim FileBrowse As New OpenFileDialog()
        FileBrowse.Filter = "WAV files (*.wav)|*.wav"
        FileBrowse.FilterIndex = 2
        FileBrowse.InitialDirectory = "/"
        If FileBrowse.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            DefaultWave = FileBrowse.FileName
            Me.txtFname.Text = DefaultWave
            alert = New Sound(DefaultWave)
        End If
    End Sub

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        alert.Play()
    End Sub

    Private Sub cmbRepeatInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbRepeatInterval.SelectedIndexChanged
        ' AlertInterval follows the combo text from the moment a selection changes.
        AlertInterval = CType(cmbRepeatInterval.Text, Integer)
    End Sub

    ''' <summary>
    ''' Each radio handler sets the other button to the opposite value. The echoed change assigns a
    ''' value that is already set, so the handlers stop after one round.
    ''' </summary>
    Private Sub radBeep_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radBeep.CheckedChanged
        Me.radWave.Checked = Not Me.radBeep.Checked

    End Sub

    Private Sub radWave_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radWave.CheckedChanged
        Me.radBeep.Checked = Not Me.radWave.Checked
    End Sub

    ''' <summary>
    ''' KeepAlive resets the system idle timer on every one of its ticks, separately from
    ''' WatchTimer.
    ''' </summary>
    Private Sub KeepAliveTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles KeepAlive.Tick
        SystemTimerReset()
    End Sub

End Class
