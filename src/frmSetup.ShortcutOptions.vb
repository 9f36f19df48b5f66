' Keeps the setup form's settings in step with the stored options and turns its controls into a
' command-line argument string for the lock program. Load reads saved defaults and hotkey settings
' through Options and copies the defaults onto the shortcut tab, and Closing writes them back
' before Closed ends the process. Most control events end by calling BuildShortcutText, which
' reads the current option buttons, check states and text boxes and shows the result in
' txtShortcut. The TextChanged handlers set flags such as IsOpenProgramValid and IsLogValid, which
' CheckProgramOptions and CheckStandardOptions read when the create-shortcut button is clicked.
' Hovering over a control shows a named resource string in txtHelp.
Option Explicit On 

Imports System.Diagnostics
Imports System.IO
Imports System.Reflection


Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

#Region "Setup Form Handlers"

    ''' <summary>
    ''' A missing lock program only triggers a warning, and the form keeps loading so settings can
    ''' still be edited. Version labels are filled next, then the saved options are loaded.
    ''' </summary>
    Private Sub frmSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Check lock program exists
        If Not File.Exists(LockingAppPath) Then
            ' The message shows only the file name of LockingAppPath but names the startup folder
            ' as the place it was expected.
            MsgBox("The lock program (""" & Path.GetFileName(LockingAppPath) & """) could not be found in """ & Application.StartupPath & """! Shortcuts will not work if the program is not present. Try Reinstalling.", MsgBoxStyle.Exclamation, "Lock Program Not Found!")
        End If

        Try ' to retrieve and display version info.
            Dim FVInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
            'Find Locker Version 
            Dim MultiVer() As String = FVInfo.ProductVersion.Split("."c)
            lblPVersion.Text = "Cursor Lock Version: " & MultiVer(0) & "." & MultiVer(1)
            'Find Setup Version
            Dim SetupVer() As String = FVInfo.FileVersion.Split("."c)
            lblSVersion.Text = "Setup Version: " & SetupVer(0) & "." & SetupVer(1)

            'Find Lock Version
            FVInfo = FileVersionInfo.GetVersionInfo(LockingAppPath)
            Dim LockVer() As String = FVInfo.FileVersion.Split(New Char() {"."c, ","c})
            lblLVersion.Text = "Lock Version: " & LockVer(0) & "." & LockVer(1)
        Catch
        End Try

        ' LoadOptions runs outside the Try, so errors while loading options are not hidden by the
        ' empty Catch above.
        LoadOptions()
    End Sub

    ''' <summary>
    ''' Runs before frmSetup_Closed, which stops the process. The save must happen here or it would
    ''' never happen.
    ''' </summary>
    Private Sub frmSetup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveOptions()
    End Sub

    ''' <summary>
    ''' The Defaults and Hotkeys sections are read with a fallback value for each key. The shortcut
    ''' tab then copies the defaults, so new shortcuts start from the saved preferences.
    ''' </summary>
    Private Sub LoadOptions()
        'Load Default Options
        chkDefLog.Checked = Options.ReadCfgBool("Defaults", "Logging", True)
        txtDefLog.Text = Options.ReadCfg("Defaults", "LogFile", "log.txt")
        ' NumericUpDown.Value throws ArgumentOutOfRangeException for a value outside the control's
        ' Minimum and Maximum. The control's range must therefore admit whatever ReadCfgLng
        ' returns.
        udDefPollRate.Value = Options.ReadCfgLng("Defaults", "PollRate", 200, 20, 2000)

        chkDefForceLock.Checked = Options.ReadCfgBool("Defaults", "ForceLock", True)
        chkDefCloseAfterLock.Checked = Options.ReadCfgBool("Defaults", "CloseAfterLock", False)
        ' SelectedIndex throws if the stored index is outside the combo's items, so the combo
        ' needs at least three items for the values read here.
        cmbDefLockRegion.SelectedIndex = Options.ReadCfgInt("Defaults", "LockRegion", 0, 0, 2)

        'For Shortcut Tab
        udPollRate.Value = udDefPollRate.Value
        ' Both assignments raise change events when the value differs. udPollRate_ValueChanged
        ' then rebuilds the shortcut text during load.
        cmbLockRegion.SelectedIndex = cmbDefLockRegion.SelectedIndex

        'Hotkey Options
        chkHotkeysEnabled.Checked = Options.ReadCfgBool("Hotkeys", "HotkeysEnabled", True)

        chkToggleLockHotkey.Checked = Options.ReadCfgBool("Hotkeys", "ToggleLockHotkeyEnabled", False)
        chkCloseLockProgramHotkey.Checked = Options.ReadCfgBool("Hotkeys", "CloseLockProgramHotkeyEnabled", False)
        chkCycleLockModeHotkey.Checked = Options.ReadCfgBool("Hotkeys", "CycleLockModeHotkeyEnabled", False)

        txtToggleLockHotkey.Text = Options.ReadCfg("Hotkeys", "ToggleLockText", "")
        txtCloseLockProgramHotkey.Text = Options.ReadCfg("Hotkeys", "CloseLockProgramText", "")
        txtCycleLockModeHotkey.Text = Options.ReadCfg("Hotkeys", "CycleLockModeText", "")

    End Sub

    ''' <summary>
    ''' Booleans are stored as "1" or "0" through GetIntStrfromCheck. The poll rate and region index
    ''' are passed as numbers.
    ''' </summary>
    Private Sub SaveOptions()
        'Save Options for Defaults
        Options.WriteCfg("Defaults", "Logging", GetIntStrfromCheck(chkDefLog.Checked))
        Options.WriteCfg("Defaults", "LogFile", txtDefLog.Text)
        Options.WriteCfg("Defaults", "PollRate", udDefPollRate.Value)

        Options.WriteCfg("Defaults", "ForceLock", GetIntStrfromCheck(chkDefForceLock.Checked))
        Options.WriteCfg("Defaults", "CloseAfterLock", GetIntStrfromCheck(chkDefCloseAfterLock.Checked))
        ' The index is stored rather than the item text, so reordering the combo's items changes
        ' what saved values mean.
        Options.WriteCfg("Defaults", "LockRegion", cmbDefLockRegion.SelectedIndex)

        'Save Hotkey Options
        Options.WriteCfg("Hotkeys", "HotkeysEnabled", GetIntStrfromCheck(chkHotkeysEnabled.Checked))

        Options.WriteCfg("Hotkeys", "ToggleLockHotkeyEnabled", GetIntStrfromCheck(chkToggleLockHotkey.Checked))
        Options.WriteCfg("Hotkeys", "CloseLockProgramHotkeyEnabled", GetIntStrfromCheck(chkCloseLockProgramHotkey.Checked))
        Options.WriteCfg("Hotkeys", "CycleLockModeHotkeyEnabled", GetIntStrfromCheck(chkCycleLockModeHotkey.Checked))

    End Sub
#End Region

    'Help Display Functions
    Public Sub SetHelp(ByVal HelpName As String)
        ' ResourceManager.GetString returns Nothing for an unknown name, and the Replace call then
        ' throws. The Catch shows that error in the help box instead of failing.
        Try ' Get a resource string by its name.
            ' Resource strings hold a literal backslash-n pair, which is turned into CRLF so the
            ' help box shows separate lines.
            txtHelp.Text = ResMan.GetString(HelpName).Replace("\n", vbCrLf)
        Catch ex As Exception
            txtHelp.Text = "Error Loading Help Text: " & ex.Message
        End Try
    End Sub

    Public Sub ResetHelp()
        ' Called from hover events on the tab strip, tabs and form, so the help box empties when
        ' the pointer rests on an area without help.
        If txtHelp.Text.Length > 0 Then
            txtHelp.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The switches are appended in a fixed order: program-mode switches or one user/unlock switch,
    ''' then the standard switches except in unlock mode. strShortcut starts as Nothing, which
    ''' &amp;= treats as empty. It is still Nothing, and is returned as such, when no switch is
    ''' added. Example: program mode, open program "C:\My App\a.exe" and force lock give ` /O:"C:\My
    ''' App\a.exe" /F`.
    ''' </summary>
    Public Function BuildShortcutText() As String
        Dim strShortcut As String
        Dim strTemp As String

        If optModeProgram.Checked = True Then
            ' Build Shortcut for program action

            If chkOpenProgram.CheckState = CheckState.Checked Then
                ' Each switch starts with a space, so switches can simply be concatenated after
                ' the quoted lock program path.
                strShortcut &= " /O:" ' Executable to run on startup

                strTemp = Trim(txtOpenProgram.Text)
                ' InStr returns the position of the space, and any nonzero position counts as
                ' True.
                If InStr(strTemp, " ") Then 'Quote strings with spaces
                    strShortcut &= ControlChars.Quote & strTemp & ControlChars.Quote
                Else
                    strShortcut &= strTemp
                End If
            End If

            ' chkOpenProgramArgs is Indeterminate while greyed out by DisableCheckbox. Only a real
            ' Checked state adds /P, so the arguments are left out whenever Open Program is off.
            If chkOpenProgramArgs.CheckState = CheckState.Checked Then
                strShortcut &= " /P:" ' Argument to run on startup

                ' The arguments are not trimmed, unlike the paths. Example: `-t "x y"` becomes `-t
                ' \"x y\"`, which contains a space and so is wrapped, giving ` /P:"-t \"x y\""`.
                strTemp = txtOpenProgramArgs.Text.Replace("""", "\""") 'Add Backslashes before Quotes
                If InStr(strTemp, " ") Then 'Quote Arguments with spaces
                    strShortcut &= ControlChars.Quote & strTemp & ControlChars.Quote
                Else
                    strShortcut &= strTemp
                End If

            End If

            If chkLockProgram.CheckState = CheckState.Checked Then
                strShortcut &= " /A:" ' Executable to lock on

                strTemp = Trim(txtLockProgram.Text)
                ' An empty lock program name leaves a bare " /A:" with no value.
                If Len(strTemp) Then
                    If InStr(strTemp, " ") Then  'Quote strings with spaces
                        strShortcut &= ControlChars.Quote & strTemp & ControlChars.Quote
                    Else
                        strShortcut &= strTemp
                    End If
                End If
            End If

            If chkCloseAfterLock.CheckState = CheckState.Checked Then
                strShortcut &= " /C" 'Close Lock After Closed
            End If

            If chkHotkeysOff.CheckState = CheckState.Checked Then
                strShortcut &= " /H" 'Disable Display of Window Hotkeys
            End If

        ElseIf optModeUser.Checked = True Then
            ' The user modes and unlock mode each add exactly one switch and none of the
            ' program-mode options.
            strShortcut &= " /I" 'User Select Program Options
        ElseIf optModeUserStrict.Checked = True Then
            strShortcut &= " /S" 'User Strict (No Hotkeys/Program Options)
        ElseIf optModeUnlock.Checked = True Then
            strShortcut &= " /U" '/U is unlock Mouse
        End If

        'Standard Options
        If optModeUnlock.Checked = False Then 'Ignore Standard Options when /U is specified
            ' /L has an optional value. With an empty box only " /L" is added, and "logs\run.txt"
            ' gives " /L:logs\run.txt".
            If chkLog.CheckState = CheckState.Checked Then
                strShortcut &= " /L" 'Log State
                strTemp = Trim(txtLog.Text)
                If Len(strTemp) Then
                    If InStr(strTemp, " ") Then 'Quote strings with spaces
                        strShortcut &= ":" & ControlChars.Quote & strTemp & ControlChars.Quote
                    Else
                        strShortcut &= ":" & strTemp
                    End If
                End If
            End If

            If chkPollRate.CheckState = CheckState.Checked Then
                ' The Decimal value is converted to text, so a poll rate of 200 adds " /R:200".
                strShortcut &= " /R:" & udPollRate.Value
            End If

            If chkLockRegion.CheckState = CheckState.Checked Then
                ' Adds the combo's zero-based index, so the first region gives " /M:0".
                strShortcut &= " /M:" & cmbLockRegion.SelectedIndex
            End If

            If chkForceLock.CheckState = CheckState.Checked Then
                strShortcut &= " /F"
            End If

        End If

        'Test to see if Shortcut length is too long
        If Len(ControlChars.Quote & LockingAppPath & ControlChars.Quote & strShortcut) > 260 Then
            ' The limit counts the quoted lock program path plus every switch. Example: a
            ' 10-character path (12 with quotes) plus 250 characters of switches is 262, which is
            ' over 260, so the box turns pink.
            txtShortcut.BackColor = Color.Pink
            IsShortcutLenExceeded = True
        Else
            ' The colour is reset only when the text goes from too long back to within the limit,
            ' and the light green is then restored. Calls that stay under the limit leave the
            ' colour alone.
            If IsShortcutLenExceeded Then
                txtShortcut.BackColor = Color.FromArgb(212, 255, 212)
                IsShortcutLenExceeded = False
            End If
        End If

        ' Each call overwrites txtShortcut, so the box always matches the latest control states,
        ' as well as returning the string to the caller.
        txtShortcut.Text = strShortcut
        Return strShortcut 'Return built shortcut

    End Function

    ''' <summary>
    ''' Converts a Boolean into the "1"/"0" text form in which SaveOptions stores every Boolean
    ''' setting.
    ''' </summary>
    Public Function GetIntStrfromCheck(ByVal inCheck As Boolean) As String
        If inCheck Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' A checked box becomes Indeterminate while disabled, so EnableCheckbox can bring its tick
    ''' back later. An unchecked box stays unchecked.
    ''' </summary>
    Private Sub DisableCheckbox(ByRef Obj As CheckBox)
        If Obj.CheckState = CheckState.Checked Then
            Obj.CheckState = CheckState.Indeterminate 'Disable box
        Else
            Obj.CheckState = CheckState.Unchecked 'Disable box
        End If
    End Sub

    ''' <summary>
    ''' Reverses DisableCheckbox: checked to Indeterminate and back gives Checked, and unchecked
    ''' stays unchecked.
    ''' </summary>
    Private Sub EnableCheckbox(ByRef Obj As CheckBox)
        If Obj.CheckState = CheckState.Indeterminate Or Obj.CheckState = CheckState.Checked Then
            Obj.CheckState = CheckState.Checked 'Enable box
        Else
            Obj.CheckState = CheckState.Unchecked 'Enable box
        End If
    End Sub

    ''' <summary>
    ''' Runs after frmSetup_Closing has already called SaveOptions, so the settings are written
    ''' before the process stops.
    ''' </summary>
    Private Sub frmSetup_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        'Quit program
        End 'Use "End" instead of "Application.Exit" to quit program immediately
    End Sub

    'Setup Form ControlS
    Private Sub chkForceLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkForceLock.CheckedChanged
        ' Every option that appears in the shortcut text rebuilds it at once, so txtShortcut never
        ' lags behind the controls.
        BuildShortcutText()
    End Sub

    Private Sub chkCloseAfterLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCloseAfterLock.CheckedChanged
        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' CheckStateChanged also fires for Indeterminate. Any state other than Checked greys out the
    ''' program path, the browse button and the argument controls together.
    ''' </summary>
    Private Sub chkOpenProgram_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenProgram.CheckStateChanged
        'Control Visibility of Textbox depending on Checkbox
        If chkOpenProgram.CheckState = CheckState.Checked Then
            ' Display Button, Text & Enable Check
            txtOpenProgram.Enabled = True
            cmdOpenProgram.Enabled = True
            chkOpenProgramArgs.Enabled = True
            ' Restores the argument box's earlier tick if it was parked as Indeterminate when Open
            ' Program was turned off.
            EnableCheckbox(chkOpenProgramArgs)
            txtOpenProgramArgs.Enabled = True

            'If Text box is empty set pink
            If Len(txtOpenProgram.Text) = 0 Then
                ' Only emptiness is checked here. Whether the file exists is checked in
                ' txtOpenProgram_TextChanged, which also sets IsOpenProgramValid.
                txtOpenProgram.BackColor = Color.Pink
            Else
                txtOpenProgram.BackColor = SystemColors.Window
            End If
        Else
            'Gray Out Button, Text & Disable Check
            txtOpenProgram.Enabled = False
            cmdOpenProgram.Enabled = False
            chkOpenProgramArgs.Enabled = False
            DisableCheckbox(chkOpenProgramArgs)
            txtOpenProgramArgs.Enabled = False

            ' Uses the Control colour so the disabled box doesn't keep a pink or white background.
            txtOpenProgram.BackColor = SystemColors.Control
        End If

        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' The Enabled test also greys out the log path when the log box itself is disabled, whatever
    ''' its check state.
    ''' </summary>
    Private Sub chkLog_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLog.CheckStateChanged
        'Control Visibility of Textbox depending on Checkbox
        If chkLog.CheckState = CheckState.Indeterminate Or chkLog.CheckState = CheckState.Unchecked Or chkLog.Enabled = False Then
            ' Gray Out Text & Button 
            txtLog.Enabled = False
            cmdLog.Enabled = False

        Else
            ' Display Text & Button 
            txtLog.Enabled = True
            cmdLog.Enabled = True
        End If

        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Indeterminate and Unchecked both turn the poll rate off, the same rule BuildShortcutText
    ''' applies with its Checked-only test.
    ''' </summary>
    Private Sub chkPollRate_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPollRate.CheckStateChanged
        'Control Visibility of Textbox depending on Checkbox
        If chkPollRate.CheckState = CheckState.Indeterminate Or chkPollRate.CheckState = CheckState.Unchecked Then
            ' Gray Out Text
            udPollRate.Enabled = False

        Else
            ' Display Text
            udPollRate.Enabled = True
        End If

        BuildShortcutText()
    End Sub

    Private Sub udPollRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udPollRate.ValueChanged
        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Sets IsOpenProgramValid, which CheckProgramOptions reads. Emptiness is tested on trimmed
    ''' text but existence on the raw text. If an exception occurs, the colour and flag keep their
    ''' previous values.
    ''' </summary>
    Private Sub txtOpenProgram_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgram.TextChanged
        Try
            If Len(Trim(txtOpenProgram.Text)) = 0 Then
                txtOpenProgram.BackColor = Color.Pink
                IsOpenProgramValid = False
            Else
                If File.Exists(txtOpenProgram.Text) = True Then
                    txtOpenProgram.BackColor = SystemColors.Window
                    IsOpenProgramValid = True
                Else
                    txtOpenProgram.BackColor = Color.Pink
                    IsOpenProgramValid = False
                End If
            End If
        Catch
            'Sometimes will end up here if bad path name is typed in box
        End Try

        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Paths inside the startup folder are shortened to relative form. Setting txtLog.Text runs
    ''' this handler again, and the nested call validates the shortened text. Example: with
    ''' StartupPath "C:\App", "C:\App\logs\a.txt" becomes "logs\a.txt". The nested call then checks
    ''' that "C:\App\logs" exists.
    ''' </summary>
    Private Sub txtLog_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.TextChanged
        Dim sLog As String = Trim(txtLog.Text)
        Try
            If Len(Path.GetDirectoryName(sLog)) Then
                ' Adding "\" to both sides stops a folder such as "C:\Application" from matching a
                ' startup path of "C:\App".
                If (Path.GetDirectoryName(sLog) & "\").StartsWith(Application.StartupPath & "\") Then
                    txtLog.Text = sLog.Replace(Application.StartupPath & "\", "")
                ElseIf Len(Path.GetFileName(sLog)) = 0 Then 'Reject filenames without filename
                    txtLog.BackColor = Color.Pink
                    IsLogValid = False
                ElseIf Path.IsPathRooted(sLog) Then 'If path begins with drive letter...
                    If Directory.Exists(Path.GetDirectoryName(sLog)) Then 'and directory exists
                        txtLog.BackColor = SystemColors.Window
                        IsLogValid = True
                    Else
                        txtLog.BackColor = Color.Pink
                        IsLogValid = False
                    End If
                Else
                    ' A relative path gets a leading backslash so it can be joined to StartupPath.
                    ' Example: "logs\a.txt" gives folder "\logs", and the check becomes
                    ' "C:\App\logs".
                    If Strings.Left(sLog, 1) <> "\" Then
                        sLog = "\" & sLog 'Add leading backslash
                    End If
                    If Directory.Exists(Application.StartupPath & Path.GetDirectoryName(sLog)) Then
                        txtLog.BackColor = SystemColors.Window
                        IsLogValid = True
                    Else
                        txtLog.BackColor = Color.Pink
                        IsLogValid = False
                    End If
                End If
            Else
                ' A bare file name such as "log.txt" has no folder part and is accepted without a
                ' directory check.
                txtLog.BackColor = SystemColors.Window
                IsLogValid = True
            End If
        Catch
            'Sometimes will end up here if bad path name is typed in box
        End Try

        BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Starts the dialog in the last folder chosen, or in Program Files. Setting
    ''' txtOpenProgram.Text then runs validation and rebuilds the shortcut.
    ''' </summary>
    Private Sub cmdOpenProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpenProgram.Click
        'Display Open Dialog to User
        OFProgram.InitialDirectory = Options.ReadCfg("Directories", "Program", Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
        If OFProgram.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtOpenProgram.Text = OFProgram.FileName
            Options.WriteCfg("Directories", "Program", Path.GetDirectoryName(OFProgram.FileName))
        End If
    End Sub

    ''' <summary>
    ''' Setting txtLog.Text runs txtLog_TextChanged, which may shorten the chosen path to a path
    ''' relative to the startup folder.
    ''' </summary>
    Private Sub cmdLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLog.Click
        'Display Save Dialog to User
        SFLog.InitialDirectory = Options.ReadCfg("Directories", "Log", Application.StartupPath)
        If SFLog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLog.Text = SFLog.FileName
            Options.WriteCfg("Directories", "Log", Path.GetDirectoryName(SFLog.FileName))
        End If
    End Sub

    ''' <summary>
    ''' Each help-bearing control and its label or box pass the same resource name, so both show the
    ''' same text.
    ''' </summary>
    Private Sub chkOpenProgram_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenProgram.MouseHover
        SetHelp("OpenProgram")
    End Sub

    Private Sub txtOpenProgram_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgram.MouseHover
        SetHelp("OpenProgram")
    End Sub

    'Form Control Hover/Reset Help Functions
    Private Sub Tabstrip_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabstrip.MouseHover
        ResetHelp()
    End Sub

    Private Sub tabDefaults_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabDefaults.MouseHover
        ResetHelp()
    End Sub

    Private Sub tabShortcut_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabShortcut.MouseHover
        ResetHelp()
    End Sub

    Private Sub frmSetup_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        ResetHelp()
    End Sub

    Private Sub chkLog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLog.MouseHover
        SetHelp("Log")
    End Sub

    Private Sub txtLog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.MouseHover
        SetHelp("Log")
    End Sub

    Private Sub chkPollRate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPollRate.MouseHover
        SetHelp("PollRate")
    End Sub

    Private Sub chkForceLock_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkForceLock.MouseHover
        SetHelp("ForceLock")
    End Sub

    Private Sub chkCloseAfterLock_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCloseAfterLock.MouseHover
        SetHelp("CloseAfterLock")
    End Sub

    Private Sub optModeUnlock_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles optModeUnlock.MouseHover
        SetHelp("UnlockMode")
    End Sub

    Private Sub txtHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHelp.MouseHover
        SetHelp("HelpText")
    End Sub

    Private Sub txtShortcut_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShortcut.MouseHover
        SetHelp("ShortcutText")
    End Sub

    Private Sub cmdShortcut_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShortcut.MouseHover
        SetHelp("CreateShortcut")
    End Sub

    Private Sub chkDefLog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefLog.MouseHover
        SetHelp("DefLog")
    End Sub

    Private Sub chkDefForceLock_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefForceLock.MouseHover
        SetHelp("DefForceLock")
    End Sub

    Private Sub chkDefCloseAfterLock_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefCloseAfterLock.MouseHover
        SetHelp("DefCloseAfterLock")
    End Sub

    Private Sub lblDefPollRate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDefPollRate.MouseHover
        SetHelp("DefPollRate")
    End Sub

    ''' <summary>
    ''' Only used in program mode, but the rebuild runs in every mode, which keeps the code simple.
    ''' </summary>
    Private Sub chkHotkeysOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHotkeysOff.CheckedChanged
        BuildShortcutText()
    End Sub

    Private Sub chkOpenProgramArgs_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenProgramArgs.MouseHover
        SetHelp("OpenProgramArgs")
    End Sub

    Private Sub txtOpenProgramArgs_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgramArgs.MouseHover
        SetHelp("OpenProgramArgs")
    End Sub

    Private Sub chkLockProgram_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockProgram.MouseHover
        SetHelp("LockProgram")
    End Sub

    Private Sub txtLockProgram_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLockProgram.MouseHover
        SetHelp("LockProgram")
    End Sub

    Private Sub chkHotkeysOff_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHotkeysOff.MouseHover
        SetHelp("HotkeysOff")
    End Sub

    Private Sub chkHotkeysEnabled_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHotkeysEnabled.MouseHover
        SetHelp("HotkeysEnabled")
    End Sub

    Private Sub chkToggleLockHotkey_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkToggleLockHotkey.MouseHover
        SetHelp("ToggleLockHotkey")
    End Sub

    Private Sub txtToggleLockHotkey_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToggleLockHotkey.MouseHover
        SetHelp("ToggleLockHotkey")
    End Sub

    Private Sub chkCloseLockProgramHotkey_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCloseLockProgramHotkey.MouseHover
        SetHelp("CloseLockProgram")
    End Sub

    Private Sub txtCloseLockProgramHotkey_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCloseLockProgramHotkey.MouseHover
        SetHelp("CloseLockProgram")
    End Sub

    Private Sub optModeUser_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles optModeUser.MouseHover
        SetHelp("UserMode")
    End Sub

    Private Sub optModeUserStrict_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles optModeUserStrict.MouseHover
        SetHelp("UserStrictMode")
    End Sub

    ''' <summary>
    ''' Shares SFLog and the "Directories"/"Log" key with cmdLog_Click, so either dialog opens in
    ''' the last folder chosen by the other.
    ''' </summary>
    Private Sub cmdDefLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDefLog.Click
        'Display Save Dialog to User
        SFLog.InitialDirectory = Options.ReadCfg("Directories", "Log", Application.StartupPath)
        If SFLog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDefLog.Text = SFLog.FileName
            Options.WriteCfg("Directories", "Log", Path.GetDirectoryName(SFLog.FileName))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same checks as txtLog_TextChanged, but only a file directly in the startup folder
    ''' is shortened. It sets no validity flag and doesn't rebuild the shortcut text. Example:
    ''' "C:\App\log.txt" becomes "log.txt", but "C:\App\logs\a.txt" stays unchanged.
    ''' </summary>
    Private Sub txtDefLog_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefLog.TextChanged
        Dim sLog As String = Trim(txtDefLog.Text)
        Try
            If Len(Path.GetDirectoryName(sLog)) Then
                If Path.GetDirectoryName(sLog) = Application.StartupPath Then
                    txtDefLog.Text = Path.GetFileName(sLog)
                Else
                    If Len(Path.GetFileName(sLog)) = 0 Then 'Reject filenames without filename
                        txtDefLog.BackColor = Color.Pink
                    Else
                        If Path.IsPathRooted(sLog) Then 'If path begins with drive letter...
                            If Directory.Exists(Path.GetDirectoryName(sLog)) Then 'and directory exists
                                txtDefLog.BackColor = SystemColors.Window
                            Else
                                txtDefLog.BackColor = Color.Pink
                            End If
                        Else
                            If Strings.Left(sLog, 1) <> "\" Then
                                sLog = "\" & sLog 'Add leading backslash
                            End If
                            If Directory.Exists(Application.StartupPath & Path.GetDirectoryName(sLog)) Then
                                txtDefLog.BackColor = SystemColors.Window
                            Else
                                txtDefLog.BackColor = Color.Pink
                            End If
                        End If
                    End If
                End If
            Else
                txtDefLog.BackColor = SystemColors.Window
            End If
        Catch
            'Sometimes will end up here if bad path name is typed in box
        End Try
    End Sub

    Private Sub txtDefLog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefLog.MouseHover
        SetHelp("DefLog")
    End Sub

    ''' <summary>
    ''' The default log path and its browse button are usable only while default logging is ticked.
    ''' </summary>
    Private Sub chkDefLog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefLog.CheckedChanged
        If chkDefLog.Checked = True Then
            txtDefLog.Enabled = True
            cmdDefLog.Enabled = True
        Else
            txtDefLog.Enabled = False
            cmdDefLog.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Program mode checks the program options before the standard ones, and the user modes check
    ''' only the standard ones. Unlock mode creates its shortcut with no checks, since
    ''' BuildShortcutText adds no standard switches in that mode.
    ''' </summary>
    Private Sub cmdShortcut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShortcut.Click
        If optModeProgram.Checked = True Then
            If CheckProgramOptions() = True Then
                If CheckStandardOptions() = True Then
                    CreateProgramShortcut()
                End If
            End If
        ElseIf optModeUser.Checked Or optModeUserStrict.Checked Then
            If CheckStandardOptions() = True Then
                CreateUserShortcut()
            End If
        ElseIf optModeUnlock.Checked Then
            CreateUnlockShortcut()
        End If
    End Sub

   
    ''' <summary>
    ''' At least one of Open Program or Lock Program must be Checked, and Indeterminate counts as
    ''' off. The first failed rule shows a message and returns False, so only one problem is
    ''' reported per click.
    ''' </summary>
    Public Function CheckProgramOptions() As Boolean
        'Check Open Program/Lock Program
        If chkOpenProgram.CheckState = CheckState.Indeterminate Or chkOpenProgram.CheckState = CheckState.Unchecked Then
            If chkLockProgram.CheckState = CheckState.Indeterminate Or chkLockProgram.CheckState = CheckState.Unchecked Then
                MsgBox("Must select either Open Program or Lock Program.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
                Return False
            End If
        Else
            If IsOpenProgramValid = False And chkOpenProgram.CheckState = CheckState.Checked Then
                MsgBox("Open Program file does not exist.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
                Return False
            End If
        End If

        'Check Lock Program
        If IsLockProgramValid = False And chkLockProgram.CheckState = CheckState.Checked Then
            MsgBox("Lock Program file does not exist.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
            Return False
        End If

        'Check Open Program Arguments
        If IsOpenProgramArgsValid = False And chkOpenProgramArgs.Enabled = True And chkOpenProgramArgs.CheckState = CheckState.Checked Then
            MsgBox("Open Program Arguments selected but has no arguments.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' An invalid log path blocks creation only when logging is ticked. With logging off,
    ''' IsLogValid is ignored.
    ''' </summary>
    Public Function CheckStandardOptions() As Boolean
        'Check Log File
        If IsLogValid = False And chkLog.CheckState = CheckState.Checked Then
            MsgBox("Log path does not exist or missing filename.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")
            Return False
        End If

        Return True
    End Function

End Class
