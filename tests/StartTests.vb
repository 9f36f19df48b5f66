''' <summary>
''' Checks what the setup form shows when it opens and how it reads and writes the ini beside the
''' executable. Most tests first write or remove the ini, then show a new form and read its
''' controls. One test hovers over controls and asks SetHelp for each help key. Another raises
''' OnClosing directly to trigger the save, since closing a form ends the process.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OpensWithFourTabsAndTheSetupsVersions()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Dim version As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Assert.Equal(New String() {"Shortcut", "Hotkeys", "Defaults", "About"}, frm.Tabstrip.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal("Setup Version: " & version.FileMajorPart & "." & version.FileMinorPart, frm.lblSVersion.Text)
        ' Only the first part of the product version and its dot are fixed; the rest may vary.
        Assert.StartsWith("Cursor Lock Version: " & version.ProductVersion.Split("."c)(0) & ".", frm.lblPVersion.Text)
    End Sub

    <Fact>
    Public Sub HoveringAControlShowsItsHelp()
        ' No WriteIni here, so the form reads whatever ini an earlier test left; help text does
        ' not depend on it.
        Dim frm As frmSetup = ShowForm()
        Raise(frm.chkLog, "OnMouseHover", EventArgs.Empty)
        Assert.StartsWith("Log (/L)" & vbCrLf, frm.txtHelp.Text)
        ' Each key must give help text with at least one line break and no "Error".
        For Each name As String In New String() {"OpenProgram", "OpenProgramArgs", "LockProgram", "CloseAfterLock", "HotkeysOff", "ProgramMode", "UserMode", "UserStrictMode", "UnlockMode", "Log", "PollRate", "LockMode", "ForceLock", "HelpText", "ShortcutText", "CreateShortcut", "Test", "SelfTest", "DefLog", "DefForceLock", "DefCloseAfterLock", "DefPollRate", "HotkeysEnabled", "ToggleLockHotkey", "CloseLockProgram", "CycleModeHotkey"}
            frm.SetHelp(name)
            Assert.DoesNotContain("Error", frm.txtHelp.Text)
            Assert.Contains(vbCrLf, frm.txtHelp.Text)
        Next
        ' Hovering a tab page clears the help box.
        Raise(frm.tabShortcut, "OnMouseHover", EventArgs.Empty)
        Assert.Equal("", frm.txtHelp.Text)
    End Sub

    <Fact>
    Public Sub LoadsTheSettingsAndFallsBackOutsideTheirRange()
        WriteIni("[Defaults]", "Logging=0", "LogFile=other.log", "PollRate=500", "ForceLock=0", "CloseAfterLock=1", "LockRegion=2",
                 "[Hotkeys]", "HotkeysEnabled=0", "ToggleLockHotkeyEnabled=1", "CloseLockProgramHotkeyEnabled=1", "CycleLockModeHotkeyEnabled=1",
                 "ToggleLockText=CTRL + F5", "CloseLockProgramText=ALT + F6", "CycleLockModeText=F7")
        Dim frm As frmSetup = ShowForm()
        Assert.False(frm.chkDefLog.Checked)
        Assert.Equal("other.log", frm.txtDefLog.Text)
        Assert.Equal(500D, frm.udDefPollRate.Value)
        ' The default poll rate also sets the current poll rate, as the lock region does below.
        Assert.Equal(500D, frm.udPollRate.Value)
        Assert.False(frm.chkDefForceLock.Checked)
        Assert.True(frm.chkDefCloseAfterLock.Checked)
        Assert.Equal(2, frm.cmbDefLockRegion.SelectedIndex)
        Assert.Equal(2, frm.cmbLockRegion.SelectedIndex)
        Assert.False(frm.chkHotkeysEnabled.Checked)
        Assert.True(frm.chkToggleLockHotkey.Checked And frm.chkCloseLockProgramHotkey.Checked And frm.chkCycleLockModeHotkey.Checked)
        Assert.Equal("CTRL + F5|ALT + F6|F7", frm.txtToggleLockHotkey.Text & "|" & frm.txtCloseLockProgramHotkey.Text & "|" & frm.txtCycleLockModeHotkey.Text)

        ' A poll rate of 5 and lock region 3 are out of range and fall back to 200 and 0. The
        ' missing keys fall back to logging on, force lock on, hotkeys on and "log.txt".
        WriteIni("[Defaults]", "PollRate=5", "LockRegion=3")
        frm = ShowForm()
        Assert.Equal(200D, frm.udDefPollRate.Value)
        Assert.Equal(0, frm.cmbDefLockRegion.SelectedIndex)
        Assert.True(frm.chkDefLog.Checked And frm.chkDefForceLock.Checked And frm.chkHotkeysEnabled.Checked)
        Assert.Equal("log.txt", frm.txtDefLog.Text)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettings()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        frm.chkDefLog.Checked = False
        frm.txtDefLog.Text = "mine.log"
        frm.udDefPollRate.Value = 300
        frm.chkDefCloseAfterLock.Checked = True
        frm.cmbDefLockRegion.SelectedIndex = 1
        frm.chkCycleLockModeHotkey.Checked = True
        ' ForceLock was not touched, so it is saved with its default of 1.
        Raise(frm, "OnClosing", New System.ComponentModel.CancelEventArgs())
        ' The file must hold exactly these lines in this order; no hotkey text lines appear.
        Assert.Equal(New String() {"[Defaults]", "Logging=0", "LogFile=mine.log", "PollRate=300", "ForceLock=1", "CloseAfterLock=1", "LockRegion=1",
                                   "[Hotkeys]", "HotkeysEnabled=1", "ToggleLockHotkeyEnabled=0", "CloseLockProgramHotkeyEnabled=0", "CycleLockModeHotkeyEnabled=1"},
                     File.ReadAllLines(StartupFile(Options.FName)))
    End Sub
End Class
