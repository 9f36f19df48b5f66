Imports System.Reflection

Public Class FormTests
    <Fact>
    Public Sub TheShortcutLineFollowsTheOptions()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Dim program As String = StartupFile("MultimonCursorLock.exe")
        Click(frm.chkOpenProgram)
        frm.txtOpenProgram.Text = program
        Click(frm.chkOpenProgramArgs)
        frm.txtOpenProgramArgs.Text = "say ""hi"""
        Click(frm.chkLockProgram)
        frm.txtLockProgram.Text = "/tmp/a b/x.exe"
        Click(frm.chkCloseAfterLock)
        Click(frm.chkHotkeysOff)
        Click(frm.chkLog)
        ' Worked example of the quoting: the path has no space and goes bare after /O:, the
        ' arguments say "hi" become "say \"hi\"" with each inner quote escaped, /tmp/a b/x.exe is
        ' quoted for its space, and /L stands alone until the log box gets text.
        Assert.Equal(" /O:" & program & " /P:""say \""hi\"""" /A:""/tmp/a b/x.exe"" /C /H /L", frm.txtShortcut.Text)
        frm.txtLog.Text = "my log.txt"
        Click(frm.chkPollRate)
        Click(frm.chkLockRegion)
        frm.cmbLockRegion.SelectedIndex = 2
        Click(frm.chkForceLock)
        ' With text, the log switch becomes /L: with the name quoted for its space, followed by
        ' poll rate /R:200, region index 2 as /M:2 and force lock /F.
        Dim standard As String = " /L:""my log.txt"" /R:200 /M:2 /F"
        Assert.Equal(" /O:" & program & " /P:""say \""hi\"""" /A:""/tmp/a b/x.exe"" /C /H" & standard, frm.txtShortcut.Text)
        ' User modes keep the standard switches but trade the program ones for one flag, /I or /S,
        ' and unlock mode leaves /U alone.
        Click(frm.optModeUser)
        Assert.Equal(" /I" & standard, frm.txtShortcut.Text)
        Click(frm.optModeUserStrict)
        Assert.Equal(" /S" & standard, frm.txtShortcut.Text)
        Click(frm.optModeUnlock)
        Assert.Equal(" /U", frm.txtShortcut.Text)

        Click(frm.optModeProgram)
        ' A lock path of a slash and 260 letters turns the shortcut box pink; a real file brings
        ' back the green Color.FromArgb(212, 255, 212).
        frm.txtLockProgram.Text = "/" & New String("x"c, 260)
        Assert.Equal(Color.Pink, frm.txtShortcut.BackColor)
        frm.txtLockProgram.Text = program
        Assert.Equal(Color.FromArgb(212, 255, 212), frm.txtShortcut.BackColor)
    End Sub

    <Fact>
    Public Sub ChecksMarkAndRefuseMissingProgramsArgumentsAndLogFolders()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Click(frm.chkOpenProgram)
        ' An empty or nonexistent Open Program path stays pink, and CheckProgramOptions returns
        ' False after showing the one message Answer returns.
        Assert.Equal(Color.Pink, frm.txtOpenProgram.BackColor)
        frm.txtOpenProgram.Text = StartupFile("missing.exe")
        Assert.Equal(Color.Pink, frm.txtOpenProgram.BackColor)
        Assert.Equal(New String() {"Cannot Create Shortcut: Open Program file does not exist."}, Answer(Sub() Assert.False(frm.CheckProgramOptions()), ""))
        frm.txtOpenProgram.Text = StartupFile("MultimonCursorLock.exe")
        Assert.Equal(SystemColors.Window, frm.txtOpenProgram.BackColor)
        Click(frm.chkOpenProgramArgs)
        Assert.Equal(Color.Pink, frm.txtOpenProgramArgs.BackColor)
        Assert.Equal(New String() {"Cannot Create Shortcut: Open Program Arguments selected but has no arguments."}, Answer(Sub() Assert.False(frm.CheckProgramOptions()), ""))
        frm.txtOpenProgramArgs.Text = "-x"
        Assert.Equal(SystemColors.Window, frm.txtOpenProgramArgs.BackColor)
        Assert.True(frm.CheckProgramOptions())

        Click(frm.chkLog)
        frm.txtLog.Text = "/no/such/folder/log.txt"
        Assert.Equal(Color.Pink, frm.txtLog.BackColor)
        frm.txtLog.Text = Path.GetTempPath() & "log.txt"
        Assert.Equal(SystemColors.Window, frm.txtLog.BackColor)
        Assert.True(frm.CheckStandardOptions())
    End Sub

    <Fact>
    Public Sub EachModeSetsTheFramesAndTheLabel()
        ' Each expected string is the label followed by whether the standard frame and then the
        ' program frame are enabled.
        Dim frm As frmSetup = ShowForm()
        Dim modes As New Dictionary(Of RadioButton, String) From {{frm.optModeUser, "User Mode True False"}, {frm.optModeUserStrict, "Strict User Mode True False"},
                                                                   {frm.optModeUnlock, "Unlock Mode False False"}, {frm.optModeProgram, "Program Mode True True"}}
        For Each mode As KeyValuePair(Of RadioButton, String) In modes
            Click(mode.Key)
            Assert.Equal(mode.Value, frm.lblMode.Text & " " & frm.fraStandard.Enabled & " " & frm.fraProgram.Enabled)
        Next
        ' After hovering over the unlock button and leaving, the label must return to the checked
        ' mode while Pump(800) runs, and the last label change must happen on the test's own
        ' thread.
        Dim revertedOn As Integer
        AddHandler frm.lblMode.TextChanged, Sub() revertedOn = Threading.Thread.CurrentThread.ManagedThreadId
        Raise(frm.optModeUnlock, "OnMouseEnter", EventArgs.Empty)
        Raise(frm.optModeUnlock, "OnMouseLeave", EventArgs.Empty)
        Pump(800)
        Assert.Equal("Program Mode " & Threading.Thread.CurrentThread.ManagedThreadId, frm.lblMode.Text & " " & revertedOn)
    End Sub

    ''' <summary>
    ''' Press hands a key message, with the key code as wParam, to the protected WndProc through
    ''' reflection: &amp;H100 key down, &amp;H101 key up, &amp;H104 system key down.
    ''' </summary>
    Sub Press(ByVal box As frmSetup.HotkeyTextBox, ByVal msg As Integer, ByVal key As Keys)
        Dim m As Message = Message.Create(box.Handle, msg, New IntPtr(key), IntPtr.Zero)
        GetType(frmSetup.HotkeyTextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {m})
    End Sub

    <Fact>
    Public Sub AHotkeyBoxRecordsTheKeysPressed()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        ' The text keeps the press order SHIFT + CTRL; modifier 6 and later 5 match the Win32
        ' hotkey bits Alt 1, Ctrl 2 and Shift 4, and 116 is the F5 keycode.
        For Each key As Keys In New Keys() {Keys.ShiftKey, Keys.ControlKey, Keys.F5}
            Press(frm.txtToggleLockHotkey, &H100, key)
        Next
        Press(frm.txtToggleLockHotkey, &H101, Keys.ControlKey)
        Press(frm.txtToggleLockHotkey, &H101, Keys.ShiftKey)
        Assert.Equal("SHIFT + CTRL + F5", frm.txtToggleLockHotkey.Text)
        Assert.Equal("6|116|SHIFT + CTRL + F5", Options.ReadCfg("Hotkeys", "ToggleLockModifier") & "|" & Options.ReadCfg("Hotkeys", "ToggleLockKey") & "|" & Options.ReadCfg("Hotkeys", "ToggleLockText"))
        Press(frm.txtCycleLockModeHotkey, &H104, Keys.Menu)
        Press(frm.txtCycleLockModeHotkey, &H104, Keys.ShiftKey)
        Press(frm.txtCycleLockModeHotkey, &H104, Keys.S)
        Assert.Equal("5|83|SHIFT + ALT + S", Options.ReadCfg("Hotkeys", "CycleLockModeModifier") & "|" & Options.ReadCfg("Hotkeys", "CycleLockModeKey") & "|" & Options.ReadCfg("Hotkeys", "CycleLockModeText"))
        ' The Windows key is left out of both the modifier, 0, and the text.
        Press(frm.txtCloseLockProgramHotkey, &H100, Keys.LWin)
        Press(frm.txtCloseLockProgramHotkey, &H100, Keys.F5)
        Assert.Equal("0|116|F5", Options.ReadCfg("Hotkeys", "CloseLockProgramModifier") & "|" & Options.ReadCfg("Hotkeys", "CloseLockProgramKey") & "|" & Options.ReadCfg("Hotkeys", "CloseLockProgramText"))
        Assert.Equal(SystemColors.Window, frm.txtCloseLockProgramHotkey.BackColor)
        ' Giving the cycle box F5, the key the close-program box holds, turns it pink.
        frm.txtCycleLockModeHotkey.Text = "F5"
        Assert.Equal(Color.Pink, frm.txtCycleLockModeHotkey.BackColor)

        ' Re-enabling hotkeys brings back the checks but only the toggle box, whose check was
        ' clicked; the cycle box stays disabled.
        Click(frm.chkToggleLockHotkey)
        Assert.True(frm.txtToggleLockHotkey.Enabled And frm.chkCloseLockProgramHotkey.Enabled)
        Click(frm.chkHotkeysEnabled)
        Assert.False(frm.txtToggleLockHotkey.Enabled Or frm.chkToggleLockHotkey.Enabled Or frm.chkCycleLockModeHotkey.Enabled)
        Click(frm.chkHotkeysEnabled)
        Assert.True(frm.txtToggleLockHotkey.Enabled And frm.chkCycleLockModeHotkey.Enabled)
        Assert.False(frm.txtCycleLockModeHotkey.Enabled)
    End Sub

    <Fact>
    Public Sub TheDefaultLogBoxFollowsItsCheckAndShortensTheStartupFolder()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Click(frm.chkDefLog)
        Assert.False(frm.txtDefLog.Enabled Or frm.cmdDefLog.Enabled)
        Click(frm.chkDefLog)
        Assert.True(frm.txtDefLog.Enabled And frm.cmdDefLog.Enabled)
        ' A path inside the startup folder is cut to its bare file name.
        frm.txtDefLog.Text = StartupFile("mine.log")
        Assert.Equal("mine.log", frm.txtDefLog.Text)
    End Sub

    <Fact>
    Public Sub KeycodesGetTheirNamesOrTheirNumber()
        ' Unnamed codes such as 226 and 255, and 131137 (the Keys.Control bit 131072 plus 65),
        ' come back as their decimal number.
        Dim names As New Dictionary(Of Integer, String) From {{8, "Backspace"}, {27, "Esc"}, {48, "0"}, {65, "A"}, {93, "App Key"}, {107, "Num Plus"},
                                                              {116, "F5"}, {127, "F16"}, {192, "`"}, {220, "\"}, {191, "/"}, {226, "226"}, {145, "Scroll Lock"}, {255, "255"}, {131137, "131137"}}
        Assert.Equal(names.Values, names.Keys.Select(AddressOf KeycodeToKeyString))
    End Sub
End Class
