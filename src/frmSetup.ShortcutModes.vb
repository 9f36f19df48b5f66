' Builds Windows shortcut files that launch the locking application, and keeps the setup form's
' mode, program, argument and hotkey controls consistent with each other. The three
' Create…Shortcut methods share one save dialog and one remembered folder, and write the .lnk
' through the WScript.Shell COM object; the lock-program shortcut also takes its icon and name
' from the chosen program. Most option handlers recolour invalid boxes, update the shared
' IsLockProgramValid and IsOpenProgramArgsValid flags, and then call BuildShortcutText. Hovering a
' mode option previews its name in lblMode, and leaving it starts ModeResetTimer, which later
' calls ResetModeLabel to show the checked mode again.
Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form


    Sub CreateProgramShortcut()
        Dim ProgramPath As String
        Dim ShortcutText As String
        Dim wshShell
        Dim oShortcut
        Dim ShortcutLink As String
        Dim ProgramInfo As FileVersionInfo
        Dim ShortcutName As String

        ' The locked program supplies the icon and name when its box is ticked; otherwise the
        ' program to open does.
        If chkLockProgram.CheckState = CheckState.Checked Then
            ProgramPath = Trim(txtLockProgram.Text)
        Else
            ProgramPath = Trim(txtOpenProgram.Text)
        End If

        ShortcutText = txtShortcut.Text

        ' The version resource of the chosen program supplies the shortcut name: ProductName
        ' first, then FileDescription, and the bare file name only when both are empty.
        ProgramInfo = FileVersionInfo.GetVersionInfo(ProgramPath)

        ' Len of an empty or Nothing string is 0, so a program with no version resources falls
        ' through to the file name, e.g. a path ending in foo.exe gives "foo".
        If Len(ProgramInfo.ProductName) <> 0 Then
            ShortcutName = ProgramInfo.ProductName
        ElseIf Len(ProgramInfo.FileDescription) <> 0 Then
            ShortcutName = ProgramInfo.FileDescription
        Else
            ShortcutName = System.IO.Path.GetFileNameWithoutExtension(ProgramPath)
        End If

        ' The suffix marks the shortcut as a lock shortcut, e.g. product "Foo" gives "Foo
        ' (CursorLock).lnk".
        ShortcutName = ShortcutName & " (CursorLock).lnk"

        ' Product names may contain characters a file name cannot hold, e.g. "A: B" becomes "A B
        ' (CursorLock).lnk" before it is offered in the dialog.
        SFShortcut.FileName = RemoveInvalidPathChars(ShortcutName) 'Just take away any invalid path characters from the file name
        ' Opens in the folder last used for any shortcut kind, or the desktop when the
        ' "Directories"/"Shortcut" setting has no value yet.
        SFShortcut.InitialDirectory = Options.ReadCfg("Directories", "Shortcut", System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory))
        If SFShortcut.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShortcutLink = SFShortcut.FileName
            ' The folder is remembered only after OK, so a cancelled dialog leaves the stored
            ' folder as it was.
            Options.WriteCfg("Directories", "Shortcut", System.IO.Path.GetDirectoryName(SFShortcut.FileName))

            Try
                ' Late-bound COM; the shortcut object is created in memory and nothing is written
                ' until Save.
                wshShell = CreateObject("WScript.Shell")
                oShortcut = wshShell.CreateShortcut(ShortcutLink)

                ' The command line built in txtShortcut is passed unchanged, so the shortcut runs
                ' whatever that box held when the button was pressed.
                oShortcut.Arguments = ShortcutText
                ' The shortcut always starts the locking application, not the chosen program; that
                ' program reaches the shortcut only through its icon, its name and the argument
                ' text.
                oShortcut.TargetPath = LockingAppPath
                ' ", 0" picks the first icon stored in the program file.
                oShortcut.IconLocation = ProgramPath & ", 0"

                ' Strips ".lnk" so the shortcut's description is the same text as its visible
                ' name.
                oShortcut.Description = System.IO.Path.GetFileNameWithoutExtension(ShortcutName)
                oShortcut.WorkingDirectory = Application.StartupPath
                oShortcut.Save()
            Catch ex As Exception
                ' Any COM or file error is reported and the method returns; no partial shortcut is
                ' retried.
                MsgBox("There was an error creating the shortcut. You may have to make it manually." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
            End Try
        End If
    End Sub

    Sub CreateUserShortcut()
        Dim wshShell
        Dim oShortcut
        Dim ShortcutLink As String
        Dim ShortcutText As String
        Dim ShortcutName As String

        ' This is only a warning and the shortcut is still created. The cycle-mode hotkey is not
        ' part of this check, and strict user mode, which has no hotkeys, is not warned.
        If optModeUser.Checked And txtCloseLockProgramHotkey.Text.Length = 0 And txtToggleLockHotkey.Text.Length = 0 Then
            MsgBox("User mode requires hotkeys to be defined for program interaction, but none have been defined. Default hotkeys will be used until the user defines their own.", MsgBoxStyle.Information, "No Hotkeys Defined")
        End If

        ShortcutText = txtShortcut.Text

        ' A fixed name with no invalid characters, so it needs no RemoveInvalidPathChars pass.
        ShortcutName = "Cursor Lock (User Mode).lnk"
        SFShortcut.FileName = ShortcutName

        SFShortcut.InitialDirectory = Options.ReadCfg("Directories", "Shortcut", System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory))
        If SFShortcut.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShortcutLink = SFShortcut.FileName
            Options.WriteCfg("Directories", "Shortcut", System.IO.Path.GetDirectoryName(SFShortcut.FileName))

            Try
                wshShell = CreateObject("WScript.Shell")
                oShortcut = wshShell.CreateShortcut(ShortcutLink)
                oShortcut.Arguments = ShortcutText
                oShortcut.TargetPath = LockingAppPath
                ' User-mode shortcuts carry the locking application's own first icon, since no
                ' program is chosen in this mode.
                oShortcut.IconLocation = LockingAppPath & ", 0"
                oShortcut.Description = System.IO.Path.GetFileNameWithoutExtension(ShortcutName)
                oShortcut.WorkingDirectory = Application.StartupPath
                oShortcut.Save()
            Catch ex As Exception
                MsgBox("There was an error creating the shortcut. You may have to make it manually." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
            End Try
        End If
    End Sub

    Sub CreateUnlockShortcut()
        Dim wshShell
        Dim oShortcut
        Dim ShortcutLink As String
        Dim ShortcutText As String
        Dim ShortcutName As String
        ' The unlock shortcut ignores txtShortcut; its arguments are always this fixed switch,
        ' leading space included.
        ShortcutText = " /U"
        ShortcutName = "Unlock Cursor.lnk"
        SFShortcut.FileName = ShortcutName

        SFShortcut.InitialDirectory = Options.ReadCfg("Directories", "Shortcut", System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory))
        If SFShortcut.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShortcutLink = SFShortcut.FileName
            Options.WriteCfg("Directories", "Shortcut", System.IO.Path.GetDirectoryName(SFShortcut.FileName))

            Try
                wshShell = CreateObject("WScript.Shell")
                oShortcut = wshShell.CreateShortcut(ShortcutLink)
                oShortcut.Arguments = ShortcutText
                oShortcut.TargetPath = LockingAppPath
                ' Index 1 selects the second icon in the locking application, which tells unlock
                ' shortcuts apart from the index-0 lock shortcuts.
                oShortcut.IconLocation = LockingAppPath & ", 1"
                oShortcut.Description = System.IO.Path.GetFileNameWithoutExtension(ShortcutName)
                oShortcut.WorkingDirectory = Application.StartupPath
                oShortcut.Save()
            Catch ex As Exception
                MsgBox("There was an error creating the shortcut. You may have to make it manually." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the name with every character from the list below removed; other characters, spaces
    ''' included, are kept.
    ''' </summary>
    Private Function RemoveInvalidPathChars(ByVal Path As String) As String
        Dim InvalidPathChars() As Char = {"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}
        Dim i As Short = 0

        ' Each pass removes only the first match, so "a:b?c" takes two passes: "ab?c", then "abc".
        ' The counter stops the loop after 255 passes, which is the most characters that can be
        ' removed.
        While Path.IndexOfAny(InvalidPathChars) > -1 And i < 255
            Try
                Path = Path.Remove(Path.IndexOfAny(InvalidPathChars), 1)
            Catch ex As Exception
                'Just Pass...we'll automatically continue...
            End Try
            i += 1
        End While

        Return (Path)
    End Function

    Private Sub cmdLockProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLockProgram.Click
        ' Program Files is the default folder until a program has been picked once.
        OFProgram.InitialDirectory = Options.ReadCfg("Directories", "Program", System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles))
        If OFProgram.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Setting the text raises txtLockProgram_TextChanged, which validates the path and
            ' rebuilds the shortcut text.
            txtLockProgram.Text = OFProgram.FileName
            Options.WriteCfg("Directories", "Program", System.IO.Path.GetDirectoryName(OFProgram.FileName))
        End If
    End Sub

    ''' <summary>
    ''' Blank text and paths to files that do not exist are both marked pink and invalid; only an
    ''' existing file clears the flag.
    ''' </summary>
    Private Sub txtLockProgram_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLockProgram.TextChanged

        Try
            If Len(Trim(txtLockProgram.Text)) = 0 Then
                txtLockProgram.BackColor = Color.Pink
                IsLockProgramValid = False
            ElseIf System.IO.File.Exists(txtLockProgram.Text) = True Then
                txtLockProgram.BackColor = System.Drawing.SystemColors.Window
                IsLockProgramValid = True
            Else
                txtLockProgram.BackColor = Color.Pink
                IsLockProgramValid = False
            End If
        Catch
        End Try

        ' Runs even when validation fails, so the shortcut text follows every edit.
        BuildShortcutText()
    End Sub

    Private Sub txtOpenProgramArgs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgramArgs.TextChanged
        ' Arguments are valid when any non-space character is present; their content is not
        ' checked.
        If Len(Trim(txtOpenProgramArgs.Text)) = 0 Then
            txtOpenProgramArgs.BackColor = Color.Pink
            IsOpenProgramArgsValid = False
        Else
            txtOpenProgramArgs.BackColor = System.Drawing.SystemColors.Window
            IsOpenProgramArgsValid = True
        End If

        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Runs on every state change, so the box enables and disables itself without a separate
    ''' CheckedChanged handler.
    ''' </summary>
    Private Sub chkOpenProgramArgs_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenProgramArgs.CheckStateChanged
        ' Any state other than Checked, including Indeterminate, disables the box. The validity
        ' flag keeps its last value while disabled.
        If chkOpenProgramArgs.CheckState <> CheckState.Checked Then
            txtOpenProgramArgs.Enabled = False
            txtOpenProgramArgs.BackColor = System.Drawing.SystemColors.Control
        Else
            txtOpenProgramArgs.Enabled = True
            ' Re-validates on enabling, since the text may have been edited or cleared while the
            ' box was off.
            If Len(Trim(txtOpenProgramArgs.Text)) = 0 Then
                txtOpenProgramArgs.BackColor = Color.Pink
                IsOpenProgramArgsValid = False
            Else
                txtOpenProgramArgs.BackColor = System.Drawing.SystemColors.Window
                IsOpenProgramArgsValid = True
            End If
        End If
        BuildShortcutText()
    End Sub

    Private Sub chkLockProgram_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockProgram.CheckStateChanged
        ' As with the arguments box, IsLockProgramValid is left as it was while the box is
        ' disabled.
        If chkLockProgram.CheckState <> CheckState.Checked Then
            txtLockProgram.Enabled = False
            cmdLockProgram.Enabled = False
            txtLockProgram.BackColor = System.Drawing.SystemColors.Control
        Else
            txtLockProgram.Enabled = True
            cmdLockProgram.Enabled = True
            ' An empty path fails File.Exists, so a blank box also turns pink here.
            If Not System.IO.File.Exists(txtLockProgram.Text) Then
                txtLockProgram.BackColor = Color.Pink
                IsLockProgramValid = False
            Else
                txtLockProgram.BackColor = System.Drawing.SystemColors.Window
                IsLockProgramValid = True
            End If
        End If
        BuildShortcutText()
    End Sub

    Private Sub chkHotkeysEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHotkeysEnabled.CheckedChanged
        ' Re-enabling restores each hotkey box to its own checkbox state rather than enabling all
        ' three boxes.
        If chkHotkeysEnabled.Checked = True Then
            chkToggleLockHotkey.Enabled = True
            chkCloseLockProgramHotkey.Enabled = True
            chkCycleLockModeHotkey.Enabled = True
            txtToggleLockHotkey.Enabled = chkToggleLockHotkey.Checked
            txtCloseLockProgramHotkey.Enabled = chkCloseLockProgramHotkey.Checked
            txtCycleLockModeHotkey.Enabled = chkCycleLockModeHotkey.Checked
        Else
            chkToggleLockHotkey.Enabled = False
            chkCloseLockProgramHotkey.Enabled = False
            chkCycleLockModeHotkey.Enabled = False
            txtToggleLockHotkey.Enabled = False
            txtCloseLockProgramHotkey.Enabled = False
            txtCycleLockModeHotkey.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only reached while the master hotkey checkbox is on, since it disables this checkbox
    ''' otherwise.
    ''' </summary>
    Private Sub chkToggleLockHotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleLockHotkey.CheckedChanged
        If chkToggleLockHotkey.Checked = True Then
            txtToggleLockHotkey.Enabled = True
        Else
            txtToggleLockHotkey.Enabled = False
        End If
    End Sub

    Private Sub chkCloseLockProgramHotkey_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCloseLockProgramHotkey.CheckedChanged
        If chkCloseLockProgramHotkey.Checked = True Then
            txtCloseLockProgramHotkey.Enabled = True
        Else
            txtCloseLockProgramHotkey.Enabled = False
        End If
    End Sub

    Private Sub tabHotkeys_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabHotkeys.MouseHover
        ResetHelp()
    End Sub

    Private Sub tabAbout_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabAbout.MouseHover
        ResetHelp()
    End Sub

    ''' <summary>
    ''' A right click selects the whole command line, so it can be copied in one go.
    ''' </summary>
    Private Sub txtShortcut_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtShortcut.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            txtShortcut.SelectAll()
        End If
    End Sub

    Private Sub txtToggleLockHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToggleLockHotkey.TextChanged
        ' Only this box is recoloured; the box it now matches keeps its old colour until its own
        ' text changes. Two empty boxes also count as a match.
        If txtToggleLockHotkey.Text = txtCloseLockProgramHotkey.Text Or txtToggleLockHotkey.Text = txtCycleLockModeHotkey.Text Then
            txtToggleLockHotkey.BackColor = Color.Pink
        Else
            txtToggleLockHotkey.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    Private Sub txtCloseLockProgramHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCloseLockProgramHotkey.TextChanged
        ' Same duplicate rule as the toggle hotkey, compared against the other two hotkey boxes.
        If txtCloseLockProgramHotkey.Text = txtToggleLockHotkey.Text Or txtCloseLockProgramHotkey.Text = txtCycleLockModeHotkey.Text Then
            txtCloseLockProgramHotkey.BackColor = Color.Pink
        Else
            txtCloseLockProgramHotkey.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    Private Sub chkCycleLockModeHotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCycleLockModeHotkey.CheckedChanged
        If chkCycleLockModeHotkey.Checked = True Then
            txtCycleLockModeHotkey.Enabled = True
        Else
            txtCycleLockModeHotkey.Enabled = False
        End If
    End Sub

    Private Sub txtCycleLockModeHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCycleLockModeHotkey.TextChanged
        ' Same duplicate rule, compared against the toggle and close hotkey boxes.
        If txtCycleLockModeHotkey.Text = txtToggleLockHotkey.Text Or txtCycleLockModeHotkey.Text = txtCloseLockProgramHotkey.Text Then
            txtCycleLockModeHotkey.BackColor = Color.Pink
        Else
            txtCycleLockModeHotkey.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the option being checked and for the one being cleared, so the
    ''' frame updates run only on the checked side, while the label and shortcut text are refreshed
    ''' on both.
    ''' </summary>
    Private Sub optModeProgram_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeProgram.CheckedChanged
        If optModeProgram.Checked = True Then
            fraProgram.Enabled = True
            fraStandard.Enabled = True
        End If
        ' ResetModeLabel takes a state argument for the timer callback; a new blank object is
        ' passed because this call does not use it.
        ResetModeLabel(New Object)
        BuildShortcutText()
    End Sub

    Private Sub optModeUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUser.CheckedChanged
        If optModeUser.Checked = True Then
            ' User mode has no program to lock or open, so only the standard options stay usable.
            fraProgram.Enabled = False
            fraStandard.Enabled = True
        End If
        ResetModeLabel(New Object)
        BuildShortcutText()
    End Sub

    Private Sub optModeUserStrict_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUserStrict.CheckedChanged
        If optModeUserStrict.Checked = True Then
            fraProgram.Enabled = False
            fraStandard.Enabled = True
        End If
        ResetModeLabel(New Object)
        BuildShortcutText()
    End Sub

    Private Sub optModeUnlock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUnlock.CheckedChanged
        If optModeUnlock.Checked = True Then
            fraProgram.Enabled = False
            ' Unlock mode takes none of the program or standard options, so both frames are
            ' disabled.
            fraStandard.Enabled = False
        End If
        ResetModeLabel(New Object)
        BuildShortcutText()
    End Sub

    Private Sub chkLockRegion_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockRegion.CheckStateChanged
        ' The region list is usable only when fully checked.
        If chkLockRegion.CheckState = CheckState.Indeterminate Or chkLockRegion.CheckState = CheckState.Unchecked Then
            cmbLockRegion.Enabled = False
        Else
            cmbLockRegion.Enabled = True
        End If
        BuildShortcutText()
    End Sub

    Private Sub chkLockRegion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLockRegion.CheckedChanged

    End Sub

    Private Sub cmbLockRegion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLockRegion.SelectedIndexChanged
        BuildShortcutText()
    End Sub


    ''' <summary>
    ''' Shows the checked mode in lblMode in the active colour, undoing any hover preview.
    ''' </summary>
    Sub ResetModeLabel(ByVal state As Object)
        ' The mode timer calls this from a pool thread; the label is changed on the form's thread.
        If InvokeRequired Then
            BeginInvoke(TimerFunc, state)
            Return
        End If
        Try
            ' Stops the timer so a reset already scheduled does not fire again after this one.
            ' Errors from Change are swallowed, e.g. when the timer no longer exists.
            ModeResetTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
        Catch
            'Ignore..
        End Try

        ' Select Case True takes the first checked option; if none is checked, the text stays as
        ' it is and only the colour below is set.
        Select Case True
            Case optModeProgram.Checked
                lblMode.Text = "Program Mode"
                lblMode.TextAlign = System.Drawing.ContentAlignment.TopLeft
            Case optModeUser.Checked
                lblMode.Text = "User Mode"
                lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Case optModeUserStrict.Checked
                lblMode.Text = "Strict User Mode"
                lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Case optModeUnlock.Checked
                lblMode.Text = "Unlock Mode"
                lblMode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        End Select

        lblMode.ForeColor = System.Drawing.SystemColors.ActiveCaption
    End Sub

    Sub StartModeTimer()
        ' Fires once after 500 ms (the period is Infinite), giving the pointer time to reach
        ' another mode option first.
        ModeResetTimer.Change(500, Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Previews this mode's name; the colour shows whether it is the mode in force (active) or only
    ''' hovered (inactive).
    ''' </summary>
    Private Sub optModeProgram_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeProgram.MouseEnter
        lblMode.Text = "Program Mode"
        lblMode.TextAlign = System.Drawing.ContentAlignment.TopLeft
        If optModeProgram.Checked = True Then
            lblMode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = System.Drawing.SystemColors.InactiveCaption
        End If
        ' Cancels a reset started by leaving another option, so the preview is not overwritten
        ' while the pointer is here.
        ModeResetTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Leaving the option starts the delayed return to the checked mode's label.
    ''' </summary>
    Private Sub optModeProgram_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeProgram.MouseLeave
        StartModeTimer()
    End Sub

    Private Sub optModeUser_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUser.MouseEnter
        lblMode.Text = "User Mode"
        lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        If optModeUser.Checked = True Then
            lblMode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = System.Drawing.SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
    End Sub

    Private Sub optModeUser_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUser.MouseLeave
        StartModeTimer()
    End Sub

    Private Sub optModeUserStrict_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUserStrict.MouseEnter
        lblMode.Text = "Strict User Mode"
        lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        If optModeUserStrict.Checked = True Then
            lblMode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = System.Drawing.SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
    End Sub

    Private Sub optModeUserStrict_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUserStrict.MouseLeave
        StartModeTimer()
    End Sub

    Private Sub optModeUnlock_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUnlock.MouseEnter
        lblMode.Text = "Unlock Mode"
        lblMode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        If optModeUnlock.Checked = True Then
            lblMode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = System.Drawing.SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
    End Sub

    Private Sub optModeUnlock_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModeUnlock.MouseLeave
        StartModeTimer()
    End Sub

    Private Sub fraProgram_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraProgram.MouseHover
        ResetHelp()
    End Sub

    Private Sub fraStandard_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraStandard.MouseHover
        ResetHelp()
    End Sub

    Private Sub fraMode_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraMode.MouseHover
        ResetHelp()
    End Sub

    ''' <summary>
    ''' Program mode checks both option groups and user mode only the standard ones; strict user and
    ''' unlock modes are launched without checks.
    ''' </summary>
    Private Sub cmdTestShortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestShortcut.Click
        If optModeProgram.Checked = True Then 'Check the program options...
            If CheckProgramOptions() = False Then
                Exit Sub
            End If
            If CheckStandardOptions() = False Then
                Exit Sub
            End If
        ElseIf optModeUser.Checked = True Then
            If CheckStandardOptions() = False Then
                Exit Sub
            End If
        End If

        ' Options are saved before the launch, so the locking application starts with the current
        ' settings.
        SaveOptions()

        'Test...
        Dim StartInfo As New ProcessStartInfo
        ' Without the shell, FileName must be the executable itself, and txtShortcut is passed as
        ' its raw command line.
        StartInfo.UseShellExecute = False
        StartInfo.Arguments = txtShortcut.Text
        StartInfo.FileName = LockingAppPath

        Try
            Process.Start(StartInfo)
        Catch ex As Exception
            ' Launch failures are reported to the user instead of closing the form.
            MsgBox("An error occurred when trying to test the shortcut: " & ex.Message, MsgBoxStyle.Exclamation, "Shortcut Test Error")
        End Try
    End Sub
End Class
