''' <summary>
''' Ticks the open, lock and log options and answers each Browse dialog with a chosen path. The
''' first program dialog opens in Program Files, the next in the startup folder where the first pick
''' lay, and each pick fills its own box. Picking a log moves the save dialog to that log's folder.
''' A default-log browse answered with Nothing names browsed.log in its prompt yet leaves log.txt,
''' and both folders are stored under Directories.
''' </summary>
Public Class BrowseTests
    <Fact>
    Public Sub BrowseButtonsFillTheirBoxAndRememberTheFolder()
        WriteIni()
        Dim frm As frmSetup = ShowForm()
        Dim program As String = StartupFile("MultimonCursorLock.exe")
        Dim log As String = Path.Combine(Path.GetTempPath(), "browsed.log")
        Click(frm.chkOpenProgram)
        Click(frm.chkLockProgram)
        Click(frm.chkLog)

        Answer(AddressOf frm.cmdOpenProgram.PerformClick, program)
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), frm.OFProgram.InitialDirectory)
        Answer(AddressOf frm.cmdLockProgram.PerformClick, program)
        Assert.Equal(Application.StartupPath, frm.OFProgram.InitialDirectory)
        Assert.Equal(program & "|" & program, frm.txtOpenProgram.Text & "|" & frm.txtLockProgram.Text)

        Answer(AddressOf frm.cmdLog.PerformClick, log)
        Assert.Equal(Application.StartupPath, frm.SFLog.InitialDirectory)
        frm.Tabstrip.SelectedTab = frm.tabDefaults
        Assert.Equal(New String() {"Select File to Write Log to: browsed.log"}, Answer(AddressOf frm.cmdDefLog.PerformClick, CType(Nothing, String)))
        Assert.Equal(Path.GetDirectoryName(log), frm.SFLog.InitialDirectory)
        Assert.Equal(log & "|log.txt", frm.txtLog.Text & "|" & frm.txtDefLog.Text)
        Assert.Equal(Application.StartupPath & "|" & Path.GetDirectoryName(log), Options.ReadCfg("Directories", "Program") & "|" & Options.ReadCfg("Directories", "Log"))
    End Sub
End Class
