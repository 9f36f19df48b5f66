''' <summary>
''' Runs the real lock program and reads the log in the startup folder, where each line is one
''' start's command line, compared against the shortcut text. LoggedStarts returns nothing when no
''' log exists, and LockPrograms counts running cursorlock processes. Each Test click starts one
''' process per mode, while refused checks show their message and start none. Ticking self test
''' starts one process with /A: naming this executable plus /T. Unticking stops it within two
''' seconds, and killing the process unticks the box on the test's thread. Sleeps and pumps give the
''' starts time to log.
''' </summary>
Public Class LockProgramTests
    ReadOnly LogFile As String = StartupFile("CursorLock.log")

    Function LoggedStarts() As String()
        If Not File.Exists(LogFile) Then Return New String() {}
        Return File.ReadAllLines(LogFile)
    End Function

    Function LockPrograms() As Integer
        Return Process.GetProcessesByName("cursorlock").Length
    End Function

    <Fact>
    Public Sub TestStartsTheLockProgramWithTheShortcutText()
        WriteIni()
        File.Delete(LogFile)
        Dim frm As frmSetup = ShowForm()
        Click(frm.chkLockProgram)
        frm.txtLockProgram.Text = StartupFile("MultimonCursorLock.exe")
        Click(frm.chkPollRate)
        frm.cmdTestShortcut.PerformClick()
        Dim expected As New List(Of String) From {frm.txtShortcut.Text.Trim()}
        For Each mode As RadioButton In New RadioButton() {frm.optModeUser, frm.optModeUserStrict, frm.optModeUnlock}
            Click(mode)
            frm.cmdTestShortcut.PerformClick()
            expected.Add(frm.txtShortcut.Text.Trim())
        Next
        Threading.Thread.Sleep(500)
        Assert.Equal(New String() {"/A:" & StartupFile("MultimonCursorLock.exe") & " /R:200", "/I /R:200", "/S /R:200", "/U"}, expected)
        Assert.Equal(expected, LoggedStarts())
        Assert.True(File.Exists(StartupFile(Options.FName)))
    End Sub

    <Fact>
    Public Sub TestRefusesWithoutAProgramAMissingFileOrALogFolder()
        WriteIni()
        File.Delete(LogFile)
        Dim frm As frmSetup = ShowForm()
        Assert.Equal(New String() {"Cannot Create Shortcut: Must select either Open Program or Lock Program."}, Answer(AddressOf frm.cmdTestShortcut.PerformClick, ""))
        Click(frm.chkLockProgram)
        frm.txtLockProgram.Text = StartupFile("missing.exe")
        Assert.Equal(New String() {"Cannot Create Shortcut: Lock Program file does not exist."}, Answer(AddressOf frm.cmdTestShortcut.PerformClick, ""))
        frm.txtLockProgram.Text = StartupFile("MultimonCursorLock.exe")
        Click(frm.chkLog)
        frm.txtLog.Text = "/no/such/folder/log.txt"
        Assert.Equal(New String() {"Cannot Create Shortcut: Log path does not exist or missing filename."}, Answer(AddressOf frm.cmdTestShortcut.PerformClick, ""))
        Click(frm.optModeUser)
        Assert.Equal(New String() {"Cannot Create Shortcut: Log path does not exist or missing filename."}, Answer(AddressOf frm.cmdTestShortcut.PerformClick, ""))
        Threading.Thread.Sleep(300)
        Assert.Empty(LoggedStarts())
    End Sub

    <Fact>
    Public Sub SelfTestRunsTheLockProgramWhileTheBoxIsDown()
        WriteIni()
        File.Delete(LogFile)
        Dim frm As frmSetup = ShowForm()
        Click(frm.chkPollRate)
        Click(frm.chkLockRegion)
        frm.cmbLockRegion.SelectedIndex = 1
        Click(frm.chkForceLock)
        Click(frm.chkSelfTest)
        Pump(600)
        Assert.True(frm.chkSelfTest.Checked)
        Assert.Equal(1, LockPrograms())
        Assert.Equal(New String() {"/A:" & Application.ExecutablePath & " /R:200 /M:1 /F /T"}, LoggedStarts())

        Dim watch As Stopwatch = Stopwatch.StartNew()
        Click(frm.chkSelfTest)
        Assert.InRange(watch.ElapsedMilliseconds, 0, 2000)
        Pump(200)
        Assert.Equal(0, LockPrograms())

        Click(frm.chkSelfTest)
        Pump(300)
        Dim uncheckedOn As Integer
        AddHandler frm.chkSelfTest.CheckedChanged, Sub() uncheckedOn = Threading.Thread.CurrentThread.ManagedThreadId
        Process.GetProcessesByName("cursorlock")(0).Kill()
        Pump(1000)
        Assert.False(frm.chkSelfTest.Checked)
        Assert.Equal(Threading.Thread.CurrentThread.ManagedThreadId, uncheckedOn)
        Assert.Equal(2, LoggedStarts().Length)
    End Sub
End Class
