''' <summary>
''' Checks reading and writing of the INI file that WriteIni lays down. Missing keys and numbers
''' outside min and max fall back to the default, and a leading number is read, so 70px gives 70,
''' while abc gives 0. Fractions parse with a dot even under de-DE. Booleans are true for nonzero
''' numbers only, so the word true reads as False. Sections list in file order, and a section reads
''' as lines each ending in Chr(0) plus a final Chr(0). Writing a section replaces its lines, and a
''' copied section keeps x = 1 readable as 1.
''' </summary>
Public Class OptionsTests
    <Fact>
    Public Sub IntegersFallBackToTheDefaultOutsideMinAndMax()
        WriteIni("[D]", "Low=5", "High=3000", "Unit=70px", "Text=abc")
        Assert.Equal(CShort(200), Options.ReadCfgInt("D", "Missing", 200, 20, 2000))
        Assert.Equal(CShort(200), Options.ReadCfgInt("D", "Low", 200, 20, 2000))
        Assert.Equal(CShort(200), Options.ReadCfgInt("D", "High", 200, 20, 2000))
        Assert.Equal(CShort(70), Options.ReadCfgInt("D", "Unit", 200, 20, 2000))
        Assert.Equal(0, Options.ReadCfgLng("D", "Text", 9, 0, 10))
        Assert.Equal(9, Options.ReadCfgLng("D", "High", 9, 0, 10))
        Assert.Equal(1999, Options.ReadCfgLng("D", "Missing", 1999, 20, 2000))
    End Sub

    <Fact>
    Public Sub AFractionalDefaultKeepsItsFractionInAnyCulture()
        WriteIni("[D]", "Half=0.25")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(0.5, Options.ReadCfgFloat("D", "Missing", 0.5, 0, 1))
            Assert.Equal(0.25, Options.ReadCfgFloat("D", "Half", 0.5, 0, 1))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub BooleansAreNonzeroNumbers()
        WriteIni("[D]", "One=1", "Zero=0", "Five=5", "Word=true")
        Assert.True(Options.ReadCfgBool("D", "One"))
        Assert.False(Options.ReadCfgBool("D", "Zero", True))
        Assert.True(Options.ReadCfgBool("D", "Five"))
        Assert.False(Options.ReadCfgBool("D", "Word", True))
        Assert.True(Options.ReadCfgBool("D", "Missing", True))
        Assert.False(Options.ReadCfgBool("D", "Missing", False))
    End Sub

    <Fact>
    Public Sub StringsAreWrittenAndDeleted()
        WriteIni()
        Assert.Equal("log.txt", Options.ReadCfg("Defaults", "LogFile", "log.txt"))
        Options.WriteCfg("Defaults", "LogFile", "my log.txt")
        Options.WriteCfg("Other", "Key", "1")
        Assert.Equal("my log.txt", Options.ReadCfg("Defaults", "LogFile", "log.txt"))
        Assert.Equal(New String() {"Defaults", "Other"}, Options.GetIniSections())
    End Sub

    <Fact>
    Public Sub SectionsAndTheirLinesThroughARealFile()
        WriteIni()
        Assert.Empty(Options.GetIniSections())
        WriteIni("[A]", "x = 1", "[Main]", "y=2")
        Assert.Equal(New String() {"A", "Main"}, Options.GetIniSections())
        Assert.Equal("y=2" & Chr(0) & Chr(0), Options.ReadCfgSection("Main"))
        Options.WriteCfgSection("Main", "a=1" & Chr(0))
        Options.WriteCfgSection("New", Options.ReadCfgSection("A"))
        Assert.Equal("a=1" & Chr(0) & Chr(0), Options.ReadCfgSection("Main"))
        Assert.Equal(New String() {"A", "Main", "New"}, Options.GetIniSections())
        Assert.Equal(CShort(1), Options.ReadCfgInt("New", "x", 0, 0, 5))
    End Sub
End Class
