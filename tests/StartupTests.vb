Imports QUARIVIO

<Collection("ui")>
Public Class StartupTests

    <Fact>
    Public Sub J1_StartWithSupportedProbe_FindsDeviceAndShowsNoImageSaved()
        Start(Probe, EndFace())
        Assert.Equal(Probe, Forms.Options.lbVideoDevice.Text)
        Assert.True(GLB.b640)
        Assert.Equal(4, Main.AxVideoCap1.VideoFormat)
        Assert.Equal("No image saved.", Main.ToolStripStatusLabel1.Text)
        Assert.True(Main.OptionsToolStripMenuItem.Enabled)
        Assert.Equal("0", iCriteria(12))
        Close()
    End Sub

    <Fact>
    Public Sub J2_StartWithoutSupportedProbe_SaysSoAndDisablesMenus()
        Dim seen = Answer(DialogResult.OK)
        Start("Some Webcam", EndFace())
        Assert.Contains("No Obralia video probe was found", seen(0))
        Assert.StartsWith("Obralia video probe is not connected", Main.ToolStripStatusLabel1.Text)
        Assert.False(Main.OptionsToolStripMenuItem.Enabled)
        Assert.False(Main.CustomizeToolStripMenuItem.Enabled)
        Assert.False(Main.CalibrationToolStripMenuItem.Enabled)
        Close()
        ' Criteria.ini, not read without a probe, is left as it was.
        Assert.Equal("0", File.ReadAllLines(Path.Combine(Work, "Criteria.ini"))(12))
    End Sub

    <Fact>
    Public Sub CriteriaIni_BlankLinesFallBackToDefaults_AndEditsAreWrittenAtExit()
        Fresh()
        Dim lines = File.ReadAllLines(Path.Combine(Work, "Criteria.ini"))
        lines(12) = ""
        lines(26) = "3"
        File.WriteAllLines(Path.Combine(Work, "Criteria.ini"), lines)
        Start(Probe, EndFace(), fresh:=False)
        Assert.Equal("0", iCriteria(12))
        Assert.Equal("3", iCriteria(26))
        iCriteria(28) = "7"
        Close()
        lines = File.ReadAllLines(Path.Combine(Work, "Criteria.ini"))
        Assert.Equal(59, lines.Length)
        Assert.Equal("0", lines(12))
        Assert.Equal("7", lines(28))
    End Sub

    <Fact>
    Public Sub J19_SettingsWrittenAtExit_AreReadAtNextStart()
        Start(Probe, EndFace())
        Forms.Options.Show()
        Forms.Options.txtBase.Text = "ABC"
        Forms.Options.RadioButton2.PerformClick()
        Main.MMode = 1
        Close()
        Start(Probe, EndFace(), fresh:=False)
        Assert.Equal("ABC", Main.fileBase)
        Assert.Equal(".jpg", Main.fileEXE)
        Assert.Equal(1, Main.MMode)
        Assert.True(Forms.Options.RadioButton2.Checked)
        Close()
    End Sub
End Class
