Imports QUARIVIO

<Collection("ui")>
Public Class FormsTests

    Private Shared Sub ReleaseAfter(ByVal b As Control, ByVal ms As Integer)
        Dim t As New Timer With {.Interval = ms}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Raise(b, "OnMouseUp", Mouse(1, 1))
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub J3_ZoomPanel_ZoomsAndPansWhileButtonIsHeld()
        Start("USB Video Adapter Video Capture", EndFace())
        Assert.False(GLB.b640)
        Main.CalibrationToolStripMenuItem.PerformClick()
        Assert.True(Main.Panel1.Visible)
        Raise(Main.Z20, "OnClick", EventArgs.Empty)
        Assert.Equal(2 * GLB.pWidth, Main.AxVideoCap1.Width)
        Dim left = Main.AxVideoCap1.Left
        ReleaseAfter(Main.Button2, 300)
        Raise(Main.Button2, "OnMouseDown", Mouse(1, 1))
        Assert.True(Main.AxVideoCap1.Left > left)
        Assert.Equal(Main.AxVideoCap1.Left, Main.PictureBox1.Left)
        Raise(Main.Z10, "OnClick", EventArgs.Empty)
        Assert.Equal(GLB.pWidth, Main.AxVideoCap1.Width)
        Close()
    End Sub

    <Fact>
    Public Sub J12_ManualZoneAdjustments_MoveAndResizeTheLocatedCircle()
        Start(Probe, EndFace())
        Main.CalibrationToolStripMenuItem.PerformClick()
        Assert.True(GLB.bCali)
        Assert.True(Main.PA.Visible)
        Assert.InRange(Main.xc, 238, 242)
        Dim size = Main.Zsize, x = Main.xc
        Main.btnLa.PerformClick()
        Main.btnUp.PerformClick()
        Assert.Equal(size + 2, Main.Zsize)
        Assert.Equal(x - 1, Main.xc)
        Dim y = Main.yc
        ReleaseAfter(Main.btnRight, 300)
        Raise(Main.btnRight, "OnMouseDown", Mouse(1, 1))
        Assert.True(Main.yc > y + 2)
        Main.btnRing.PerformClick()
        Assert.Equal("Ring", Main.btnRing.Text)
        Raise(Main.PictureBox1, "OnMouseDown", Mouse(100, 100))
        Raise(Main.PictureBox1, "OnMouseMove", Mouse(100, 100))
        Raise(Main.PictureBox1, "OnMouseUp", Mouse(100, 100))
        Assert.Equal(Math.Round(100 * 640 / Main.PictureBox1.Width), Main.xc)
        Assert.Equal("Zone", Main.btnRing.Text)
        Main.btnExit2Live.PerformClick()
        Assert.False(GLB.bCali)
        Assert.False(Main.PA.Visible)
        Assert.Equal("Live image", Main.ToolStripStatusLabel1.Text)
        Close()
    End Sub

    <Fact>
    Public Sub J13_Options_SetTheCameraAndItsInput()
        Start(Probe, EndFace())
        Forms.Options.Show()
        Forms.Options.BrightnessSlider1.Value = 50
        Assert.Equal(50, Main.AxVideoCap1.Brightness.Value)
        Forms.Options.cboVideoInput.SelectedIndex = 1
        Raise(Forms.Options.cboVideoInput, "OnSelectionChangeCommitted", EventArgs.Empty)
        Assert.Equal(1S, Main.AxVideoCap1.VideoInput)
        Forms.Options.Close()
        Assert.False(Forms.Options.IsDisposed)
        Close()
    End Sub

    <Fact>
    Public Sub J14_AcceptanceCriteria_EditedLimitChangesVerdict_AndIsKept()
        Start(Probe, WithSpot(EndFace(), 356, 196, 5, 1))
        AnalyseOn()
        Forms.fmCri.Show()
        Dim row = Forms.fmCri.DataGridView1.Rows(12)
        Assert.Equal("[26 Criteria SM Zone B Defect 2]", row.Cells(0).Value)
        row.Cells(1).Value = "9"
        Forms.fmCri.btnCancel.PerformClick()
        Assert.Equal("5", iCriteria(26))
        Forms.fmCri.Show()
        Forms.fmCri.DataGridView1.Rows(12).Cells(1).Value = "0"
        Forms.fmCri.btnOK.PerformClick()
        Freeze()
        Assert.Equal("FAIL", Forms.Form6.PF.Text)
        Close()
        Assert.Equal("0", File.ReadAllLines(Path.Combine(Work, "Criteria.ini"))(26))
    End Sub

    <Fact>
    Public Sub J15_VideoFormatNot640Wide_DisablesZonesAndCalibration()
        Start(Probe, New Bitmap(720, 480))
        Answer(DialogResult.OK)
        Main.VideoFormatToolStripMenuItem.PerformClick()
        Assert.False(Main.is640)
        Assert.False(Forms.Options.CheckBoxDis.Enabled)
        Assert.False(Main.CalibrationToolStripMenuItem.Enabled)
        ' Zones still ticked from before: the picture of another size is not analysed.
        AnalyseOn()
        Dim seen = Answer(DialogResult.OK)
        Freeze()
        Assert.Contains("Wrong size", seen(0))
        Assert.Equal("All or part of fiber core is out of the screen.", Main.ToolStripStatusLabel1.Text)
        Assert.Equal("128 64", Main.AxVideoCap1.Brightness.Value & " " & Main.AxVideoCap1.Contrast.Value)
        ' A capture from the live picture too: the camera gets its settings back.
        Freeze()
        Answer(DialogResult.OK)
        Main.CustomizeToolStripMenuItem.PerformClick()
        Assert.Equal("128 64", Main.AxVideoCap1.Brightness.Value & " " & Main.AxVideoCap1.Contrast.Value)
        Close()
    End Sub

    <Fact>
    Public Sub J16_VideoCapturePage_ChoosesTheInput()
        Start(Probe, EndFace())
        Dim seen = Answer(DialogResult.OK, Sub(f) f.Controls.OfType(Of ComboBox).First().SelectedIndex = 1)
        Main.VideoToolStripMenuItem.PerformClick()
        Assert.Equal(1, seen.Count)
        Assert.Equal(1S, Main.AxVideoCap1.VideoInput)
        Close()
    End Sub

    <Fact>
    Public Sub J17_About_ShowsVersion()
        Start(Probe, EndFace())
        Main.AboutToolStripMenuItem.PerformClick()
        Assert.Equal("Version: " & GetType(QUARIVIO.Main).Assembly.GetName().Version.ToString(), Forms.About.Label3.Text)
        Close()
    End Sub

    <Fact>
    Public Sub J18_CheckForUpdate_SameVersionKeepsRunning_NewerIsInstalledAndEnds()
        Start(Probe, EndFace())
        Dim site = Path.Combine(Work, "site")
        Directory.CreateDirectory(site)
        Environment.SetEnvironmentVariable("CVAUTOUPDATE_SITE", New Uri(site).AbsoluteUri)
        File.WriteAllText(Path.Combine(site, "version.txt"), GetType(QUARIVIO.Main).Assembly.GetName().Version.ToString() & vbLf & "setup.exe")
        Dim seen = Answer(DialogResult.OK)
        Main.CheckForUpdateToolStripMenuItem.PerformClick()
        Assert.Contains("up to date", seen(0))
        File.WriteAllText(Path.Combine(site, "version.txt"), "99.0" & vbLf & "setup.exe")
        seen = Answer(DialogResult.No)
        Main.CheckForUpdateToolStripMenuItem.PerformClick()
        Assert.Contains("99.0", seen(0))
        Assert.False(Main.IsDisposed)
        ' Yes starts the downloaded installer with the program's command line and ends the program.
        Dim ran = Path.Combine(Work, "ran.txt"), installer = "setup" & Guid.NewGuid().ToString("N") & ".sh"
        File.WriteAllText(Path.Combine(site, "version.txt"), "99.0" & vbLf & installer)
        File.WriteAllText(Path.Combine(site, installer), "#!/bin/sh" & vbLf & "echo ""ran $*"" > '" & ran & "'" & vbLf)
        Dim program = Main
        ' Yes to the offer, and to any other box, such as one saying it could not be installed.
        Dim yes As New Timer With {.Interval = 50}
        AddHandler yes.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = DialogResult.Yes)
        yes.Start()
        program.CheckForUpdateToolStripMenuItem.PerformClick()
        yes.Stop()
        Environment.SetEnvironmentVariable("CVAUTOUPDATE_SITE", Nothing)
        Assert.True(program.IsDisposed)
        For i As Integer = 1 To 50
            If File.Exists(ran) Then Exit For
            Pump(100)
        Next
        Assert.Equal(("ran " & program.CommandLine).Trim(), File.ReadAllText(ran).Trim())
        Close()
    End Sub

    Private Shared Function WaitForBar(ByVal test As Func(Of Integer, Boolean)) As Integer
        For i As Integer = 1 To 60
            Pump(100)
            If Main.ToolStripStatusLabel1.Text.EndsWith("%") AndAlso test(Main.PBar1.Value) Then Exit For
        Next
        Return Main.PBar1.Value
    End Function

    <Fact>
    Public Sub J21_FocusBar_FallsOnBlurredFrame_AndClickStartsNewPeak()
        Start(Probe, Nothing)
        Assert.Equal(0, WaitForBar(Function(v) True))
        Assert.Equal("0%", Main.ToolStripStatusLabel1.Text)
        SetFrame(Stripes(False))
        Assert.Equal(100, WaitForBar(Function(v) v = 100))
        Assert.Equal("100%", Main.ToolStripStatusLabel1.Text)
        SetFrame(Stripes(True))
        Assert.InRange(WaitForBar(Function(v) v < 100), 10, 60)
        Main.PBar1.PerformClick()
        Assert.Equal(100, WaitForBar(Function(v) v = 100))
        Close()
    End Sub
End Class
