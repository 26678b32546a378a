<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStopWatch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WatchTimer = New System.Windows.Forms.Timer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabStopWatch = New System.Windows.Forms.TabPage()
        Me.chkMute = New System.Windows.Forms.CheckBox()
        Me.lblsec = New System.Windows.Forms.Label()
        Me.lblmin = New System.Windows.Forms.Label()
        Me.lblhour = New System.Windows.Forms.Label()
        Me.DownSeconds = New System.Windows.Forms.TextBox()
        Me.DownMinutes = New System.Windows.Forms.TextBox()
        Me.DownHours = New System.Windows.Forms.TextBox()
        Me.ChkCountdown = New System.Windows.Forms.CheckBox()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.txtEnd = New System.Windows.Forms.TextBox()
        Me.txtStart = New System.Windows.Forms.TextBox()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.tabSound = New System.Windows.Forms.TabPage()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.cmbRepeatInterval = New System.Windows.Forms.ComboBox()
        Me.radWave = New System.Windows.Forms.RadioButton()
        Me.radBeep = New System.Windows.Forms.RadioButton()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.lblSound = New System.Windows.Forms.Label()
        Me.btnFilebrowse = New System.Windows.Forms.Button()
        Me.txtFname = New System.Windows.Forms.TextBox()
        Me.KeepAlive = New System.Windows.Forms.Timer()
        Me.TabControl1.SuspendLayout()
        Me.tabStopWatch.SuspendLayout()
        Me.tabSound.SuspendLayout()
        Me.SuspendLayout()
        '
        'WatchTimer
        '
        Me.WatchTimer.Interval = 1000
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabStopWatch)
        Me.TabControl1.Controls.Add(Me.tabSound)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 294)
        Me.TabControl1.TabIndex = 0
        '
        'tabStopWatch
        '
        Me.tabStopWatch.Controls.Add(Me.chkMute)
        Me.tabStopWatch.Controls.Add(Me.lblsec)
        Me.tabStopWatch.Controls.Add(Me.lblmin)
        Me.tabStopWatch.Controls.Add(Me.lblhour)
        Me.tabStopWatch.Controls.Add(Me.DownSeconds)
        Me.tabStopWatch.Controls.Add(Me.DownMinutes)
        Me.tabStopWatch.Controls.Add(Me.DownHours)
        Me.tabStopWatch.Controls.Add(Me.ChkCountdown)
        Me.tabStopWatch.Controls.Add(Me.lblTime)
        Me.tabStopWatch.Controls.Add(Me.lblEnd)
        Me.tabStopWatch.Controls.Add(Me.lblStart)
        Me.tabStopWatch.Controls.Add(Me.txtTime)
        Me.tabStopWatch.Controls.Add(Me.txtEnd)
        Me.tabStopWatch.Controls.Add(Me.txtStart)
        Me.tabStopWatch.Controls.Add(Me.btnReset)
        Me.tabStopWatch.Controls.Add(Me.btnEnd)
        Me.tabStopWatch.Controls.Add(Me.btnStart)
        Me.tabStopWatch.Location = New System.Drawing.Point(0, 0)
        Me.tabStopWatch.Name = "tabStopWatch"
        Me.tabStopWatch.Size = New System.Drawing.Size(240, 271)
        Me.tabStopWatch.Text = "StopWatch"
        '
        'chkMute
        '
        Me.chkMute.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.chkMute.Location = New System.Drawing.Point(161, 124)
        Me.chkMute.Name = "chkMute"
        Me.chkMute.Size = New System.Drawing.Size(56, 20)
        Me.chkMute.TabIndex = 41
        Me.chkMute.Text = "Mute"
        Me.chkMute.Visible = False
        '
        'lblsec
        '
        Me.lblsec.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblsec.Location = New System.Drawing.Point(161, 144)
        Me.lblsec.Name = "lblsec"
        Me.lblsec.Size = New System.Drawing.Size(56, 10)
        Me.lblsec.Text = "Seconds"
        Me.lblsec.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblsec.Visible = False
        '
        'lblmin
        '
        Me.lblmin.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblmin.Location = New System.Drawing.Point(85, 144)
        Me.lblmin.Name = "lblmin"
        Me.lblmin.Size = New System.Drawing.Size(56, 10)
        Me.lblmin.Text = "Minutes"
        Me.lblmin.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblmin.Visible = False
        '
        'lblhour
        '
        Me.lblhour.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblhour.Location = New System.Drawing.Point(14, 144)
        Me.lblhour.Name = "lblhour"
        Me.lblhour.Size = New System.Drawing.Size(56, 10)
        Me.lblhour.Text = "Hours"
        Me.lblhour.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblhour.Visible = False
        '
        'DownSeconds
        '
        Me.DownSeconds.Location = New System.Drawing.Point(161, 157)
        Me.DownSeconds.Name = "DownSeconds"
        Me.DownSeconds.Size = New System.Drawing.Size(56, 21)
        Me.DownSeconds.TabIndex = 40
        Me.DownSeconds.Text = "0"
        Me.DownSeconds.Visible = False
        '
        'DownMinutes
        '
        Me.DownMinutes.Location = New System.Drawing.Point(85, 157)
        Me.DownMinutes.Name = "DownMinutes"
        Me.DownMinutes.Size = New System.Drawing.Size(56, 21)
        Me.DownMinutes.TabIndex = 39
        Me.DownMinutes.Text = "0"
        Me.DownMinutes.Visible = False
        '
        'DownHours
        '
        Me.DownHours.Location = New System.Drawing.Point(14, 157)
        Me.DownHours.Name = "DownHours"
        Me.DownHours.Size = New System.Drawing.Size(56, 21)
        Me.DownHours.TabIndex = 38
        Me.DownHours.Text = "0"
        Me.DownHours.Visible = False
        '
        'ChkCountdown
        '
        Me.ChkCountdown.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.ChkCountdown.Location = New System.Drawing.Point(14, 125)
        Me.ChkCountdown.Name = "ChkCountdown"
        Me.ChkCountdown.Size = New System.Drawing.Size(135, 20)
        Me.ChkCountdown.TabIndex = 37
        Me.ChkCountdown.Text = "Enable Countdown Timer"
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblTime.Location = New System.Drawing.Point(3, 53)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(90, 20)
        Me.lblTime.Text = "Elapsed Time"
        '
        'lblEnd
        '
        Me.lblEnd.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblEnd.Location = New System.Drawing.Point(3, 29)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(90, 20)
        Me.lblEnd.Text = "End Time"
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblStart.Location = New System.Drawing.Point(3, 5)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(90, 20)
        Me.lblStart.Text = "Start Time"
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(93, 53)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.ReadOnly = True
        Me.txtTime.Size = New System.Drawing.Size(140, 21)
        Me.txtTime.TabIndex = 36
        Me.txtTime.TabStop = False
        '
        'txtEnd
        '
        Me.txtEnd.Location = New System.Drawing.Point(93, 29)
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.ReadOnly = True
        Me.txtEnd.Size = New System.Drawing.Size(140, 21)
        Me.txtEnd.TabIndex = 35
        Me.txtEnd.TabStop = False
        '
        'txtStart
        '
        Me.txtStart.Location = New System.Drawing.Point(93, 5)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.ReadOnly = True
        Me.txtStart.Size = New System.Drawing.Size(140, 21)
        Me.txtStart.TabIndex = 34
        Me.txtStart.TabStop = False
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.Gainsboro
        Me.btnReset.Enabled = False
        Me.btnReset.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.btnReset.Location = New System.Drawing.Point(161, 78)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(56, 41)
        Me.btnReset.TabIndex = 33
        Me.btnReset.Text = "Reset"
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.Gainsboro
        Me.btnEnd.Enabled = False
        Me.btnEnd.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.btnEnd.Location = New System.Drawing.Point(85, 78)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(56, 41)
        Me.btnEnd.TabIndex = 32
        Me.btnEnd.Text = "Stop"
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.Lime
        Me.btnStart.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.btnStart.Location = New System.Drawing.Point(14, 78)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(56, 41)
        Me.btnStart.TabIndex = 31
        Me.btnStart.Text = "Start"
        '
        'tabSound
        '
        Me.tabSound.Controls.Add(Me.btnLoad)
        Me.tabSound.Controls.Add(Me.btnSave)
        Me.tabSound.Controls.Add(Me.btnPlay)
        Me.tabSound.Controls.Add(Me.lblInterval)
        Me.tabSound.Controls.Add(Me.cmbRepeatInterval)
        Me.tabSound.Controls.Add(Me.radWave)
        Me.tabSound.Controls.Add(Me.radBeep)
        Me.tabSound.Controls.Add(Me.chkRepeat)
        Me.tabSound.Controls.Add(Me.lblSound)
        Me.tabSound.Controls.Add(Me.btnFilebrowse)
        Me.tabSound.Controls.Add(Me.txtFname)
        Me.tabSound.Location = New System.Drawing.Point(0, 0)
        Me.tabSound.Name = "tabSound"
        Me.tabSound.Size = New System.Drawing.Size(232, 268)
        Me.tabSound.Text = "Sound Options"
        '
        'btnLoad
        '
        Me.btnLoad.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnLoad.Location = New System.Drawing.Point(119, 151)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(105, 22)
        Me.btnLoad.TabIndex = 60
        Me.btnLoad.Text = "Reload Settings"
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.Location = New System.Drawing.Point(10, 151)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(105, 22)
        Me.btnSave.TabIndex = 57
        Me.btnSave.Text = "Save Settings"
        '
        'btnPlay
        '
        Me.btnPlay.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnPlay.Location = New System.Drawing.Point(173, 99)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(51, 20)
        Me.btnPlay.TabIndex = 54
        Me.btnPlay.Text = "Play"
        '
        'lblInterval
        '
        Me.lblInterval.Enabled = False
        Me.lblInterval.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblInterval.Location = New System.Drawing.Point(78, 63)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(125, 22)
        Me.lblInterval.Text = "Repeat Interval (secs)"
        '
        'cmbRepeatInterval
        '
        Me.cmbRepeatInterval.Enabled = False
        Me.cmbRepeatInterval.Items.Add("1")
        Me.cmbRepeatInterval.Items.Add("2")
        Me.cmbRepeatInterval.Items.Add("3")
        Me.cmbRepeatInterval.Items.Add("4")
        Me.cmbRepeatInterval.Items.Add("5")
        Me.cmbRepeatInterval.Items.Add("10")
        Me.cmbRepeatInterval.Items.Add("15")
        Me.cmbRepeatInterval.Items.Add("20")
        Me.cmbRepeatInterval.Items.Add("30")
        Me.cmbRepeatInterval.Items.Add("45")
        Me.cmbRepeatInterval.Items.Add("60")
        Me.cmbRepeatInterval.Items.Add("120")
        Me.cmbRepeatInterval.Location = New System.Drawing.Point(11, 60)
        Me.cmbRepeatInterval.Name = "cmbRepeatInterval"
        Me.cmbRepeatInterval.Size = New System.Drawing.Size(55, 22)
        Me.cmbRepeatInterval.TabIndex = 52
        '
        'radWave
        '
        Me.radWave.Location = New System.Drawing.Point(92, 7)
        Me.radWave.Name = "radWave"
        Me.radWave.Size = New System.Drawing.Size(91, 20)
        Me.radWave.TabIndex = 50
        Me.radWave.Text = "User Wave"
        '
        'radBeep
        '
        Me.radBeep.Checked = True
        Me.radBeep.Location = New System.Drawing.Point(8, 8)
        Me.radBeep.Name = "radBeep"
        Me.radBeep.Size = New System.Drawing.Size(78, 20)
        Me.radBeep.TabIndex = 49
        Me.radBeep.Text = "OS Beep"
        '
        'chkRepeat
        '
        Me.chkRepeat.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.chkRepeat.Location = New System.Drawing.Point(7, 34)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(203, 20)
        Me.chkRepeat.TabIndex = 48
        Me.chkRepeat.Text = "Repeat alert until countdown stopped"
        '
        'lblSound
        '
        Me.lblSound.Location = New System.Drawing.Point(10, 101)
        Me.lblSound.Name = "lblSound"
        Me.lblSound.Size = New System.Drawing.Size(103, 20)
        Me.lblSound.Text = "Select .wav file"
        '
        'btnFilebrowse
        '
        Me.btnFilebrowse.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFilebrowse.Location = New System.Drawing.Point(119, 99)
        Me.btnFilebrowse.Name = "btnFilebrowse"
        Me.btnFilebrowse.Size = New System.Drawing.Size(48, 20)
        Me.btnFilebrowse.TabIndex = 45
        Me.btnFilebrowse.Text = "Browse"
        '
        'txtFname
        '
        Me.txtFname.Enabled = False
        Me.txtFname.Location = New System.Drawing.Point(10, 124)
        Me.txtFname.Name = "txtFname"
        Me.txtFname.Size = New System.Drawing.Size(214, 21)
        Me.txtFname.TabIndex = 44
        '
        'KeepAlive
        '
        Me.KeepAlive.Enabled = True
        Me.KeepAlive.Interval = 30000
        '
        'frmStopWatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmStopWatch"
        Me.Text = "WM StopWatch"
        Me.TabControl1.ResumeLayout(False)
        Me.tabStopWatch.ResumeLayout(False)
        Me.tabSound.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WatchTimer As System.Windows.Forms.Timer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabStopWatch As System.Windows.Forms.TabPage
    Friend WithEvents chkMute As System.Windows.Forms.CheckBox
    Friend WithEvents lblsec As System.Windows.Forms.Label
    Friend WithEvents lblmin As System.Windows.Forms.Label
    Friend WithEvents lblhour As System.Windows.Forms.Label
    Friend WithEvents DownSeconds As System.Windows.Forms.TextBox
    Friend WithEvents DownMinutes As System.Windows.Forms.TextBox
    Friend WithEvents DownHours As System.Windows.Forms.TextBox
    Friend WithEvents ChkCountdown As System.Windows.Forms.CheckBox
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents txtEnd As System.Windows.Forms.TextBox
    Friend WithEvents txtStart As System.Windows.Forms.TextBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents tabSound As System.Windows.Forms.TabPage
    Friend WithEvents lblSound As System.Windows.Forms.Label
    Friend WithEvents btnFilebrowse As System.Windows.Forms.Button
    Friend WithEvents txtFname As System.Windows.Forms.TextBox
    Friend WithEvents radBeep As System.Windows.Forms.RadioButton
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents radWave As System.Windows.Forms.RadioButton
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents cmbRepeatInterval As System.Windows.Forms.ComboBox
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents KeepAlive As System.Windows.Forms.Timer
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button

End Class
