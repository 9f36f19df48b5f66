' Runs a test of the cursor lock program from the setup form, turns key presses in special text
' boxes into saved hotkeys, and handles the form's colour, help-text and link events. Checking
' chkSelfTest saves the options, starts the lock program with switches built from the form and
' starts SelfTestTimer. The timer calls QuerySelfTest, which moves onto the form's thread and ends
' the test once no process with the lock program's name remains. Unchecking the box posts a stop
' message to the process's threads, waits, and then kills it and frees the cursor.
' SelfTestLockProc is the state shared by all these paths. HotkeyTextBox tracks which modifiers
' are held and writes the finished combination to config.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class frmSetup
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of these four fields holds a text box's back colour, captured when the box is disabled
    ''' so that its EnabledChanged handler can restore it on re-enable. Before the first disable the
    ''' field holds the Color default.
    ''' </summary>
    Private cOpenProgram_BackColor As System.Drawing.Color
    Private cOpenProgramArgs_BackColor As System.Drawing.Color
    Private cLockProgram_BackColor As System.Drawing.Color
    Private cLog_BackColor As System.Drawing.Color

    ''' <summary>
    ''' Posts a message to a thread's queue without waiting. The ANSI entry point is named in full
    ''' because ExactSpelling turns off suffix lookup. Win32 returns zero on failure, and the caller
    ''' below ignores the result.
    ''' </summary>
    <DllImport("user32", EntryPoint:="PostThreadMessageA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function PostThreadMessage(ByVal idThread As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' The rectangle is taken as a raw pointer so that IntPtr.Zero can be passed, which in Win32
    ''' removes any cursor confinement.
    ''' </summary>
    <DllImport("user32", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ClipCursor(ByVal lpRect As IntPtr) As Integer
    End Function



	''' <summary>
	''' Checking the box launches a test run and starts polling; unchecking it while a test process
	''' is known shuts that process down. Unchecking from code raises this handler again, so callers
	''' clear SelfTestLockProc first to make that second call match neither branch.
	''' </summary>
	Private Sub chkSelfTest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelfTest.CheckedChanged

        If chkSelfTest.Checked = True And SelfTestLockProc Is Nothing Then

            ' Options are saved before any process is started, so they are written even when the
            ' launch below fails.
            SaveOptions()

            Dim StartInfo As ProcessStartInfo
            ' args starts as Nothing. VB concatenation treats Nothing as empty, so with no box
            ' checked only /A and /T are passed.
            Dim args As String
            If chkPollRate.CheckState = CheckState.Checked Then
                args = args + " /R:" & udPollRate.Value
            End If
            If chkLockRegion.CheckState = CheckState.Checked Then
                args = args + " /M:" & cmbLockRegion.SelectedIndex
            End If
            If chkForceLock.CheckState = CheckState.Checked Then
                args = args + " /F"
            End If


            StartInfo = New ProcessStartInfo()
            ' With UseShellExecute off, FileName is run directly as an executable rather than
            ' through a file association.
            StartInfo.UseShellExecute = False
            ' Example: with poll rate 50 and lock region index 2 checked, Arguments becomes '
            ' /A:"<this exe path>" /R:50 /M:2 /T'. The path is quoted so that spaces in it
            ' survive, and /T always comes last.
            StartInfo.Arguments = " /A:""" & Application.ExecutablePath & """" & args & " /T"

            StartInfo.FileName = LockingAppPath

            Try
                SelfTestLockProc = Process.Start(StartInfo)

                If SelfTestLockProc IsNot Nothing Then
                    ' Polling starts only when a process object came back: the first tick comes
                    ' after 200 ms, then one every 200 ms.
                    SelfTestTimer.Change(200, 200)
                End If
            Catch ex As Exception
                MsgBox("An error occurred when trying to test the shortcut: " & ex.Message, MsgBoxStyle.Exclamation, "Shortcut Test Error")
                ' This must be cleared before the uncheck on the next line. That uncheck re-raises
                ' this handler, and a non-Nothing value would send it into the shutdown branch for
                ' a process that never started.
                SelfTestLockProc = Nothing
                chkSelfTest.Checked = False
            End Try

        ElseIf SelfTestLockProc IsNot Nothing Then
            ' Polling is stopped first so that QuerySelfTest cannot clear SelfTestLockProc or
            ' uncheck the box while shutdown is under way.
            SelfTestTimer.Change(Timeout.Infinite, Timeout.Infinite)

            Dim prThread As ProcessThread

            Dim i As Integer
            For i = 0 To SelfTestLockProc.Threads.Count - 1
                prThread = SelfTestLockProc.Threads(i)
                ' The stop request goes to every thread of the lock process, because this code
                ' does not know which thread reads posted messages. Message 786 with wParam 4 is
                ' what the lock program is expected to act on. Mono lists another process's threads
                ' without their objects, and those are passed over.
                If prThread IsNot Nothing Then PostThreadMessage(prThread.Id, 786, 4, 0)
            Next

            Dim numAttempts As Integer
            Dim procs() As Process

            ' Waits for the program to exit on its own: 21 checks with a 50 ms sleep after each,
            ' about 1.05 s in all. The lookup is by name, so any running process with that name
            ' keeps the loop waiting, not only the one started here.
            For numAttempts = 0 To 20
                procs = Process.GetProcessesByName("cursorlock")
                If (procs.Length = 0) Then
                    SelfTestLockProc = Nothing
                    ' Returning here leaves polling stopped and the box unchecked, which is the
                    ' state the user asked for.
                    Return
                End If
                Thread.Sleep(50)
            Next

            ' Once the wait runs out, every process with that name is killed, not only
            ' SelfTestLockProc.
            procs = Process.GetProcessesByName("cursorlock")
            If procs.Length > 0 Then
                Dim j As Integer
                For j = 0 To procs.Length - 1
                    procs(j).Kill()
                Next
                ' A killed process cannot release its cursor clip, so passing a null pointer here
                ' frees the cursor for the whole desktop.
                ClipCursor(IntPtr.Zero)
                SelfTestLockProc = Nothing
            End If
        End If
	End Sub

    ''' <summary>
    ''' This is the self-test timer's callback. It treats the test as over once no process with the
    ''' lock program's name is left, and then clears state, unchecks the box and stops polling.
    ''' SelfTestLockProc is cleared before the uncheck so that the CheckedChanged it raises does not
    ''' try to shut anything down.
    ''' </summary>
    Public Sub QuerySelfTest(ByVal state As Object)
        ' The check runs again on the form's thread, which owns the box and SelfTestLockProc.
        If InvokeRequired Then
            ' BeginInvoke queues SelfTestTimerFunc with the same state and returns at once, so the
            ' calling thread does not block on the form's thread.
            BeginInvoke(SelfTestTimerFunc, state)
            Return
        End If
        Dim procs() As Process
        procs = Process.GetProcessesByName("cursorlock")
        If procs.Length = 0 Then
            SelfTestLockProc = Nothing
            chkSelfTest.Checked = False
            SelfTestTimer.Change(Timeout.Infinite, Timeout.Infinite)
        End If
    End Sub

    ''' <summary>
    ''' A text box that records a key combination instead of text. Key messages never reach the base
    ''' TextBox. Modifier presses and releases set and clear flags, and the first non-modifier key
    ''' fixes the combination, shows it and saves it under keys chosen by the control's Name.
    ''' </summary>
    Public Class HotkeyTextBox
        Inherits TextBox

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_KEYUP As Integer = &H101
        Private Const WM_CHAR As Integer = &H102
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_SYSKEYUP As Integer = &H105

        ''' <summary>
        ''' HotkeyLocked is set once a full combination has been captured, and any new key press
        ''' clears it so the next combination replaces the one shown. The four flags mirror which
        ''' modifiers are held at the moment.
        ''' </summary>
        Private HotkeyLocked As Boolean
        Private ShiftMod, CtrlMod, AltMod, WinMod As Boolean

        Protected Overrides Sub WndProc(ByRef m As Message)
            Dim HotkeyText As String

            Select Case m.Msg
                ' Swallowing WM_CHAR keeps typed characters out of the box.
                Case WM_CHAR
                    Return
                Case WM_SYSKEYDOWN
                    Dim wParam As Integer = m.WParam.ToInt32

                    ' Ignore modifier keys
                    If wParam = Keys.Menu Then ' ALT
                        AltMod = True
                        HotkeyLocked = False
                    Else
                        ' Any other key pressed while ALT is held is recorded as a key-down.
                        m.Msg = WM_KEYDOWN
                        ' The recursive call lands in the WM_KEYDOWN case, which builds and saves
                        ' the combination. Returning afterwards stops the outer call from running
                        ' the tail a second time.
                        WndProc(m)
                        Return
                    End If


                Case WM_KEYDOWN
                    Dim wParam As Integer = m.WParam.ToInt32

                    ' Ignore modifier keys
                    If wParam = Keys.LWin Or wParam = Keys.RWin Then ' WIN (Left Or Right)
                        WinMod = True
                        HotkeyLocked = False
                    ElseIf wParam = Keys.ControlKey Then ' CTRL
                        CtrlMod = True
                        HotkeyLocked = False
                    ElseIf wParam = Keys.ShiftKey Then ' SHIFT 
                        ShiftMod = True
                        HotkeyLocked = False
                    ElseIf wParam = Keys.Menu Then ' ALT
                        AltMod = True
                        HotkeyLocked = False
                    Else
                        ' This is the only branch that sets HotkeyText, so it is the only path
                        ' past the length check below that can save a hotkey. At that point
                        ' m.WParam still holds this key's code.
                        HotkeyText = KeysToString.KeycodeToKeyString(m.WParam.ToInt32)
                        HotkeyLocked = False

                    End If

                ' Key releases only clear flags and then fall through to the tail. If no
                ' combination is locked, the text is redrawn with the modifiers still held:
                ' releasing SHIFT while 'SHIFT + CTRL + ' is shown leaves 'CTRL + '.
                Case WM_KEYUP
                    Dim wParam As Integer = m.WParam.ToInt32

                    ' reset modifier flags when modifier keys are released
                    If wParam = Keys.ControlKey Then ' CTRL
                        CtrlMod = False
                    ElseIf wParam = Keys.ShiftKey Then ' SHIFT 
                        ShiftMod = False
                    ElseIf wParam = Keys.Menu Then ' ALT 
                        AltMod = False
                    ElseIf wParam = Keys.LWin Or wParam = Keys.RWin Then ' WIN (Left Or Right)
                        WinMod = False
                    End If

                Case WM_SYSKEYUP
                    Dim wParam As Integer = m.WParam.ToInt32

                    ' reset modifier flags when modifier keys are released
                    If wParam = Keys.Menu Then ' ALT
                        AltMod = False
                    End If
                ' Every other message, such as mouse and focus messages, gets normal TextBox
                ' handling.
                Case Else
                    MyBase.WndProc(m)
                    Return
            End Select

            ' Cheat : can't wait for a hotkey with a modifier as a single key can be MS menu shortcut.
            ' So the bit with the modifier is dealt with after the first non modifier key pressed.


            ' Obviously the cheat is dependent on the order of the messages.
            ' If windows decides to send the (non modifier) key down message first, everything's screwed, and we exit ;)

            If HotkeyLocked = False Then
                ' modifiers is built by adding flags. Each flag is a distinct bit and is added at
                ' most once, so the sum equals their bitwise OR. Example: holding CTRL and ALT and
                ' then pressing a key gives 2 + 1 = 3, and the text 'CTRL + ALT + ' followed by
                ' the key's string.
                Dim modifiers As Short
                Dim ModifierText As String

                ' WIN counts only together with another modifier. WIN held alone with a key yields
                ' that key with no modifier.
                If WinMod And (ShiftMod Or CtrlMod Or AltMod) Then
                    ' Win key, and a set of it's modifier keys ?
                    ModifierText = ModifierText + "WIN" + " + "
                    modifiers += HotkeyModifierFlags.MOD_WIN
                End If

                If ShiftMod Then
                    ModifierText = ModifierText + "SHIFT" + " + "
                    modifiers += HotkeyModifierFlags.MOD_SHIFT
                End If

                If CtrlMod Then
                    ModifierText = ModifierText + "CTRL" + " + "
                    modifiers += HotkeyModifierFlags.MOD_CONTROL
                End If


                If AltMod Then
                    ModifierText = ModifierText + "ALT" + " + "
                    modifiers += HotkeyModifierFlags.MOD_ALT
                End If

                ' The box shows the modifiers even before a main key arrives. Holding SHIFT alone
                ' displays 'SHIFT + ' and then returns below without saving.
                Me.Text = ModifierText + HotkeyText

                If Len(HotkeyText) = 0 Then
                    Return
                End If

                ' The lock stops later key-up messages from redrawing the text until another key
                ' goes down.
                HotkeyLocked = True

                ' The config keys are picked by control name. A box with any other name shows the
                ' combination but saves nothing. The modifier mask, key code and display text are
                ' stored together.
                If StrComp(Me.Name, "txtToggleLockHotkey") = 0 Then
                    Options.WriteCfg("Hotkeys", "ToggleLockModifier", modifiers)
                    Options.WriteCfg("Hotkeys", "ToggleLockKey", m.WParam.ToInt32)
                    Options.WriteCfg("Hotkeys", "ToggleLockText", Text)
                ElseIf StrComp(Me.Name, "txtCloseLockProgramHotkey") = 0 Then
                    Options.WriteCfg("Hotkeys", "CloseLockProgramModifier", modifiers)
                    Options.WriteCfg("Hotkeys", "CloseLockProgramKey", m.WParam.ToInt32)
                    Options.WriteCfg("Hotkeys", "CloseLockProgramText", Text)
                ElseIf StrComp(Me.Name, "txtCycleLockModeHotkey") = 0 Then
                    Options.WriteCfg("Hotkeys", "CycleLockModeModifier", modifiers)
                    Options.WriteCfg("Hotkeys", "CycleLockModeKey", m.WParam.ToInt32)
                    Options.WriteCfg("Hotkeys", "CycleLockModeText", Text)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' The bit values equal the Win32 MOD_ALT, MOD_CONTROL, MOD_SHIFT and MOD_WIN constants, so a
    ''' sum of distinct flags forms a valid modifier mask.
    ''' </summary>
    Public Enum HotkeyModifierFlags As Integer
        MOD_ALT = &H1
        MOD_CONTROL = &H2
        MOD_SHIFT = &H4
        MOD_WIN = &H8
    End Enum

	''' <summary>
	''' A disabled box takes the system control colour. Its previous colour is saved first and put
	''' back when the box is enabled again.
	''' </summary>
	Private Sub txtOpenProgram_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgram.EnabledChanged
		If txtOpenProgram.Enabled = False Then
			cOpenProgram_BackColor = txtOpenProgram.BackColor
			txtOpenProgram.BackColor = Drawing.SystemColors.Control
		Else
			txtOpenProgram.BackColor = cOpenProgram_BackColor
		End If
	End Sub
	Private Sub txtOpenProgramArgs_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgramArgs.EnabledChanged
		If txtOpenProgramArgs.Enabled = False Then
			cOpenProgramArgs_BackColor = txtOpenProgramArgs.BackColor
			txtOpenProgramArgs.BackColor = Drawing.SystemColors.Control
		Else
			txtOpenProgramArgs.BackColor = cOpenProgramArgs_BackColor
		End If
	End Sub
	Private Sub txtLockProgram_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLockProgram.EnabledChanged
		If txtLockProgram.Enabled = False Then
			cLockProgram_BackColor = txtLockProgram.BackColor
			txtLockProgram.BackColor = Drawing.SystemColors.Control
		Else
			txtLockProgram.BackColor = cLockProgram_BackColor
		End If
	End Sub
	Private Sub txtLog_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.EnabledChanged
		If txtLog.Enabled = False Then
			cLog_BackColor = txtLog.BackColor
			txtLog.BackColor = Drawing.SystemColors.Control
		Else
			txtLog.BackColor = cLog_BackColor
		End If
	End Sub

	''' <summary>
	''' Each back-colour change refreshes the frame or tab named here so that it repaints around the
	''' box.
	''' </summary>
	Private Sub txtLog_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.BackColorChanged
		fraStandard.Refresh()
	End Sub
	Private Sub txtOpenProgram_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgram.BackColorChanged
		fraProgram.Refresh()
	End Sub
	Private Sub txtLockProgram_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLockProgram.BackColorChanged
		fraProgram.Refresh()
	End Sub
	Private Sub txtOpenProgramArgs_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgramArgs.BackColorChanged
		fraProgram.Refresh()
	End Sub

	Private Sub txtToggleLockHotkey_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToggleLockHotkey.BackColorChanged
        tabHotkeys.Refresh()
    End Sub

	Private Sub txtCycleLockModeHotkey_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCycleLockModeHotkey.BackColorChanged
        tabHotkeys.Refresh()
    End Sub

    ''' <summary>
    ''' Hover handlers show help for a topic key through SetHelp; several controls share the
    ''' "LockMode" topic.
    ''' </summary>
    Private Sub cmbLockRegion_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLockRegion.MouseHover
        SetHelp("LockMode")
    End Sub

    Private Sub chkLockRegion_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockRegion.MouseHover
        SetHelp("LockMode")
    End Sub

    Private Sub optModeProgram_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles optModeProgram.MouseHover
        SetHelp("ProgramMode")
    End Sub

    Private Sub chkSelfTest_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelfTest.MouseHover
        SetHelp("SelfTest")
    End Sub

    Private Sub cmdTestShortcut_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTestShortcut.MouseHover
        SetHelp("Test")
    End Sub

    ''' <summary>
    ''' Hovering the mode label clears the help text instead of choosing a topic.
    ''' </summary>
    Private Sub lblMode_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.MouseHover
        ResetHelp()
    End Sub

    Private Sub txtCycleLockModeHotkey_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCycleLockModeHotkey.MouseHover
        SetHelp("CycleModeHotkey")
    End Sub

    Private Sub lblDefLockRegion_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDefLockRegion.MouseHover
        SetHelp("LockMode")
    End Sub

    Private Sub cmbDefLockRegion_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDefLockRegion.MouseHover
        SetHelp("LockMode")
    End Sub

    ''' <summary>
    ''' Each link opens its address through the shell's default handler. If the start fails, nothing
    ''' happens and no message is shown.
    ''' </summary>
    Private Sub linkWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkWebsite.LinkClicked
        Dim VisitSite As Process = New Process()
        VisitSite.StartInfo.UseShellExecute = True
        VisitSite.StartInfo.FileName = "http://www.welnetro.example"
        Try
            VisitSite.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub linkUpdates_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkUpdates.LinkClicked
        Dim VisitSite As Process = New Process()
        VisitSite.StartInfo.UseShellExecute = True
        VisitSite.StartInfo.FileName = "http://www.welnetro.example/content.php?id=13"
        Try
            VisitSite.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub linkContact_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkContact.LinkClicked
        Dim VisitSite As Process = New Process()
        VisitSite.StartInfo.UseShellExecute = True
        VisitSite.StartInfo.FileName = "http://www.welnetro.example/about#contact"
        Try
            VisitSite.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub logo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles logo.Click
        Dim VisitSite As Process = New Process()
        VisitSite.StartInfo.UseShellExecute = True
        VisitSite.StartInfo.FileName = "http://www.welnetro.example"
        Try
            VisitSite.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hovering a link shows its target address in the help box instead of topic help.
    ''' </summary>
    Private Sub linkUpdates_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkUpdates.MouseHover
        txtHelp.Text = "http://www.WelneTro.example/content.php?id=13"
    End Sub

    Private Sub linkContact_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkContact.MouseHover
        txtHelp.Text = "http://www.WelneTro.example/about#contact"
    End Sub

    Private Sub logo_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles logo.MouseHover
        txtHelp.Text = "http://www.WelneTro.example"
    End Sub

    Private Sub linkWebsite_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkWebsite.MouseHover
        txtHelp.Text = "http://www.WelneTro.example"
    End Sub

    ''' <summary>
    ''' The readme is looked for only in the executable's folder. If it is missing the click does
    ''' nothing; otherwise the shell opens it with its associated viewer.
    ''' </summary>
    Private Sub linkReadme_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkReadme.LinkClicked
        Dim readmepath As String
        readmepath = Application.StartupPath + "\readme.chm"
        If Not File.Exists(readmepath) Then
            Return
        End If
        Dim ViewReadme As Process = New Process()
        ViewReadme.StartInfo.UseShellExecute = True
        ViewReadme.StartInfo.FileName = readmepath
        Try
            ViewReadme.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub linkReadme_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkReadme.MouseHover
        txtHelp.Text = "readme.chm"
    End Sub

End Class
