Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetup))
        Me.Tabstrip = New System.Windows.Forms.TabControl
        Me.tabShortcut = New System.Windows.Forms.TabPage
        Me.lblMode = New System.Windows.Forms.Label
        Me.fraMode = New System.Windows.Forms.GroupBox
        Me.optModeUserStrict = New System.Windows.Forms.RadioButton
        Me.optModeUnlock = New System.Windows.Forms.RadioButton
        Me.optModeProgram = New System.Windows.Forms.RadioButton
        Me.optModeUser = New System.Windows.Forms.RadioButton
        Me.fraStandard = New System.Windows.Forms.GroupBox
        Me.chkLockRegion = New System.Windows.Forms.CheckBox
        Me.cmbLockRegion = New System.Windows.Forms.ComboBox
        Me.udPollRate = New System.Windows.Forms.NumericUpDown
        Me.chkForceLock = New System.Windows.Forms.CheckBox
        Me.chkPollRate = New System.Windows.Forms.CheckBox
        Me.cmdLog = New System.Windows.Forms.Button
        Me.chkLog = New System.Windows.Forms.CheckBox
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.fraProgram = New System.Windows.Forms.GroupBox
        Me.chkHotkeysOff = New System.Windows.Forms.CheckBox
        Me.chkCloseAfterLock = New System.Windows.Forms.CheckBox
        Me.cmdLockProgram = New System.Windows.Forms.Button
        Me.chkLockProgram = New System.Windows.Forms.CheckBox
        Me.txtLockProgram = New System.Windows.Forms.TextBox
        Me.txtOpenProgramArgs = New System.Windows.Forms.TextBox
        Me.txtOpenProgram = New System.Windows.Forms.TextBox
        Me.chkOpenProgramArgs = New System.Windows.Forms.CheckBox
        Me.cmdOpenProgram = New System.Windows.Forms.Button
        Me.chkOpenProgram = New System.Windows.Forms.CheckBox
        Me.tabHotkeys = New System.Windows.Forms.TabPage
        Me.txtCycleLockModeHotkey = New MultimonCursorLock.frmSetup.HotkeyTextBox
        Me.chkCycleLockModeHotkey = New System.Windows.Forms.CheckBox
        Me.txtCloseLockProgramHotkey = New MultimonCursorLock.frmSetup.HotkeyTextBox
        Me.txtToggleLockHotkey = New MultimonCursorLock.frmSetup.HotkeyTextBox
        Me.chkCloseLockProgramHotkey = New System.Windows.Forms.CheckBox
        Me.chkToggleLockHotkey = New System.Windows.Forms.CheckBox
        Me.chkHotkeysEnabled = New System.Windows.Forms.CheckBox
        Me.tabDefaults = New System.Windows.Forms.TabPage
        Me.lblDefLockRegion = New System.Windows.Forms.Label
        Me.cmbDefLockRegion = New System.Windows.Forms.ComboBox
        Me.lblDefPollRate = New System.Windows.Forms.Label
        Me.chkDefForceLock = New System.Windows.Forms.CheckBox
        Me.chkDefCloseAfterLock = New System.Windows.Forms.CheckBox
        Me.udDefPollRate = New System.Windows.Forms.NumericUpDown
        Me.cmdDefLog = New System.Windows.Forms.Button
        Me.chkDefLog = New System.Windows.Forms.CheckBox
        Me.txtDefLog = New System.Windows.Forms.TextBox
        Me.tabAbout = New System.Windows.Forms.TabPage
        Me.linkReadme = New System.Windows.Forms.LinkLabel
        Me.lblLVersion = New System.Windows.Forms.Label
        Me.linkContact = New System.Windows.Forms.LinkLabel
        Me.linkUpdates = New System.Windows.Forms.LinkLabel
        Me.logo = New System.Windows.Forms.PictureBox
        Me.lblSVersion = New System.Windows.Forms.Label
        Me.linkWebsite = New System.Windows.Forms.LinkLabel
        Me.lblPVersion = New System.Windows.Forms.Label
        Me.txtShortcut = New System.Windows.Forms.TextBox
        Me.cmdShortcut = New System.Windows.Forms.Button
        Me.OFProgram = New System.Windows.Forms.OpenFileDialog
        Me.SFLog = New System.Windows.Forms.SaveFileDialog
        Me.SFShortcut = New System.Windows.Forms.SaveFileDialog
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.cmdTestShortcut = New System.Windows.Forms.Button
        Me.chkSelfTest = New System.Windows.Forms.CheckBox
        Me.Tabstrip.SuspendLayout()
        Me.tabShortcut.SuspendLayout()
        Me.fraMode.SuspendLayout()
        Me.fraStandard.SuspendLayout()
        CType(Me.udPollRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProgram.SuspendLayout()
        Me.tabHotkeys.SuspendLayout()
        Me.tabDefaults.SuspendLayout()
        CType(Me.udDefPollRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAbout.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabstrip
        '
        Me.Tabstrip.Controls.Add(Me.tabShortcut)
        Me.Tabstrip.Controls.Add(Me.tabHotkeys)
        Me.Tabstrip.Controls.Add(Me.tabDefaults)
        Me.Tabstrip.Controls.Add(Me.tabAbout)
        Me.Tabstrip.Location = New System.Drawing.Point(4, 3)
        Me.Tabstrip.Multiline = True
        Me.Tabstrip.Name = "Tabstrip"
        Me.Tabstrip.SelectedIndex = 0
        Me.Tabstrip.Size = New System.Drawing.Size(396, 318)
        Me.Tabstrip.TabIndex = 0
        Me.Tabstrip.TabStop = False
        '
        'tabShortcut
        '
        Me.tabShortcut.Controls.Add(Me.lblMode)
        Me.tabShortcut.Controls.Add(Me.fraMode)
        Me.tabShortcut.Controls.Add(Me.fraStandard)
        Me.tabShortcut.Controls.Add(Me.fraProgram)
        Me.tabShortcut.Location = New System.Drawing.Point(4, 22)
        Me.tabShortcut.Name = "tabShortcut"
        Me.tabShortcut.Size = New System.Drawing.Size(388, 292)
        Me.tabShortcut.TabIndex = 0
        Me.tabShortcut.Text = "Shortcut"
        '
        'lblMode
        '
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblMode.Location = New System.Drawing.Point(205, 10)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(178, 50)
        Me.lblMode.TabIndex = 28
        Me.lblMode.Text = "Program Mode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraMode
        '
        Me.fraMode.Controls.Add(Me.optModeUserStrict)
        Me.fraMode.Controls.Add(Me.optModeUnlock)
        Me.fraMode.Controls.Add(Me.optModeProgram)
        Me.fraMode.Controls.Add(Me.optModeUser)
        Me.fraMode.Location = New System.Drawing.Point(3, 4)
        Me.fraMode.Name = "fraMode"
        Me.fraMode.Size = New System.Drawing.Size(197, 57)
        Me.fraMode.TabIndex = 27
        Me.fraMode.TabStop = False
        Me.fraMode.Text = "Mode"
        '
        'optModeUserStrict
        '
        Me.optModeUserStrict.Appearance = System.Windows.Forms.Appearance.Button
        Me.optModeUserStrict.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optModeUserStrict.Image = CType(resources.GetObject("optModeUserStrict.Image"), System.Drawing.Image)
        Me.optModeUserStrict.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.optModeUserStrict.Location = New System.Drawing.Point(102, 14)
        Me.optModeUserStrict.Name = "optModeUserStrict"
        Me.optModeUserStrict.Size = New System.Drawing.Size(40, 36)
        Me.optModeUserStrict.TabIndex = 31
        '
        'optModeUnlock
        '
        Me.optModeUnlock.Appearance = System.Windows.Forms.Appearance.Button
        Me.optModeUnlock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optModeUnlock.Image = CType(resources.GetObject("optModeUnlock.Image"), System.Drawing.Image)
        Me.optModeUnlock.Location = New System.Drawing.Point(150, 14)
        Me.optModeUnlock.Name = "optModeUnlock"
        Me.optModeUnlock.Size = New System.Drawing.Size(40, 36)
        Me.optModeUnlock.TabIndex = 30
        '
        'optModeProgram
        '
        Me.optModeProgram.Appearance = System.Windows.Forms.Appearance.Button
        Me.optModeProgram.Checked = True
        Me.optModeProgram.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optModeProgram.Image = CType(resources.GetObject("optModeProgram.Image"), System.Drawing.Image)
        Me.optModeProgram.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.optModeProgram.Location = New System.Drawing.Point(6, 14)
        Me.optModeProgram.Name = "optModeProgram"
        Me.optModeProgram.Size = New System.Drawing.Size(40, 36)
        Me.optModeProgram.TabIndex = 29
        Me.optModeProgram.TabStop = True
        '
        'optModeUser
        '
        Me.optModeUser.Appearance = System.Windows.Forms.Appearance.Button
        Me.optModeUser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optModeUser.Image = CType(resources.GetObject("optModeUser.Image"), System.Drawing.Image)
        Me.optModeUser.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.optModeUser.Location = New System.Drawing.Point(54, 14)
        Me.optModeUser.Name = "optModeUser"
        Me.optModeUser.Size = New System.Drawing.Size(40, 36)
        Me.optModeUser.TabIndex = 28
        '
        'fraStandard
        '
        Me.fraStandard.Controls.Add(Me.chkLockRegion)
        Me.fraStandard.Controls.Add(Me.cmbLockRegion)
        Me.fraStandard.Controls.Add(Me.udPollRate)
        Me.fraStandard.Controls.Add(Me.chkForceLock)
        Me.fraStandard.Controls.Add(Me.chkPollRate)
        Me.fraStandard.Controls.Add(Me.cmdLog)
        Me.fraStandard.Controls.Add(Me.chkLog)
        Me.fraStandard.Controls.Add(Me.txtLog)
        Me.fraStandard.Location = New System.Drawing.Point(3, 193)
        Me.fraStandard.Name = "fraStandard"
        Me.fraStandard.Size = New System.Drawing.Size(381, 95)
        Me.fraStandard.TabIndex = 26
        Me.fraStandard.TabStop = False
        Me.fraStandard.Text = "Standard Options"
        '
        'chkLockRegion
        '
        Me.chkLockRegion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLockRegion.Location = New System.Drawing.Point(182, 46)
        Me.chkLockRegion.Name = "chkLockRegion"
        Me.chkLockRegion.Size = New System.Drawing.Size(87, 17)
        Me.chkLockRegion.TabIndex = 30
        Me.chkLockRegion.Text = "Lock Region:"
        '
        'cmbLockRegion
        '
        Me.cmbLockRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLockRegion.Enabled = False
        Me.cmbLockRegion.Items.AddRange(New Object() {"Screen", "Window", "Window Interior"})
        Me.cmbLockRegion.Location = New System.Drawing.Point(269, 44)
        Me.cmbLockRegion.Name = "cmbLockRegion"
        Me.cmbLockRegion.Size = New System.Drawing.Size(104, 21)
        Me.cmbLockRegion.TabIndex = 29
        '
        'udPollRate
        '
        Me.udPollRate.Enabled = False
        Me.udPollRate.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udPollRate.Location = New System.Drawing.Point(100, 44)
        Me.udPollRate.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.udPollRate.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udPollRate.Name = "udPollRate"
        Me.udPollRate.ReadOnly = True
        Me.udPollRate.Size = New System.Drawing.Size(51, 20)
        Me.udPollRate.TabIndex = 24
        Me.udPollRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udPollRate.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'chkForceLock
        '
        Me.chkForceLock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkForceLock.Location = New System.Drawing.Point(8, 72)
        Me.chkForceLock.Name = "chkForceLock"
        Me.chkForceLock.Size = New System.Drawing.Size(76, 17)
        Me.chkForceLock.TabIndex = 25
        Me.chkForceLock.Text = "Force Lock"
        '
        'chkPollRate
        '
        Me.chkPollRate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPollRate.Location = New System.Drawing.Point(8, 46)
        Me.chkPollRate.Name = "chkPollRate"
        Me.chkPollRate.Size = New System.Drawing.Size(95, 17)
        Me.chkPollRate.TabIndex = 23
        Me.chkPollRate.Text = "Poll Rate (ms):"
        '
        'cmdLog
        '
        Me.cmdLog.Enabled = False
        Me.cmdLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLog.Location = New System.Drawing.Point(348, 18)
        Me.cmdLog.Name = "cmdLog"
        Me.cmdLog.Size = New System.Drawing.Size(26, 20)
        Me.cmdLog.TabIndex = 22
        Me.cmdLog.Text = "..."
        '
        'chkLog
        '
        Me.chkLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLog.Location = New System.Drawing.Point(8, 20)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(43, 17)
        Me.chkLog.TabIndex = 20
        Me.chkLog.Text = "Log:"
        '
        'txtLog
        '
        Me.txtLog.Enabled = False
        Me.txtLog.Location = New System.Drawing.Point(54, 18)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.Size = New System.Drawing.Size(289, 20)
        Me.txtLog.TabIndex = 21
        Me.txtLog.Text = ""
        '
        'fraProgram
        '
        Me.fraProgram.Controls.Add(Me.chkHotkeysOff)
        Me.fraProgram.Controls.Add(Me.chkCloseAfterLock)
        Me.fraProgram.Controls.Add(Me.cmdLockProgram)
        Me.fraProgram.Controls.Add(Me.chkLockProgram)
        Me.fraProgram.Controls.Add(Me.txtLockProgram)
        Me.fraProgram.Controls.Add(Me.txtOpenProgramArgs)
        Me.fraProgram.Controls.Add(Me.txtOpenProgram)
        Me.fraProgram.Controls.Add(Me.chkOpenProgramArgs)
        Me.fraProgram.Controls.Add(Me.cmdOpenProgram)
        Me.fraProgram.Controls.Add(Me.chkOpenProgram)
        Me.fraProgram.Location = New System.Drawing.Point(3, 66)
        Me.fraProgram.Name = "fraProgram"
        Me.fraProgram.Size = New System.Drawing.Size(381, 122)
        Me.fraProgram.TabIndex = 25
        Me.fraProgram.TabStop = False
        Me.fraProgram.Text = "Program Options"
        '
        'chkHotkeysOff
        '
        Me.chkHotkeysOff.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkHotkeysOff.Location = New System.Drawing.Point(182, 98)
        Me.chkHotkeysOff.Name = "chkHotkeysOff"
        Me.chkHotkeysOff.Size = New System.Drawing.Size(78, 17)
        Me.chkHotkeysOff.TabIndex = 28
        Me.chkHotkeysOff.Text = "Hotkeys Off"
        '
        'chkCloseAfterLock
        '
        Me.chkCloseAfterLock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCloseAfterLock.Location = New System.Drawing.Point(8, 98)
        Me.chkCloseAfterLock.Name = "chkCloseAfterLock"
        Me.chkCloseAfterLock.Size = New System.Drawing.Size(100, 17)
        Me.chkCloseAfterLock.TabIndex = 29
        Me.chkCloseAfterLock.Text = "Close After Lock"
        '
        'cmdLockProgram
        '
        Me.cmdLockProgram.Enabled = False
        Me.cmdLockProgram.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLockProgram.Location = New System.Drawing.Point(348, 72)
        Me.cmdLockProgram.Name = "cmdLockProgram"
        Me.cmdLockProgram.Size = New System.Drawing.Size(26, 20)
        Me.cmdLockProgram.TabIndex = 13
        Me.cmdLockProgram.Text = "..."
        '
        'chkLockProgram
        '
        Me.chkLockProgram.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLockProgram.Location = New System.Drawing.Point(8, 72)
        Me.chkLockProgram.Name = "chkLockProgram"
        Me.chkLockProgram.Size = New System.Drawing.Size(92, 17)
        Me.chkLockProgram.TabIndex = 11
        Me.chkLockProgram.Text = "Lock Program:"
        '
        'txtLockProgram
        '
        Me.txtLockProgram.Enabled = False
        Me.txtLockProgram.Location = New System.Drawing.Point(102, 72)
        Me.txtLockProgram.Name = "txtLockProgram"
        Me.txtLockProgram.Size = New System.Drawing.Size(241, 20)
        Me.txtLockProgram.TabIndex = 12
        Me.txtLockProgram.Text = ""
        '
        'txtOpenProgramArgs
        '
        Me.txtOpenProgramArgs.Enabled = False
        Me.txtOpenProgramArgs.Location = New System.Drawing.Point(124, 46)
        Me.txtOpenProgramArgs.MaxLength = 260
        Me.txtOpenProgramArgs.Name = "txtOpenProgramArgs"
        Me.txtOpenProgramArgs.Size = New System.Drawing.Size(249, 20)
        Me.txtOpenProgramArgs.TabIndex = 9
        Me.txtOpenProgramArgs.Text = ""
        '
        'txtOpenProgram
        '
        Me.txtOpenProgram.Enabled = False
        Me.txtOpenProgram.Location = New System.Drawing.Point(102, 18)
        Me.txtOpenProgram.Name = "txtOpenProgram"
        Me.txtOpenProgram.Size = New System.Drawing.Size(241, 20)
        Me.txtOpenProgram.TabIndex = 6
        Me.txtOpenProgram.Text = ""
        '
        'chkOpenProgramArgs
        '
        Me.chkOpenProgramArgs.Enabled = False
        Me.chkOpenProgramArgs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkOpenProgramArgs.Location = New System.Drawing.Point(8, 46)
        Me.chkOpenProgramArgs.Name = "chkOpenProgramArgs"
        Me.chkOpenProgramArgs.Size = New System.Drawing.Size(122, 17)
        Me.chkOpenProgramArgs.TabIndex = 8
        Me.chkOpenProgramArgs.Text = "Open Program Args:"
        '
        'cmdOpenProgram
        '
        Me.cmdOpenProgram.Enabled = False
        Me.cmdOpenProgram.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOpenProgram.Location = New System.Drawing.Point(348, 18)
        Me.cmdOpenProgram.Name = "cmdOpenProgram"
        Me.cmdOpenProgram.Size = New System.Drawing.Size(26, 20)
        Me.cmdOpenProgram.TabIndex = 7
        Me.cmdOpenProgram.Text = "..."
        '
        'chkOpenProgram
        '
        Me.chkOpenProgram.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkOpenProgram.Location = New System.Drawing.Point(8, 20)
        Me.chkOpenProgram.Name = "chkOpenProgram"
        Me.chkOpenProgram.Size = New System.Drawing.Size(102, 17)
        Me.chkOpenProgram.TabIndex = 5
        Me.chkOpenProgram.Text = "Open Program:"
        '
        'tabHotkeys
        '
        Me.tabHotkeys.Controls.Add(Me.txtCycleLockModeHotkey)
        Me.tabHotkeys.Controls.Add(Me.chkCycleLockModeHotkey)
        Me.tabHotkeys.Controls.Add(Me.txtCloseLockProgramHotkey)
        Me.tabHotkeys.Controls.Add(Me.txtToggleLockHotkey)
        Me.tabHotkeys.Controls.Add(Me.chkCloseLockProgramHotkey)
        Me.tabHotkeys.Controls.Add(Me.chkToggleLockHotkey)
        Me.tabHotkeys.Controls.Add(Me.chkHotkeysEnabled)
        Me.tabHotkeys.Location = New System.Drawing.Point(4, 22)
        Me.tabHotkeys.Name = "tabHotkeys"
        Me.tabHotkeys.Size = New System.Drawing.Size(388, 292)
        Me.tabHotkeys.TabIndex = 2
        Me.tabHotkeys.Text = "Hotkeys"
        '
        'txtCycleLockModeHotkey
        '
        Me.txtCycleLockModeHotkey.Enabled = False
        Me.txtCycleLockModeHotkey.Location = New System.Drawing.Point(40, 178)
        Me.txtCycleLockModeHotkey.Name = "txtCycleLockModeHotkey"
        Me.txtCycleLockModeHotkey.Size = New System.Drawing.Size(195, 20)
        Me.txtCycleLockModeHotkey.TabIndex = 8
        Me.txtCycleLockModeHotkey.Text = ""
        '
        'chkCycleLockModeHotkey
        '
        Me.chkCycleLockModeHotkey.Enabled = False
        Me.chkCycleLockModeHotkey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCycleLockModeHotkey.Location = New System.Drawing.Point(24, 154)
        Me.chkCycleLockModeHotkey.Name = "chkCycleLockModeHotkey"
        Me.chkCycleLockModeHotkey.Size = New System.Drawing.Size(151, 17)
        Me.chkCycleLockModeHotkey.TabIndex = 7
        Me.chkCycleLockModeHotkey.TabStop = False
        Me.chkCycleLockModeHotkey.Text = "Cycle Lock Mode Hotkey"
        '
        'txtCloseLockProgramHotkey
        '
        Me.txtCloseLockProgramHotkey.Enabled = False
        Me.txtCloseLockProgramHotkey.Location = New System.Drawing.Point(40, 118)
        Me.txtCloseLockProgramHotkey.Name = "txtCloseLockProgramHotkey"
        Me.txtCloseLockProgramHotkey.Size = New System.Drawing.Size(195, 20)
        Me.txtCloseLockProgramHotkey.TabIndex = 6
        Me.txtCloseLockProgramHotkey.Text = ""
        '
        'txtToggleLockHotkey
        '
        Me.txtToggleLockHotkey.Enabled = False
        Me.txtToggleLockHotkey.Location = New System.Drawing.Point(41, 58)
        Me.txtToggleLockHotkey.Name = "txtToggleLockHotkey"
        Me.txtToggleLockHotkey.Size = New System.Drawing.Size(195, 20)
        Me.txtToggleLockHotkey.TabIndex = 5
        Me.txtToggleLockHotkey.Text = ""
        '
        'chkCloseLockProgramHotkey
        '
        Me.chkCloseLockProgramHotkey.Enabled = False
        Me.chkCloseLockProgramHotkey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCloseLockProgramHotkey.Location = New System.Drawing.Point(24, 94)
        Me.chkCloseLockProgramHotkey.Name = "chkCloseLockProgramHotkey"
        Me.chkCloseLockProgramHotkey.Size = New System.Drawing.Size(200, 17)
        Me.chkCloseLockProgramHotkey.TabIndex = 4
        Me.chkCloseLockProgramHotkey.TabStop = False
        Me.chkCloseLockProgramHotkey.Text = "Close Lock Program/Unlock Hotkey"
        '
        'chkToggleLockHotkey
        '
        Me.chkToggleLockHotkey.Enabled = False
        Me.chkToggleLockHotkey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkToggleLockHotkey.Location = New System.Drawing.Point(24, 34)
        Me.chkToggleLockHotkey.Name = "chkToggleLockHotkey"
        Me.chkToggleLockHotkey.Size = New System.Drawing.Size(129, 17)
        Me.chkToggleLockHotkey.TabIndex = 2
        Me.chkToggleLockHotkey.TabStop = False
        Me.chkToggleLockHotkey.Text = "Toggle Lock Hotkey"
        '
        'chkHotkeysEnabled
        '
        Me.chkHotkeysEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkHotkeysEnabled.Location = New System.Drawing.Point(8, 10)
        Me.chkHotkeysEnabled.Name = "chkHotkeysEnabled"
        Me.chkHotkeysEnabled.Size = New System.Drawing.Size(111, 17)
        Me.chkHotkeysEnabled.TabIndex = 1
        Me.chkHotkeysEnabled.TabStop = False
        Me.chkHotkeysEnabled.Text = "Hotkeys Enabled"
        '
        'tabDefaults
        '
        Me.tabDefaults.Controls.Add(Me.lblDefLockRegion)
        Me.tabDefaults.Controls.Add(Me.cmbDefLockRegion)
        Me.tabDefaults.Controls.Add(Me.lblDefPollRate)
        Me.tabDefaults.Controls.Add(Me.chkDefForceLock)
        Me.tabDefaults.Controls.Add(Me.chkDefCloseAfterLock)
        Me.tabDefaults.Controls.Add(Me.udDefPollRate)
        Me.tabDefaults.Controls.Add(Me.cmdDefLog)
        Me.tabDefaults.Controls.Add(Me.chkDefLog)
        Me.tabDefaults.Controls.Add(Me.txtDefLog)
        Me.tabDefaults.Location = New System.Drawing.Point(4, 22)
        Me.tabDefaults.Name = "tabDefaults"
        Me.tabDefaults.Size = New System.Drawing.Size(388, 292)
        Me.tabDefaults.TabIndex = 1
        Me.tabDefaults.Text = "Defaults"
        '
        'lblDefLockRegion
        '
        Me.lblDefLockRegion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDefLockRegion.Location = New System.Drawing.Point(24, 64)
        Me.lblDefLockRegion.Name = "lblDefLockRegion"
        Me.lblDefLockRegion.Size = New System.Drawing.Size(68, 13)
        Me.lblDefLockRegion.TabIndex = 32
        Me.lblDefLockRegion.Text = "Lock Region:"
        '
        'cmbDefLockRegion
        '
        Me.cmbDefLockRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefLockRegion.Items.AddRange(New Object() {"Screen", "Window", "Window Interior"})
        Me.cmbDefLockRegion.Location = New System.Drawing.Point(94, 62)
        Me.cmbDefLockRegion.Name = "cmbDefLockRegion"
        Me.cmbDefLockRegion.Size = New System.Drawing.Size(104, 21)
        Me.cmbDefLockRegion.TabIndex = 31
        '
        'lblDefPollRate
        '
        Me.lblDefPollRate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDefPollRate.Location = New System.Drawing.Point(24, 38)
        Me.lblDefPollRate.Name = "lblDefPollRate"
        Me.lblDefPollRate.Size = New System.Drawing.Size(71, 13)
        Me.lblDefPollRate.TabIndex = 22
        Me.lblDefPollRate.Text = "Poll Rate (ms):"
        '
        'chkDefForceLock
        '
        Me.chkDefForceLock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDefForceLock.Location = New System.Drawing.Point(8, 90)
        Me.chkDefForceLock.Name = "chkDefForceLock"
        Me.chkDefForceLock.Size = New System.Drawing.Size(76, 17)
        Me.chkDefForceLock.TabIndex = 5
        Me.chkDefForceLock.Text = "Force Lock"
        '
        'chkDefCloseAfterLock
        '
        Me.chkDefCloseAfterLock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDefCloseAfterLock.Location = New System.Drawing.Point(8, 116)
        Me.chkDefCloseAfterLock.Name = "chkDefCloseAfterLock"
        Me.chkDefCloseAfterLock.Size = New System.Drawing.Size(100, 17)
        Me.chkDefCloseAfterLock.TabIndex = 6
        Me.chkDefCloseAfterLock.Text = "Close After Lock"
        '
        'udDefPollRate
        '
        Me.udDefPollRate.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udDefPollRate.Location = New System.Drawing.Point(98, 36)
        Me.udDefPollRate.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.udDefPollRate.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.udDefPollRate.Name = "udDefPollRate"
        Me.udDefPollRate.ReadOnly = True
        Me.udDefPollRate.Size = New System.Drawing.Size(51, 20)
        Me.udDefPollRate.TabIndex = 3
        Me.udDefPollRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udDefPollRate.Value = New Decimal(New Integer() {250, 0, 0, 0})
        '
        'cmdDefLog
        '
        Me.cmdDefLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDefLog.Location = New System.Drawing.Point(354, 8)
        Me.cmdDefLog.Name = "cmdDefLog"
        Me.cmdDefLog.Size = New System.Drawing.Size(26, 20)
        Me.cmdDefLog.TabIndex = 2
        Me.cmdDefLog.Text = "..."
        '
        'chkDefLog
        '
        Me.chkDefLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDefLog.Location = New System.Drawing.Point(8, 10)
        Me.chkDefLog.Name = "chkDefLog"
        Me.chkDefLog.Size = New System.Drawing.Size(43, 17)
        Me.chkDefLog.TabIndex = 0
        Me.chkDefLog.Text = "Log:"
        '
        'txtDefLog
        '
        Me.txtDefLog.Location = New System.Drawing.Point(55, 8)
        Me.txtDefLog.Name = "txtDefLog"
        Me.txtDefLog.Size = New System.Drawing.Size(293, 20)
        Me.txtDefLog.TabIndex = 1
        Me.txtDefLog.Text = ""
        '
        'tabAbout
        '
        Me.tabAbout.Controls.Add(Me.linkReadme)
        Me.tabAbout.Controls.Add(Me.lblLVersion)
        Me.tabAbout.Controls.Add(Me.linkContact)
        Me.tabAbout.Controls.Add(Me.linkUpdates)
        Me.tabAbout.Controls.Add(Me.logo)
        Me.tabAbout.Controls.Add(Me.lblSVersion)
        Me.tabAbout.Controls.Add(Me.linkWebsite)
        Me.tabAbout.Controls.Add(Me.lblPVersion)
        Me.tabAbout.Location = New System.Drawing.Point(4, 22)
        Me.tabAbout.Name = "tabAbout"
        Me.tabAbout.Size = New System.Drawing.Size(388, 292)
        Me.tabAbout.TabIndex = 3
        Me.tabAbout.Text = "About"
        '
        'linkReadme
        '
        Me.linkReadme.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.linkReadme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkReadme.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.linkReadme.Location = New System.Drawing.Point(162, 98)
        Me.linkReadme.Name = "linkReadme"
        Me.linkReadme.Size = New System.Drawing.Size(218, 21)
        Me.linkReadme.TabIndex = 9
        Me.linkReadme.TabStop = True
        Me.linkReadme.Text = "Documentation"
        Me.linkReadme.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLVersion
        '
        Me.lblLVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLVersion.Location = New System.Drawing.Point(162, 58)
        Me.lblLVersion.Name = "lblLVersion"
        Me.lblLVersion.Size = New System.Drawing.Size(218, 21)
        Me.lblLVersion.TabIndex = 8
        Me.lblLVersion.Text = "Lock Version: ??? "
        Me.lblLVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'linkContact
        '
        Me.linkContact.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.linkContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkContact.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.linkContact.Location = New System.Drawing.Point(162, 154)
        Me.linkContact.Name = "linkContact"
        Me.linkContact.Size = New System.Drawing.Size(218, 21)
        Me.linkContact.TabIndex = 7
        Me.linkContact.TabStop = True
        Me.linkContact.Text = "Support, Etc. Contact"
        Me.linkContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'linkUpdates
        '
        Me.linkUpdates.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.linkUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkUpdates.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.linkUpdates.Location = New System.Drawing.Point(162, 126)
        Me.linkUpdates.Name = "linkUpdates"
        Me.linkUpdates.Size = New System.Drawing.Size(218, 21)
        Me.linkUpdates.TabIndex = 6
        Me.linkUpdates.TabStop = True
        Me.linkUpdates.Text = "Program Updates"
        Me.linkUpdates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'logo
        '
        Me.logo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.logo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.logo.Image = CType(resources.GetObject("logo.Image"), System.Drawing.Image)
        Me.logo.Location = New System.Drawing.Point(6, 5)
        Me.logo.Name = "logo"
        Me.logo.Size = New System.Drawing.Size(150, 150)
        Me.logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.logo.TabIndex = 5
        Me.logo.TabStop = False
        '
        'lblSVersion
        '
        Me.lblSVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSVersion.Location = New System.Drawing.Point(162, 32)
        Me.lblSVersion.Name = "lblSVersion"
        Me.lblSVersion.Size = New System.Drawing.Size(218, 21)
        Me.lblSVersion.TabIndex = 4
        Me.lblSVersion.Text = "Setup Version: ??? "
        Me.lblSVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'linkWebsite
        '
        Me.linkWebsite.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkWebsite.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.linkWebsite.Location = New System.Drawing.Point(8, 156)
        Me.linkWebsite.Name = "linkWebsite"
        Me.linkWebsite.Size = New System.Drawing.Size(145, 20)
        Me.linkWebsite.TabIndex = 3
        Me.linkWebsite.TabStop = True
        Me.linkWebsite.Text = "Bluefern Software"
        Me.linkWebsite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPVersion
        '
        Me.lblPVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPVersion.Location = New System.Drawing.Point(162, 6)
        Me.lblPVersion.Name = "lblPVersion"
        Me.lblPVersion.Size = New System.Drawing.Size(218, 21)
        Me.lblPVersion.TabIndex = 1
        Me.lblPVersion.Text = "Cursor Lock Version:  ???"
        Me.lblPVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtShortcut
        '
        Me.txtShortcut.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.txtShortcut.Location = New System.Drawing.Point(4, 326)
        Me.txtShortcut.Name = "txtShortcut"
        Me.txtShortcut.ReadOnly = True
        Me.txtShortcut.Size = New System.Drawing.Size(588, 20)
        Me.txtShortcut.TabIndex = 22
        Me.txtShortcut.TabStop = False
        Me.txtShortcut.Text = ""
        '
        'cmdShortcut
        '
        Me.cmdShortcut.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdShortcut.Location = New System.Drawing.Point(495, 300)
        Me.cmdShortcut.Name = "cmdShortcut"
        Me.cmdShortcut.Size = New System.Drawing.Size(98, 21)
        Me.cmdShortcut.TabIndex = 21
        Me.cmdShortcut.TabStop = False
        Me.cmdShortcut.Text = "Create Shortcut"
        '
        'OFProgram
        '
        Me.OFProgram.DefaultExt = "exe"
        Me.OFProgram.Filter = "Executables (.exe)|*.exe"
        Me.OFProgram.Title = "Select Program to Lock"
        '
        'SFLog
        '
        Me.SFLog.DefaultExt = "txt"
        Me.SFLog.Filter = "Text Files (*.txt)|*.txt|Log Files (*.log)|*.log|All Files (*.*)|*.*"
        Me.SFLog.FilterIndex = 3
        Me.SFLog.OverwritePrompt = False
        Me.SFLog.Title = "Select File to Write Log to"
        '
        'SFShortcut
        '
        Me.SFShortcut.DefaultExt = "lnk"
        Me.SFShortcut.DereferenceLinks = False
        Me.SFShortcut.Filter = "Shortcuts (*.lnk)|*.lnk"
        Me.SFShortcut.Title = "Create Shortcut"
        '
        'txtHelp
        '
        Me.txtHelp.BackColor = System.Drawing.SystemColors.Info
        Me.txtHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.txtHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(404, 23)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(188, 246)
        Me.txtHelp.TabIndex = 23
        Me.txtHelp.TabStop = False
        Me.txtHelp.Text = ""
        '
        'cmdTestShortcut
        '
        Me.cmdTestShortcut.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTestShortcut.Location = New System.Drawing.Point(403, 299)
        Me.cmdTestShortcut.Name = "cmdTestShortcut"
        Me.cmdTestShortcut.Size = New System.Drawing.Size(64, 21)
        Me.cmdTestShortcut.TabIndex = 24
        Me.cmdTestShortcut.TabStop = False
        Me.cmdTestShortcut.Text = "Test"
        '
        'chkSelfTest
        '
        Me.chkSelfTest.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSelfTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSelfTest.Location = New System.Drawing.Point(403, 274)
        Me.chkSelfTest.Name = "chkSelfTest"
        Me.chkSelfTest.Size = New System.Drawing.Size(64, 21)
        Me.chkSelfTest.TabIndex = 26
        Me.chkSelfTest.Text = "Self Test"
        Me.chkSelfTest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSetup
        '
        Me.AcceptButton = Me.cmdShortcut
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(596, 350)
        Me.Controls.Add(Me.chkSelfTest)
        Me.Controls.Add(Me.cmdTestShortcut)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.txtShortcut)
        Me.Controls.Add(Me.cmdShortcut)
        Me.Controls.Add(Me.Tabstrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSetup"
        Me.Text = "Cursor Lock - Setup"
        Me.Tabstrip.ResumeLayout(False)
        Me.tabShortcut.ResumeLayout(False)
        Me.fraMode.ResumeLayout(False)
        Me.fraStandard.ResumeLayout(False)
        CType(Me.udPollRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProgram.ResumeLayout(False)
        Me.tabHotkeys.ResumeLayout(False)
        Me.tabDefaults.ResumeLayout(False)
        CType(Me.udDefPollRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAbout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
