''' <summary>
''' Checks the setup form's shortcut button in program, user, strict-user and unlock mode. Each test
''' clears the settings, shows a form, picks a mode and runs the button through Answer. Answer types
''' a path into the save dialog, or presses Cancel on a Nothing answer. The .lnk file written is
''' then read back by the external lnkinfo tool, and its target, arguments, icon, description and
''' working directory are compared.
''' </summary>
Public Class ShortcutTests
    ''' <summary>
    ''' Shared by all tests; NewFolder empties it first, so links from an earlier test never count.
    ''' </summary>
    ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "cursorlock shortcuts")

    ''' <summary>The values that lnkinfo, an independent reader of .lnk files, reads back.</summary>
    Function ReadLink(ByVal link As String) As Dictionary(Of String, String)
        ' The path is quoted because the folder name holds a space; output can only be redirected
        ' with UseShellExecute off.
        Dim info As New ProcessStartInfo("lnkinfo", """" & link & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim values As New Dictionary(Of String, String)
        For Each line As String In Process.Start(info).StandardOutput.ReadToEnd().Split(ControlChars.Lf)
            Dim colon As Integer = line.IndexOf(": ")
            ' A line such as "  Local path : C:\x" gives the key "Local path" and the value
            ' "C:\x". Lines without ": " past their first character are skipped, and a repeated
            ' key keeps its last value.
            If colon > 0 Then values(line.Substring(0, colon).Trim()) = line.Substring(colon + 2)
        Next
        Return values
    End Function

    Function NewFolder() As String
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    Sub AssertLink(ByVal link As String, ByVal arguments As String, ByVal icon As String, ByVal description As String)
        Dim values As Dictionary(Of String, String) = ReadLink(link)
        ' Comparing one array of five fields shows all mismatches together. The icon is joined as
        ' "location, index" to match the expected form.
        Assert.Equal(New String() {Application.StartupPath & "\CursorLock.exe", arguments, icon, description, Application.StartupPath},
                     New String() {values("Local path"), values("Command line arguments"), values("Icon location") & ", " & values("Icon index"), values("Description"), values("Working directory")})
    End Sub

    <Fact>
    Public Sub ProgramModeSavesAShortcutNamedAfterTheProgram()
        ' No lines means no ini, so the form starts from its defaults and has no remembered
        ' folder.
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Dim program As String = StartupFile("MultimonCursorLock.exe")
        Click(frm.chkLockProgram)
        frm.txtLockProgram.Text = program
        Dim link As String = Path.Combine(NewFolder(), "mine.lnk")
        Assert.Equal(New String() {"Create Shortcut: MultimonCursorLock (CursorLock).lnk"}, Answer(AddressOf frm.cmdShortcut.PerformClick, link))
        ' With no saved folder, the dialog opens on the desktop.
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), frm.SFShortcut.InitialDirectory)
        ' The arguments start with a space, and the icon is taken from the locked program itself.
        AssertLink(link, " /A:" & program, program & ", 0", "MultimonCursorLock (CursorLock)")
    End Sub

    <Fact>
    Public Sub UserModeNoticesTheMissingHotkeys()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Click(frm.optModeUser)
        Dim link As String = Path.Combine(NewFolder(), "user.lnk")
        ' The first window is a warning, closed with OK as its answer is empty; only the second is
        ' the save dialog.
        Assert.Equal(New String() {"No Hotkeys Defined: User mode requires hotkeys to be defined for program interaction, but none have been defined. Default hotkeys will be used until the user defines their own.",
                                   "Create Shortcut: Cursor Lock (User Mode).lnk"}, Answer(AddressOf frm.cmdShortcut.PerformClick, "", link))
        AssertLink(link, " /I", Application.StartupPath & "\CursorLock.exe, 0", "Cursor Lock (User Mode)")
        ' The warning is not expected again when switching to strict mode.
        Click(frm.optModeUserStrict)
        ' Folder is reused without NewFolder, so user.lnk stays beside it.
        link = Path.Combine(Folder, "strict.lnk")
        Assert.Equal(New String() {"Create Shortcut: Cursor Lock (User Mode).lnk"}, Answer(AddressOf frm.cmdShortcut.PerformClick, link))
        AssertLink(link, " /S", Application.StartupPath & "\CursorLock.exe, 0", "Cursor Lock (User Mode)")
    End Sub

    <Fact>
    Public Sub UnlockModeRemembersTheFolderAndCancelWritesNothing()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Click(frm.optModeUnlock)
        Dim link As String = Path.Combine(NewFolder(), "unlock.lnk")
        ' CType makes Nothing a single answer, which presses Cancel.
        Assert.Equal(New String() {"Create Shortcut: Unlock Cursor.lnk"}, Answer(AddressOf frm.cmdShortcut.PerformClick, CType(Nothing, String)))
        Assert.Empty(Directory.GetFiles(Folder))
        ' A cancelled dialog writes neither a link nor the ini file.
        Assert.False(File.Exists(StartupFile(Options.FName)))
        Answer(AddressOf frm.cmdShortcut.PerformClick, link)
        ' Unlock mode uses icon index 1 of CursorLock.exe, not 0.
        AssertLink(link, " /U", Application.StartupPath & "\CursorLock.exe, 1", "Unlock Cursor")
        Assert.Equal(Folder, Options.ReadCfg("Directories", "Shortcut"))
        ' This dialog is cancelled, so only its starting folder is checked.
        Answer(AddressOf frm.cmdShortcut.PerformClick, CType(Nothing, String))
        Assert.Equal(Folder, frm.SFShortcut.InitialDirectory)
    End Sub
End Class
